' Loads the list of file extensions and their descriptions from FileExtensions.xml in the
' application directory, once, with later calls reusing it unless a reload is forced. ClearItems
' and Dispose empty the list and reset the loaded flag so the next Load reads the file again.
Imports System.IO
Imports App

Namespace FileScanner
<Serializable()>
Public Class FileExtensions
    Private _Items As New List(Of FileExtension)
    Property Items As List(Of FileExtension)
        Get
            Return _Items
        End Get
        Set(ByVal value As List(Of FileExtension))
            _Items = value
        End Set
    End Property

    Private _IsLoaded As Boolean = False

    ReadOnly Property IsLoaded As Boolean
        Get
            Return _IsLoaded
        End Get
    End Property

    Public Function Load(Optional ByVal forceReload As Boolean = False) As Boolean
        If Me.IsLoaded AndAlso Not forceReload Then
            Return True
        End If
        ' Cleared first so that if reading the file throws, the flag stays False while the old
        ' Items remain.
        _IsLoaded = False
        Dim xmlFile As String = Path.Combine(AppPaths.GetAppDirectory(), "FileExtensions.xml")
        Dim xml = From q In XElement.Load(xmlFile).<FileExtension>
                  Select q

        Dim tmp As New List(Of FileExtension)
        For Each item As XElement In xml
            Dim fileExtension = New FileExtension
            fileExtension.Extension = CType(item.Element("Extension"), String)
            fileExtension.Description = CType(item.Element("Description"), String)
            tmp.Add(fileExtension)
        Next
        ' String.Compare puts a Nothing extension before any string.
        tmp.Sort(Function(x, y) String.Compare(x.Extension, y.Extension))
        ' Swapped in only after every entry is built.
        Me.Items = tmp
        _IsLoaded = True
        Return True
    End Function

    Public Sub Dispose()
        Me.ClearItems()
    End Sub

    Public Sub ClearItems()
        ' Empties the list object itself, so anyone holding a reference from Items also sees it
        ' empty.
        Me.Items.Clear()
        _IsLoaded = False
    End Sub
End Class
End Namespace
