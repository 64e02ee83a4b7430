Namespace App
Friend Module TextConverter

    ''' <summary>
    ''' Values about the program that a text may name as %Name%.
    ''' </summary>
    Friend Function GetAddInfo() As Dictionary(Of String, String)
        Dim info As New Dictionary(Of String, String)
        info.Add("ProductName", My.Application.Info.ProductName)
        info.Add("Version", My.Application.Info.Version.ToString())
        info.Add("CompanyName", My.Application.Info.CompanyName)
        Return info
    End Function

    ''' <summary>
    ''' Replaces every %Name% in the text with its value from vars.
    ''' </summary>
    Friend Function ReplaceStrVars(ByVal vars As Dictionary(Of String, String), ByVal text As String) As String
        For Each var As KeyValuePair(Of String, String) In vars
            text = text.Replace("%" & var.Key & "%", var.Value)
        Next
        Return text
    End Function

End Module
End Namespace
