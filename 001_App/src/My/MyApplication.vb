' Configures the Visual Basic application framework and handles its startup, shutdown and
' unhandled-exception events, taking each framework flag and comparison value from integers read
' from EmbeddedData. Startup applies settings and skins, then picks a UI culture: the saved
' language, else the first Languages entry matching the current culture's full name, then its
' two-letter ISO name, then a StringTable fallback. It then creates the license client held in
' AppState.CryptoLicense, which Shutdown later disposes, and can cancel startup when
' AppState.FileScannerValid is false.
Imports App
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins
Imports DevExpress.UserSkins
Imports FileScanner

Namespace My
    Partial Friend Class MyApplication

        Public Sub New()
            ' The authentication mode has to be passed to the base constructor; the other flags
            ' are set afterwards, each by comparing an embedded integer with zero.
            MyBase.New(CType(EmbeddedData.ReadInt32(44), Global.Microsoft.VisualBasic.ApplicationServices.AuthenticationMode))
            Me.IsSingleInstance = EmbeddedData.ReadInt32(48) <> 0
            Me.EnableVisualStyles = EmbeddedData.ReadInt32(52) <> 0
            Me.SaveMySettingsOnExit = EmbeddedData.ReadInt32(56) <> 0
            Me.ShutdownStyle = CType(EmbeddedData.ReadInt32(60), Global.Microsoft.VisualBasic.ApplicationServices.ShutdownMode)
        End Sub

        Private Sub MyApplication_Shutdown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shutdown
            AppState.CryptoLicense.Dispose()
        End Sub

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
            If My.Settings.UpgradeRequired Then
                My.Settings.Upgrade()
                ' UpgradeRequired is rewritten right after Upgrade, so whether later starts
                ' upgrade again depends on the stored value.
                My.Settings.UpgradeRequired = EmbeddedData.ReadInt32(0) <> 0
            End If
            BonusSkins.Register()
            SkinManager.EnableFormSkins()
            UserLookAndFeel.Default.SetSkinStyle(My.Settings.Skin)
            If Len(My.Settings.Language) > EmbeddedData.ReadInt32(4) Then
                My.Application.ChangeUICulture(My.Settings.Language)
            Else
                Dim languageList As Languages = New Languages()
                languageList.Load(EmbeddedData.ReadInt32(8) <> 0)
                For Each item As Language In languageList.Items
                    If String.Compare(item.NameCulture, My.Application.UICulture.Name, EmbeddedData.ReadInt32(12) <> 0) = EmbeddedData.ReadInt32(16) Then
                        My.Settings.Language = item.NameCulture
                        My.Settings.Save()
                        My.Application.ChangeUICulture(My.Settings.Language)
                        Exit For
                    End If
                Next
                ' This second pass runs only when the exact culture-name pass left Language at the
                ' embedded length, and it matches on the two-letter ISO language name instead.
                If Len(My.Settings.Language) = EmbeddedData.ReadInt32(20) Then
                    For Each item As Language In languageList.Items
                        If String.Compare(item.TwoLetterISOLanguageName, My.Application.UICulture.TwoLetterISOLanguageName, EmbeddedData.ReadInt32(24) <> 0) = EmbeddedData.ReadInt32(28) Then
                            My.Settings.Language = item.NameCulture
                            My.Settings.Save()
                            My.Application.ChangeUICulture(My.Settings.Language)
                            Exit For
                        End If
                    Next
                End If
                If Len(My.Settings.Language) = EmbeddedData.ReadInt32(32) Then
                    ' This is the fallback for when neither pass over the language list set
                    ' Language.
                    My.Application.ChangeUICulture(StringTable.ReadString(1))
                End If
            End If
            ' The client must exist before UpdateLicenseState runs and before Shutdown disposes
            ' it.
            AppState.CryptoLicense = LicenseManager.CreateLicenseClient()
            LicenseManager.UpdateLicenseState()
            If Not AppState.FileScannerValid Then
                ' Setting e.Cancel stops startup, so OnCreateMainForm does not show the main form.
                e.Cancel = EmbeddedData.ReadInt32(36) <> 0
                Exit Sub
            End If
        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            ErrorReporter.ReportException(e.Exception)
            ' ExitApplication is set after reporting and decides whether the application ends.
            e.ExitApplication = EmbeddedData.ReadInt32(40) <> 0
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = My.Forms.MainForm
        End Sub
    End Class
End Namespace
