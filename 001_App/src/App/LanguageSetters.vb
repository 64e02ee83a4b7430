Namespace App
' Setters for the four texts of FileScanner.Language; its constructor starts each one empty.

Friend Module SingletonHolder078
    Friend Sub Invoke(ByVal target As FileScanner.Language, ByVal value As String)
        target.NameCulture = value
    End Sub
End Module

Friend Module Holder1113
    Friend Sub Invoke(ByVal target As FileScanner.Language, ByVal value As String)
        target.TwoLetterISOLanguageName = value
    End Sub
End Module

Friend Module Holder28
    Friend Sub Invoke(ByVal target As FileScanner.Language, ByVal value As String)
        target.DisplayName = value
    End Sub
End Module

Friend Module Holder61
    Friend Sub Invoke(ByVal target As FileScanner.Language, ByVal value As String)
        target.NativeName = value
    End Sub
End Module

End Namespace
