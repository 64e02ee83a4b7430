Namespace App
Friend NotInheritable Class PathUtil
    ''' <summary>
    ''' Returns the text without its last character.
    ''' </summary>
    Friend Shared Function TrimLast(s As String) As String
        Return s.Substring(0, s.Length - 1)
    End Function
End Class
End Namespace
