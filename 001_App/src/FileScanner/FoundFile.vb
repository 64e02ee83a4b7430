' Describes one file by path, name, extension, write time, attribute flags and byte size, and
' works out megabyte and kilobyte sizes from the byte count.
Namespace FileScanner
Public Class FoundFile
    Public Property PathName As String = String.Empty
    Public Property FileName As String = String.Empty
    Public Property Extension As String = String.Empty
    Public Property LastWriteTime As DateTime = New DateTime
    Public Property [ReadOnly] As Boolean = False
    Public Property Hidden As Boolean = False
    Public Property System As Boolean = False
    Public Property FileSizeInBytes As UInt64 = 0
    Private _fileSizeInMegaBytes As Single = 0
    Public ReadOnly Property FileSizeInMegaBytes As Single
        Get
            ' The first nonzero result is cached, so a later change to FileSizeInBytes is not
            ' reflected; 1048576 bytes gives 1.0.
            If _fileSizeInMegaBytes = 0 Then _fileSizeInMegaBytes = Me.FileSizeInBytes / 1048576
            Return _fileSizeInMegaBytes
        End Get
    End Property

    Private _fileSizeInKiloBytes As Integer = 0
    Public ReadOnly Property FileSizeInKiloBytes As Integer
        Get
            If _fileSizeInKiloBytes = 0 Then
                ' CInt rounds halves to even: 1536 bytes (1.5) gives 2, 2560 bytes (2.5) gives 2.
                _fileSizeInKiloBytes = CInt(Me.FileSizeInBytes / 1024)
            End If

            Return _fileSizeInKiloBytes
        End Get
    End Property

End Class
End Namespace
