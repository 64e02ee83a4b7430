Namespace FileScanner
<Serializable()>
Public Class FileExtension
    ''' <summary>
    ''' Starts empty, but Load sets Nothing here when the Extension element is missing from an
    ''' entry.
    ''' </summary>
    Private _Extension As String = String.Empty
    Property [Extension] As String
        Get
            Return _Extension
        End Get
        Set(ByVal value As String)
            _Extension = value
        End Set
    End Property

    Private _Description As String = String.Empty
    Property Description As String
        Get
            Return _Description
        End Get
        Set(ByVal value As String)
            _Description = value
        End Set
    End Property

End Class
End Namespace
