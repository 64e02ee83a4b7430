' Serializable holder for one folder name string, empty by default.
Imports Microsoft.WindowsAPICodePack.Shell


Namespace FileScanner
<Serializable>
Public Class FolderToScan
    Public Property FolderName As String = String.Empty
End Class
End Namespace
