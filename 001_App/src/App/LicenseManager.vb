' Decides whether the file scanner feature is licensed, and builds license text for the user.
' UpdateLicenseState reads the shared AppState.CryptoLicense and branches on its mode and type. It
' uses dates kept in the per-user registry to limit how often notices appear, then writes its
' verdict to AppState.FileScannerValid. IsFileScannerValid only reads that flag, so it reflects
' the license only after UpdateLicenseState has run. CreateLicenseClient builds a LicenseClient
' from this module's fields, and CreateCryptoLicenseObject wraps a client in a LicenseToken for
' each validity check.
Namespace App
Module LicenseManager
  ''' <summary>
  ''' These values are read once, when the module is first used. validationKey, serviceUrl and
  ''' StorageMode feed only CreateLicenseClient, and EvaluationCode is used only by
  ''' UpdateLicenseState.
  ''' </summary>
  Private validationKey As String = StringTable.ReadString(9197)
  Private serviceUrl As String = StringTable.ReadString(9567)
  Private EvaluationCode As String = StringTable.ReadString(9662)
  Private StorageMode As OptionSet1 = CType(EmbeddedData.ReadInt32(2208), OptionSet1)

  ''' <summary>
  ''' Recomputes the shared scanner flag. bolValid keeps its embedded default unless a branch below
  ''' assigns it, and the last line stores whatever value it ends with.
  ''' </summary>
  Friend Sub UpdateLicenseState()
    ' set the validity flag
    Dim bolValid As Boolean = EmbeddedData.ReadInt32(1956) <> 0

    ' The evaluation code is assigned and validated through the web method before the type checks
    ' below, so those checks see the refreshed license.
    If AppState.CryptoLicense.LicenseMode = EmbeddedData.ReadInt32(1960) Then
      If Not AppState.CryptoLicense.IsLicenseValid() Then
        AppState.CryptoLicense.RegistrationCode = EvaluationCode
        AppState.CryptoLicense.ValidateLicenseWebMethod()
      End If
    End If

    Dim lngElapsed As Long, lngValid As Long
    Dim objRegKey As Microsoft.Win32.RegistryKey
    Dim dtmLicenseDate As Date
    Dim strUserName As String
    Dim bolLicenseValid As Boolean
    Dim intCtr As Integer
    Dim objCryptoLicense As LicenseToken
    Dim lngDaysElapsed As Long, lngDaysLeft As Long
    Dim objLicenseKey As Microsoft.Win32.RegistryKey
    Dim datEnd As Date
    Dim strLicenseDate As String
    Dim bolShowNotice As Boolean
    Dim objLicenseExpiration As LicenseToken
    Dim objLicenseUserName As LicenseToken

    ' For the matching type, the flag is fixed here, and the rest of the branch only shows
    ' reminders or runs token checks. Every other type goes to the Else branch, where the flag can
    ' change only at its two assignments.
    If AppState.CryptoLicense.LicenseType = EmbeddedData.ReadInt32(1964) Then
      bolValid = EmbeddedData.ReadInt32(1968) <> 0

      ' The registry value read here holds the date of the last passed check. If that value is
      ' missing, too short or does not parse, the elapsed count is measured from a fixed embedded
      ' date instead.
      If AppState.CryptoLicense.UseActivationServer() Then
        strUserName = String.Empty
        objRegKey = AppPaths.GetCurrentUserRegistryKey()
        If Not (objRegKey Is Nothing) Then
          strUserName = CStr(objRegKey.GetValue(StringTable.ReadString(9046), String.Empty))
        End If

        dtmLicenseDate = Nothing
        If Not (Len(strUserName) > EmbeddedData.ReadInt32(1972) AndAlso Date.TryParse(strUserName, dtmLicenseDate)) Then
          ' ************************************************
          ' there is no usable registry entry for the date
          ' ************************************************
          dtmLicenseDate = New Date(EmbeddedData.ReadInt32(1976), EmbeddedData.ReadInt32(1980), EmbeddedData.ReadInt32(1984))
        End If

        ' ******************************************
        ' check to see if the license is expired
        ' ******************************************
        lngElapsed = DateDiff(CType(EmbeddedData.ReadInt32(1988), DateInterval), dtmLicenseDate, Today, CType(EmbeddedData.ReadInt32(1992), FirstDayOfWeek), CType(EmbeddedData.ReadInt32(1996), FirstWeekOfYear))
        ' LicenseQty serves as the threshold that the elapsed interval count is compared against.
        lngValid = AppState.CryptoLicense.LicenseQty

        bolLicenseValid = EmbeddedData.ReadInt32(2000) <> 0

        ' There are three cases. A small quantity is compared directly with the elapsed count. An
        ' elapsed count past an upper limit sets the flag outright. Otherwise the loop steps
        ' intCtr through fixed thresholds and sets the flag when the quantity is at or below a
        ' step that the elapsed count exceeds.
        If lngValid <= EmbeddedData.ReadInt32(2004) Then
          If (lngElapsed > lngValid) Then
            bolLicenseValid = EmbeddedData.ReadInt32(2008) <> 0
          End If
        ElseIf lngElapsed > EmbeddedData.ReadInt32(2012) Then
          bolLicenseValid = EmbeddedData.ReadInt32(2016) <> 0
        Else
          intCtr = EmbeddedData.ReadInt32(2020)
          ' Do...Loop Until always runs the body at least once, even if the start value already
          ' exceeds the limit.
          Do
            If (lngValid <= intCtr) AndAlso (lngElapsed > intCtr) Then
              bolLicenseValid = EmbeddedData.ReadInt32(2024) <> 0
            End If
            intCtr += EmbeddedData.ReadInt32(2028)
          Loop Until intCtr > EmbeddedData.ReadInt32(2032)
        End If
        ' A failed token check only shows the reminder. The stored date is reset to today either
        ' way, so the next count starts from now.
        If bolLicenseValid Then
          objCryptoLicense = CreateCryptoLicenseObject(AppState.CryptoLicense, CType(EmbeddedData.ReadInt32(2036), Kind01))
          If Not (AppState.CryptoLicense.CryptoLicenseIsValid(objCryptoLicense)) Then
            SetNagScreen()
          End If
          objRegKey.SetValue(StringTable.ReadString(9046), Today)
        End If
      Else
        ' ******************************
        ' not a network license
        ' ******************************
        If Date.Compare(AppState.CryptoLicense.LicenseDate.AddDays(EmbeddedData.ReadDouble(2040)), Now) < EmbeddedData.ReadInt32(2048) Then
          strLicenseDate = String.Empty
          objLicenseKey = AppPaths.GetCurrentUserRegistryKey()
          If Not (objLicenseKey Is Nothing) Then
            strLicenseDate = CStr(objLicenseKey.GetValue(StringTable.ReadString(9097), String.Empty))
          End If

          datEnd = Nothing
          If Not (Len(strLicenseDate) > EmbeddedData.ReadInt32(2052) AndAlso Date.TryParse(strLicenseDate, datEnd)) Then
            datEnd = New Date(EmbeddedData.ReadInt32(2056), EmbeddedData.ReadInt32(2060), EmbeddedData.ReadInt32(2064))
          End If
          lngDaysElapsed = DateDiff(CType(EmbeddedData.ReadInt32(2068), DateInterval), datEnd, Today, CType(EmbeddedData.ReadInt32(2072), FirstDayOfWeek), CType(EmbeddedData.ReadInt32(2076), FirstWeekOfYear))
          ' lngDaysLeft counts from now to the license date, so it turns negative once that date
          ' has passed. lngDaysElapsed counts since the last notice stored under the second
          ' registry value name.
          lngDaysLeft = DateDiff(CType(EmbeddedData.ReadInt32(2080), DateInterval), Now, AppState.CryptoLicense.LicenseDate, CType(EmbeddedData.ReadInt32(2084), FirstDayOfWeek), CType(EmbeddedData.ReadInt32(2088), FirstWeekOfYear))
          bolShowNotice = EmbeddedData.ReadInt32(2092) <> 0
          If lngDaysLeft <= EmbeddedData.ReadInt32(2096) Then
            If lngDaysElapsed > EmbeddedData.ReadInt32(2100) Then
              bolShowNotice = EmbeddedData.ReadInt32(2104) <> 0
            End If
          ElseIf lngDaysElapsed > EmbeddedData.ReadInt32(2108) Then
            bolShowNotice = EmbeddedData.ReadInt32(2112) <> 0
          End If

          ' The notice appends the day count to the resource text. Storing today restarts the
          ' elapsed count, so the notice is throttled until the next interval passes.
          If bolShowNotice Then
            MessageBoxHelper.ShowInfo(String.Concat(My.Resources.LicenseDaysRemainingText, lngDaysLeft))
            objLicenseKey.SetValue(StringTable.ReadString(9097), Today)
          End If
        End If
      End If
    Else
      ' The Boolean returned by CryptoLicenseIsValid is not used in this branch. Which token kind
      ' gets checked depends on whether an activation key exists.
      If AppState.CryptoLicense.HasActivationKey() Then
        objLicenseExpiration = CreateCryptoLicenseObject(AppState.CryptoLicense, CType(EmbeddedData.ReadInt32(2116), Kind01))
        AppState.CryptoLicense.CryptoLicenseIsValid(objLicenseExpiration)
      Else
        ' When no activation key exists, the error text depends on the license type, and a token
        ' of another kind is checked after the message.
        If AppState.CryptoLicense.LicenseType = EmbeddedData.ReadInt32(2120) Then
          MessageBoxHelper.ShowError(My.Resources.EvaluationInvalidText)
        Else
          MessageBoxHelper.ShowError(My.Resources.LicenseInvalidText)
        End If

        objLicenseUserName = CreateCryptoLicenseObject(AppState.CryptoLicense, CType(EmbeddedData.ReadInt32(2124), Kind01))
        AppState.CryptoLicense.CryptoLicenseIsValid(objLicenseUserName)
      End If

      If AppState.CryptoLicense.LicenseType = EmbeddedData.ReadInt32(2128) Then
        bolValid = EmbeddedData.ReadInt32(2132) <> 0
      ElseIf Not AppState.CryptoLicense.UseActivationServer() Then
        If AppState.CryptoLicense.LicenseType = EmbeddedData.ReadInt32(2136) Then
          ' Without an activation server, the flag is set for this type only while the interval
          ' count since the license date stays below the embedded limit.
          If DateDiff(CType(EmbeddedData.ReadInt32(2140), DateInterval), AppState.CryptoLicense.LicenseDate, Now, CType(EmbeddedData.ReadInt32(2144), FirstDayOfWeek), CType(EmbeddedData.ReadInt32(2148), FirstWeekOfYear)) < EmbeddedData.ReadInt32(2152) Then
            bolValid = EmbeddedData.ReadInt32(2156) <> 0
          End If
        End If
      End If
    End If

    ' IsFileScannerValid reads this shared flag.
    AppState.FileScannerValid = bolValid
  End Sub

  ''' <summary>
  ''' Does not recompute anything. When the stored flag is false, it shows the license-required
  ''' error and returns the first embedded result; otherwise it returns the second.
  ''' </summary>
  Friend Function IsFileScannerValid() As Boolean
    If Not (AppState.FileScannerValid) Then
      MessageBoxHelper.ShowError(My.Resources.LicenseRequiredText)

      Return EmbeddedData.ReadInt32(2160) <> 0
    End If
    Return EmbeddedData.ReadInt32(2164) <> 0
  End Function

  ''' <summary>
  ''' Appends resource strings back to back, so any line breaks come from the resources themselves.
  ''' </summary>
  Friend Function BuildLicenseReport() As String
    Dim sb As System.Text.StringBuilder = New System.Text.StringBuilder("")

    If (AppState.CryptoLicense.LicenseMode = EmbeddedData.ReadInt32(2168)) Then
      sb.Append(My.Resources.SingleSeatLicenseText)
    Else
      If (AppState.CryptoLicense.LicenseType <> EmbeddedData.ReadInt32(2172)) Then
        sb.Append(My.Resources.LicensedToText)
        sb.Append(String.Concat(My.Resources.LicenseTypeText, AppState.CryptoLicense.LicenseType.ToString()))
      End If
      If AppState.CryptoLicense.UseActivationServer() Then
        sb.Append(My.Resources.NetworkLicenseText)
        sb.Append(String.Concat(My.Resources.MaximumUsersText, AppState.CryptoLicense.LicenseQty))
      Else
        sb.Append(My.Resources.LicenseOwnerText)
        Dim strOwner As String = AppState.CryptoLicense.LicenseOwner
        Dim strLine As String
        ' The array length comes from an embedded value, and only one slot is assigned. Any other
        ' slots keep the default Char value ChrW(0) and also act as separators.
        Dim separators As Char() = New Char(EmbeddedData.ReadInt32(2176) - 1) {}
        separators(EmbeddedData.ReadInt32(2180)) = ChrW(EmbeddedData.ReadInt32(2184))
        ' The pieces are appended with nothing between them, so this loop strips the separator
        ' characters from the owner text.
        For Each strLine In strOwner.Split(separators)
          sb.Append(strLine)
        Next
        sb.Append(String.Concat(My.Resources.ExpiresText, AppState.CryptoLicense.LicenseDate.ToShortDateString()))
      End If
    End If

    Return sb.ToString()
  End Function

  ''' <summary>
  ''' Returns the embedded default unless a token of the embedded kind validates against the shared
  ''' license.
  ''' </summary>
  Friend Function IsLicenseRegistered() As Boolean
    Dim objCryptoLicense As LicenseToken
    Dim bolRegistered As Boolean = EmbeddedData.ReadInt32(2196) <> 0

    objCryptoLicense = CreateCryptoLicenseObject(AppState.CryptoLicense, CType(EmbeddedData.ReadInt32(2200), Kind01))
    If AppState.CryptoLicense.CryptoLicenseIsValid(objCryptoLicense) Then
      bolRegistered = EmbeddedData.ReadInt32(2204) <> 0
    End If

    Return bolRegistered
  End Function

  Friend Function CreateLicenseClient() As LicenseClient
    Dim objCoreLicense As New LicenseClient(StorageMode, validationKey)
    ' The registry key string joins the application directory with a stored suffix.
    objCoreLicense.RegistryKey = String.Concat(AppPaths.GetAppDirectory(), StringTable.ReadString(9148))
    objCoreLicense.ActivationServiceUrl = serviceUrl

    Return objCoreLicense
  End Function

  ''' <summary>
  ''' Each call creates a fresh token around the same shared client and stamps it with the product
  ''' name, machine name and requested kind.
  ''' </summary>
  Private Function CreateCryptoLicenseObject(ByVal objCoreLicense As LicenseClient, ByVal e As Kind01) As LicenseToken
    Dim objLicense As New LicenseToken(objCoreLicense)
    With objLicense
      .ProductName = My.Application.Info.ProductName
      .MachineName = Environment.MachineName
      .LicenseKind = e
    End With

    Return objLicense
  End Function

  ''' <summary>
  ''' Reminds the user that the licence token did not validate; the check itself is not changed.
  ''' </summary>
  Private Sub SetNagScreen()
    MessageBoxHelper.ShowInfo(My.Resources.LicenseInvalidText)
  End Sub

End Module
End Namespace
