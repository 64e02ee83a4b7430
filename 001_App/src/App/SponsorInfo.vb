Imports System.IO

Namespace App
''' <summary>
''' The sponsor that offers this copy of the program: its name comes from Sponsor.txt in the
''' Sponsor folder beside the program, and that folder holds the pages shown on the Info tab.
''' Without the file there is no sponsor.
''' </summary>
Friend Module SponsorInfo

    Friend Function FindSponsorFolder() As String
        Return Path.Combine(AppPaths.GetAppDirectory(), "Sponsor")
    End Function

    ''' <summary>
    ''' The sponsor's name, or an empty string when the program has no sponsor.
    ''' </summary>
    Friend Function LoadSponsorText() As String
        Dim fileName As String = Path.Combine(FindSponsorFolder(), "Sponsor.txt")
        If Not File.Exists(fileName) Then
            Return String.Empty
        End If
        Return File.ReadAllText(fileName)
    End Function

    ''' <summary>
    ''' Caption of the Info tab, naming the sponsor.
    ''' </summary>
    Friend Function GetBannerText() As String
        Return String.Format(StringResources.TheZALREVIKFileScannerIsOfferedByX0, LoadSponsorText().Trim())
    End Function

End Module
End Namespace
