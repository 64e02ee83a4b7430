' Maps a file extension to the Windows shell's file type description, asking the shell once per
' extension and caching the answer in a shared dictionary.
Namespace App
    Friend NotInheritable Class MimeTypeResolver
        Private Shared FileTypes As New Dictionary(Of String, String)()

        Friend Shared Function GetMimeType(ByVal extension As String) As String
            Dim typeName As String = String.Empty
            ' An extension with no dot gets one prepended, so "pdf" and ".pdf" share the key
            ' ".pdf".
            If Not extension.Contains(".") Then
                extension = String.Concat(".", extension)
            End If
            Dim keyValuePair As KeyValuePair(Of String, String) = FileTypes.FirstOrDefault(Function(ByVal pair As KeyValuePair(Of String, String)) pair.Key = extension)
            If keyValuePair.Key IsNot Nothing AndAlso keyValuePair.Key.Length > 0 Then
                typeName = keyValuePair.Value
            Else
                typeName = ShellNative.GetFileTypeName(String.Concat("x", extension))
                FileTypes.Add(extension, typeName)
            End If
            Return typeName
        End Function
    End Class
End Namespace
