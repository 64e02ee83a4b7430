Namespace FileScanner
' Match tests that the main form hands to List.Find as a Predicate.

Friend NotInheritable Class FolderPathFilter
    Friend Property FolderPath As String

    ''' <summary>
    ''' Set FolderPath before handing this method to List.Find; VB's = treats Nothing as equal to an
    ''' empty string, so an unset filter matches an empty FolderName.
    ''' </summary>
    Friend Function MatchesFolderPath(ByVal f As FolderToScan) As Boolean
        Return f.FolderName = Me.FolderPath
    End Function
End Class

Friend NotInheritable Class CategoryNameFilter
    Friend Property CategoryName As String

    Friend Function MatchesCategoryName(ByVal c As FileCategory) As Boolean
        Return c.Name = Me.CategoryName
    End Function
End Class

Friend NotInheritable Class CategoryCodeFilter
    Friend Property CategoryCode As Integer

    ''' <summary>
    ''' CategoryCode is 0 until it is set, so an unset filter matches a category whose Id is 0.
    ''' </summary>
    Friend Function MatchesCategoryCode(ByVal c As FileCategory) As Boolean
        Return c.Id = Me.CategoryCode
    End Function
End Class

End Namespace
