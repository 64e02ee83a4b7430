' Holds one named category and its extensions, and numbers each new instance from a counter shared
' across all of them.
Namespace FileScanner
<Serializable()> _
Public Class FileCategory
    Private Shared _Counter As Integer
    Private _id As Integer
    Private _Name As String
    Private _FileExtensions As List(Of FileExtension)

    Sub New()
        Me.Name = String.Empty
        Me.FileExtensions = New List(Of FileExtension)

        ' Every construction takes the next counter value, including the ones XmlSerializer makes
        ' on load. The first instance gets 1, the second gets 2.
        Counter = Counter + 1
        _id = Counter
    End Sub

    Public Shared Property Counter() As Integer
        Get
            Return _Counter
        End Get
        Set(value As Integer)
            _Counter = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only, so XmlSerializer does not write it, and a loaded category's Id comes from the
    ''' counter rather than from the file.
    ''' </summary>
    Public ReadOnly Property Id() As Integer
        Get
            Return _id
        End Get
    End Property

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(value As String)
            _Name = value
        End Set
    End Property

    Public Property FileExtensions() As List(Of FileExtension)
        Get
            Return _FileExtensions
        End Get
        Set(value As List(Of FileExtension))
            _FileExtensions = value
        End Set
    End Property
End Class
End Namespace
