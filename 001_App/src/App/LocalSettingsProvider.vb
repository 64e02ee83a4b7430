Namespace App
    Friend NotInheritable Class LocalSettingsProvider
        Inherits SettingsProviderBase

        Public Sub New()
        End Sub

        Friend Overrides Function GetApplicationName() As String
            ' Reads the name from the string table on every call, since this class caches nothing.
            Return StringTable.ReadString(23661)
        End Function
    End Class
End Namespace
