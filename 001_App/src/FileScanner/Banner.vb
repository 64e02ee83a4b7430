Imports System.IO
Imports System.Xml.Serialization
Imports App
Namespace FileScanner
''' <summary>
''' Upselling module. 
''' </summary>
''' <remarks></remarks>
<Serializable()> _
Public Class Banner
    Private Const XmlFileName As String = "Banner.xml"

#Region " Constructor "
    ''' <summary>
    ''' Gives Load a known starting state when no banner file exists; the alignment starts as a
    ''' string-table entry.
    ''' </summary>
    Public Sub New()
        ImagePathName = String.Empty
        ImageAlignment = StringTable.ReadString(359)
        BackgroundImagePathName = String.Empty
        BackgroundColor = String.Empty
        Url = String.Empty
        Company = String.Empty
        ImageText = String.Empty
        _IsLoaded = False
    End Sub
#End Region

#Region " Properties "
    Public Property ImagePathName As String

    Public Property ImageAlignment As String

    Public Property BackgroundImagePathName As String

    Public Property BackgroundColor As String

    Public Property Url As String

    Public Property Company As String

    ''' <summary>
    ''' Caption shown on the banner while it has no picture.
    ''' </summary>
    Public Property ImageText As String

    ''' <summary>
    ''' XmlSerializer writes only public members, so neither _IsLoaded nor the read-only IsLoaded is
    ''' stored in the XML.
    ''' </summary>
    <NonSerialized()> _
    Private _IsLoaded As Boolean

    Friend ReadOnly Property IsLoaded As Boolean
        Get
            Return _IsLoaded
        End Get
    End Property

#End Region

#Region " Load "
    ''' <summary>
    ''' Looks for the banner file in the common folder first, then the per-user folder, and
    ''' deserializes it into a second Banner. It copies the accepted values onto this instance and
    ''' returns False only when neither file exists.
    ''' </summary>
    Friend Function Load( _
                           Optional ByVal reload As _
                           Boolean = False) As Boolean

        'intentionally not using edCancel, files are very small.
        If IsLoaded AndAlso Not reload Then
            Return True
        Else
            ' Cleared before any reading, so a load that throws leaves IsLoaded False.
            _IsLoaded = False
        End If

        Dim FileName As String = GetCommonBannerPath()
        If Not Microsoft.VisualBasic.FileIO.FileSystem.FileExists(FileName) Then
            FileName = GetUserBannerPath()
            If Not Microsoft.VisualBasic.FileIO.FileSystem.FileExists(FileName) Then
                Return False
            End If
        End If

        ' Image names in the XML are relative and are resolved against the folder the XML was read
        ' from.
        Dim Path As String = Microsoft.VisualBasic.FileIO.FileSystem.GetParentPath(FileName)

        Dim xmlSerializer As XmlSerializer = New XmlSerializer(GetType(Banner))
        Dim Banner As Banner
        Using reader As FileStream = New FileStream(FileName, FileMode.Open, FileAccess.Read)
            Banner = DirectCast(xmlSerializer.Deserialize(reader), Banner)
            reader.Close()
        End Using

        Dim ImagePathName As String

        ' Values of five characters or fewer are ignored and the current value is kept; for
        ' example "a.png" (5) is skipped, while "ab.png" (6) is combined with the folder.
        If Banner.ImagePathName.Length > 5 Then
            ImagePathName = IO.Path.Combine(Path, Banner.ImagePathName)
            If FileIO.FileSystem.FileExists(ImagePathName) Then
                ' Assigned only when the file exists, so a missing image keeps the earlier or
                ' default path.
                Me.ImagePathName = ImagePathName
            End If
        End If

        Dim BackgroundImagePathName As String

        ' The alignment is accepted only when it matches one of three string-table entries,
        ' ignoring case; any other value longer than five characters falls back to the first
        ' entry.
        If Banner.ImageAlignment.Length > 5 Then
            Dim Alignment As String = Trim(Banner.ImageAlignment)
            If String.Compare(Alignment, StringTable.ReadString(305), True) = 0 OrElse _
                    String.Compare(Alignment, StringTable.ReadString(314), True) = 0 OrElse _
                    String.Compare(Alignment, StringTable.ReadString(327), True) = 0 Then
                Me.ImageAlignment = Trim(Banner.ImageAlignment)
            Else
                Me.ImageAlignment = StringTable.ReadString(305)
            End If
        End If

        If Banner.BackgroundColor.Length > 5 Then
            Me.BackgroundColor = Banner.BackgroundColor
        End If

        If Banner.BackgroundImagePathName.Length > 5 Then
            BackgroundImagePathName = IO.Path.Combine(Path, Banner.BackgroundImagePathName)
            If FileIO.FileSystem.FileExists(BackgroundImagePathName) Then
                Me.BackgroundImagePathName = BackgroundImagePathName
            End If
        End If

        ' These three values are copied unconditionally, even when they are empty.
        Me.Url = Banner.Url
        Me.Company = Banner.Company
        Me.ImageText = Banner.ImageText

        ' Set only after every value has been copied, so a later Load without reload returns at
        ' once.
        _IsLoaded = True
        Return True

    End Function

    ''' <summary>
    ''' Load uses this per-user path only when the common path has no file.
    ''' </summary>
    Friend Function GetUserBannerPath() As String
        Return IO.Path.Combine(AppPaths.GetAppSubdirectory(), StringTable.ReadString(338))
    End Function

    Friend Function GetCommonBannerPath() As String
        Return IO.Path.Combine(AppPaths.GetCommonAppSubdirectory(), StringTable.ReadString(338))
    End Function
#End Region


End Class


End Namespace
