Imports System.IO

Namespace App
''' <summary>
''' Where a SettingsStore keeps its bytes.
''' </summary>
Friend Interface IByteStorage
    Sub WriteData(data As Byte())
    Function Load() As Byte()
End Interface

''' <summary>
''' Keeps the bytes in one file; Load returns Nothing while the file does not exist.
''' </summary>
Friend NotInheritable Class FileByteStorage
    Implements IByteStorage

    Private ReadOnly _filePath As String

    Public Sub New(filePath As String)
        _filePath = filePath
    End Sub

    Public Sub WriteData(data As Byte()) Implements IByteStorage.WriteData
        File.WriteAllBytes(_filePath, data)
    End Sub

    Public Function Load() As Byte() Implements IByteStorage.Load
        If Not File.Exists(_filePath) Then
            Return Nothing
        End If
        Return File.ReadAllBytes(_filePath)
    End Function
End Class
End Namespace
