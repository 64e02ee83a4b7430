Namespace App
Friend Module StartupManager

    Private Const RunKeyName As String = "Software\Microsoft\Windows\CurrentVersion\Run"
    Private Const RunValueName As String = "FileScanner"

    ''' <summary>
    ''' Adds the program to the current user's Run key, so it starts with the user's session, or
    ''' removes it again.
    ''' </summary>
    Friend Sub SetLaunchOnStartup(ByVal enable As Boolean)
        Using runKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RunKeyName)
            If enable Then
                runKey.SetValue(RunValueName, """" & Application.ExecutablePath & """")
            Else
                runKey.DeleteValue(RunValueName, False)
            End If
        End Using
    End Sub

End Module
End Namespace
