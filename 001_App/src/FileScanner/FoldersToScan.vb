' Keeps the folders to scan and the folders to exclude, persisted as XML in the app data
' directory. Load reads the file once, or again when forced, and replaces both lists with the
' deserialized ones. When no file exists, Load first seeds default folders and writes them through
' Save, so the read that follows finds the file.
Imports System.IO
Imports System.Xml.Serialization

Namespace FileScanner
''' <summary>
''' XmlSerializer needs the public parameterless constructor and the public read/write lists to
''' round-trip this object; the read-only IsLoaded is not written.
''' </summary>
<Serializable()> _
Public Class FoldersToScan
    Public Sub New()
        _Items = New List(Of FolderToScan)
        _ExcludedFolders = New List(Of FolderToScan)
        _IsLoaded = False
    End Sub

    Public Property Items() As List(Of FolderToScan)
        Get
            Return _Items
        End Get
        Set(ByVal value As List(Of FolderToScan))
            _Items = value
        End Set
    End Property

    Public Property ExcludedFolders() As List(Of FolderToScan)
        Get
            Return _ExcludedFolders
        End Get
        Set(ByVal value As List(Of FolderToScan))
            _ExcludedFolders = value
        End Set
    End Property

    Public ReadOnly Property IsLoaded() As Boolean
        Get
            Return _IsLoaded
        End Get
    End Property
    ''' <summary>
    ''' Returns True at once when already loaded and forceReload is False. Otherwise the flag is
    ''' cleared first, so an exception partway through leaves IsLoaded False.
    ''' </summary>
    Public Function Load(Optional ByVal forceReload As Boolean = False) As Boolean
        If Me.IsLoaded = True Then
            If forceReload = False Then
                Return True
            End If
        End If
        _IsLoaded = False
        Dim FileName As String = GetFilePath()
        ' The defaults are appended to the current lists and then saved, so the read below loads
        ' exactly what was just written.
        If File.Exists(FileName) = False Then
            Dim rootFolder As String = ""
            Dim folder As FolderToScan
            ' When the root folder exists, it becomes the scan root and the Windows, Program Files
            ' and System folders are excluded. Otherwise My Documents is the only scan root and
            ' nothing is excluded.
            If Directory.Exists(rootFolder) Then
                folder = New FolderToScan()
                folder.FolderName = rootFolder
                Me.Items.Add(folder)
                folder = New FolderToScan()
                folder.FolderName = System.Environment.GetFolderPath(System.Environment.SpecialFolder.Windows)
                Me.ExcludedFolders.Add(folder)
                folder = New FolderToScan()
                folder.FolderName = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFiles)
                Me.ExcludedFolders.Add(folder)
                folder = New FolderToScan()
                folder.FolderName = System.Environment.GetFolderPath(System.Environment.SpecialFolder.System)
                Me.ExcludedFolders.Add(folder)
            Else
                folder = New FolderToScan()
                folder.FolderName = System.Environment.GetFolderPath(System.Environment.SpecialFolder.MyDocuments)
                Me.Items.Add(folder)
            End If

            Me.Save()
        End If
        If File.Exists(FileName) = True Then
            Dim serializer As XmlSerializer = New XmlSerializer(GetType(FoldersToScan))

            ' A FileStream is needed to read the XML document.
            Dim fs As FileStream = New FileStream(FileName, FileMode.Open)
            Dim obj As FoldersToScan
            Try
                obj = CType(serializer.Deserialize(fs), FoldersToScan)
                fs.Close()
            Finally
                If fs IsNot Nothing Then fs.Dispose()
            End Try
            ' The old lists are emptied before being replaced, so any caller still holding a
            ' reference to them sees them empty.
            Items.Clear()
            Me.Items = obj.Items
            Me.ExcludedFolders.Clear()
            Me.ExcludedFolders = obj.ExcludedFolders
        End If
        _IsLoaded = True
        Return True
    End Function
    Public Function Save() As Boolean
        Dim serializer As XmlSerializer = New XmlSerializer(GetType(FoldersToScan))

        ' A FileStream is needed to write the XML document.
        Dim fs As FileStream = New FileStream(GetFilePath(), FileMode.Create)
        Try
            serializer.Serialize(fs, Me)
            fs.Close()
        Finally
            If fs IsNot Nothing Then
                fs.Dispose()
            End If
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Empties both lists, as AppState.ReleaseAll does on the way out.
    ''' </summary>
    Public Sub Dispose()
        Me.Items.Clear()
        Me.ExcludedFolders.Clear()
    End Sub
    Private Const XmlFileName As String = "FoldersToScan.xml"
    ''' <summary>
    ''' Load and Save both build their path here, so they always address the same file.
    ''' </summary>
    Private Function GetFilePath() As String
        Return Path.Combine(App.AppPaths.GetAppDataDirectory(), XmlFileName)
    End Function
    Private _Items As List(Of FolderToScan)
    Private _ExcludedFolders As List(Of FolderToScan)
    Private _IsLoaded As Boolean
End Class
End Namespace
