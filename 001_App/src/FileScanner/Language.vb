Namespace FileScanner
''' <summary>
''' Describes one language for display. Each property stores the string as given, with no check that
''' the codes are well formed.
''' </summary>
Public Class Language

    Public Sub New()
        Me.NameCulture = String.Empty
        Me.TwoLetterISOLanguageName = String.Empty
        Me.DisplayName = String.Empty
        Me.NativeName = String.Empty
    End Sub

    ''' <summary>
    ''' Holds the specific culture code that pairs with TwoLetterISOLanguageName. Nothing here keeps
    ''' the two codes consistent with each other.
    ''' </summary>
    Private _NameCulture As String
    ''' <summary>
    ''' Specific language identifier (e.g. en-US)
    ''' </summary>
    Public Property NameCulture() As String
        Get
            Return _NameCulture
        End Get
        Set(ByVal value As String)
            _NameCulture = value
        End Set
    End Property

    Private _TwoLetterISOLanguageName As String
    ''' <summary>
    ''' Neutral language identifier (e.g. en)
    ''' </summary>
    Public Property TwoLetterISOLanguageName() As String
        Get
            Return _TwoLetterISOLanguageName
        End Get
        Set(ByVal value As String)
            _TwoLetterISOLanguageName = value
        End Set
    End Property

    Private _DisplayName As String
    ''' <summary>
    ''' Localized display name (e.g. German (Germany))
    ''' </summary>
    Public Property DisplayName() As String
        Get
            Return _DisplayName
        End Get
        Set(ByVal value As String)
            _DisplayName = value
        End Set
    End Property

    Private _NativeName As String
    ''' <summary>
    ''' Native display name (e.g. Deutsch (Deutschland))
    ''' </summary>
    Public Property NativeName() As String
        Get
            Return _NativeName
        End Get
        Set(ByVal value As String)
            _NativeName = value
        End Set
    End Property

    ''' <summary>
    ''' Fills the four properties from the culture: its name, language code, display name and
    ''' native name.
    ''' </summary>
    Public Sub SetLanguageCultureAndIdText(ByVal culture As Globalization.CultureInfo)
        Me.NameCulture = culture.Name
        Me.TwoLetterISOLanguageName = culture.TwoLetterISOLanguageName
        Me.DisplayName = culture.DisplayName
        Me.NativeName = culture.NativeName
    End Sub

End Class
End Namespace
