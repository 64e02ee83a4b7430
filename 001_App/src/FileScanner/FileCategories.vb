' Keeps the list of file categories, reads it from and writes it to an XML file, and offers
' derived views of it. Load prefers the copy in the app data directory and otherwise uses the one
' in the app subdirectory. It replaces Items with the deserialized list sorted by name and then
' marks the object loaded. Save always writes to the app data directory, so after a save that copy
' is the one read. AllExtensions caches a merged extension list that Dispose or a forced reload
' clears, and GetNextItemId hands out ids above the highest loaded one.
Imports System.Xml.Serialization
Imports System.IO
Imports App

Namespace FileScanner
<Serializable()> _
Public Class FileCategories
    Private _Items As List(Of FileCategory)
    ''' <summary>
    ''' Holds the highest id handed out or seen on load. It is private, so XmlSerializer does not
    ''' store it, and Load rebuilds it from the category ids.
    ''' </summary>
    Private _itemCount As Integer
    Private Const XmlFileName As String = "FileCategories.xml"
    <NonSerialized()> _
    Private _IsLoaded As Boolean
    <NonSerialized()> _
    Private _allExtensions As List(Of FileExtension)

    Sub New()
        _Items = New List(Of FileCategory)
        _IsLoaded = False
    End Sub

    Public Property Items() As List(Of FileCategory)
        Get
            Return _Items
        End Get
        Set(value As List(Of FileCategory))
            _Items = value
        End Set
    End Property

    Public ReadOnly Property IsLoaded() As Boolean
        Get
            Return _IsLoaded
        End Get
    End Property

    Protected Friend ReadOnly Property AllExtensions(Optional forceReload As Boolean = False) As List(Of FileExtension)
        Get
            ' The list is built once and then reused, and it does not follow later changes to
            ' Items, so callers must pass forceReload after editing categories.
            If _allExtensions Is Nothing OrElse forceReload Then
                If Not _allExtensions Is Nothing Then
                    _allExtensions = Nothing
                End If
                _allExtensions = New List(Of FileExtension)
                For Each cat As FileCategory In Me.Items
                    For Each fee As FileExtension In cat.FileExtensions
                        ' Contains uses FileExtension equality, so an extension shared by two
                        ' categories appears only once.
                        If Not _allExtensions.Contains(fee) Then
                            _allExtensions.Add(fee)
                        End If
                    Next
                Next
                _allExtensions.Sort(Function(a As FileExtension, b As FileExtension)
                                        Return String.Compare(a.Extension, b.Extension)
                                    End Function)
            End If

            Return _allExtensions
        End Get
    End Property

    Protected Friend ReadOnly Property AllCategories() As List(Of String)
        Get
            Dim c As New List(Of String)
            For Each cat As FileCategory In Me.Items
                c.Add(cat.Name)
            Next
            Return c
        End Get
    End Property

    Public Function Load(Optional forceReload As Boolean = False) As Boolean
        ' A second call without forceReload returns at once and keeps the current Items.
        If Me.IsLoaded Then
            If forceReload = False Then Return True
        End If
        _IsLoaded = False
        Dim fileCatPathName As String = Me.FileName()
        If Not File.Exists(fileCatPathName) Then
            fileCatPathName = GetAppSettingsFilePathName()
        End If
        ' When neither file exists, Items stays as it is and the object is still marked loaded.
        If File.Exists(fileCatPathName) Then
            Dim xmlSerializer As XmlSerializer = New XmlSerializer(GetType(FileCategories))
            Dim cats As FileCategories
            Using stream As FileStream = File.Open(fileCatPathName, FileMode.Open, FileAccess.Read)
                cats = DirectCast(xmlSerializer.Deserialize(stream), FileCategories)
                stream.Close()
            End Using
            ' Clearing first empties the old list object, and any code still holding that list
            ' sees it empty.
            Items.Clear()
            Items = cats.Items
            Items.Sort(Function(a As FileCategory, b As FileCategory)
                           Return String.Compare(a.Name, b.Name)
                       End Function)
            ' New item ids go on after the highest id among the loaded items.
            For Each category As FileCategory In Items
                _itemCount = Math.Max(_itemCount, category.Id)
            Next
        End If
        _IsLoaded = True
        Return True
    End Function

    Public Function Save() As Boolean
        Dim xmlSerializer As XmlSerializer = New XmlSerializer(GetType(FileCategories))
        ' FileMode.Create truncates any existing file before the new XML is written.
        Using streamW As FileStream = File.Open(Me.FileName(), FileMode.Create)
            xmlSerializer.Serialize(streamW, Me)
            streamW.Close()
        End Using
        Return True
    End Function

    Public Function FileName() As String
        Return Path.Combine(AppPaths.GetAppDataDirectory(), XmlFileName)
    End Function

    Private Function GetAppSettingsFilePathName() As String
        Return Path.Combine(AppPaths.GetAppSubdirectory(), XmlFileName)
    End Function

    Public Function GetNextItemId() As Integer
        ' Increments before returning, so if the highest loaded id is 7, the next call returns 8.
        _itemCount += 1
        Return _itemCount
    End Function

    ''' <summary>
    ''' Empties the list and the cached extensions, as AppState.ReleaseAll does on the way out.
    ''' </summary>
    Public Sub Dispose()
        Me.Items.Clear()
        _allExtensions = Nothing
    End Sub
End Class
End Namespace
