' Keeps the startup-launch setting, a custom window message that brings the form forward, and the
' global hotkey dialog in step with the main form. WndProc reads an Int32 from the message's
' LParam and hands it to RestoreWindowState, which un-minimizes the form, switches to the file
' scanner tab and activates it.
Imports App

Namespace FileScanner
Partial Friend NotInheritable Class MainForm
    Inherits BaseForm

    Private Sub LaunchOnWindowsStartupCheckEdit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        My.Settings.LaunchOnWindowsStartup = LaunchOnWindowsStartupCheckEdit.Checked
        ' Saved before StartupManager is called, so the stored setting is kept even if that call
        ' throws.
        My.Settings.Save()
        StartupManager.SetLaunchOnStartup(My.Settings.LaunchOnWindowsStartup)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        If m.Msg = &H1780 Then ''&H1780 is a user defined message
            Dim nType As Int32
            Dim lParam As IntPtr = m.LParam
            ' LParam has to point to at least four readable bytes; only the first Int32 is read.
            nType = Runtime.InteropServices.Marshal.ReadInt32(lParam)
            RestoreWindowState(nType)
        End If
        MyBase.WndProc(m)
    End Sub

    Friend Sub RestoreWindowState(ByVal nType As Integer)
        ' Returns early while a form named like the hotkey settings form is open, leaving that
        ' dialog in front.
        If My.Application.OpenForms.Count > 1 Then
            For Each frm As Form In My.Application.OpenForms
                If frm.Name = My.Forms.GlobalHotkeySettingsForm.Name Then
                    Return
                End If
            Next
        End If
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        End If
        If MainTabControl.SelectedTabPage IsNot FileScannerTabPage Then
            MainTabControl.SelectedTabPage = FileScannerTabPage
        End If
        Me.Activate()
    End Sub

    Private Sub OpenHotKeySettings(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New GlobalHotkeySettingsForm
        frm.MainForm = Me
        frm.ShowDialog()
        frm.Dispose()
        ' Runs only after the modal dialog closes, picking up any hotkey it changed.
        GlobalHotKeyTextEdit.EditValue = AppState.HotKey.DisplayText
    End Sub

    Private Enum DateRange
        All
        Today
        Week
        Month
        ThreeMonth
        Period
    End Enum

End Class
End Namespace
