' Holds shared state for the whole process: the scanner collections, a validity flag, the hotkey,
' license client and banner, and a lock object. ReleaseAll disposes the four scanner collections
' in a fixed order and sets each field to Nothing, so later reads of those fields get Nothing.
Namespace App
Friend NotInheritable Class AppState

    Friend Shared FileExtensions As FileScanner.FileExtensions = New FileScanner.FileExtensions
    Friend Shared FileCategories As FileScanner.FileCategories = New FileScanner.FileCategories
    Friend Shared FoldersToScan As FileScanner.FoldersToScan = New FileScanner.FoldersToScan
    Friend Shared FoundFiles As FileScanner.FoundFiles = New FileScanner.FoundFiles
    Friend Shared FileScannerValid As Boolean = True
    Friend Shared HotKey As GlobalHotKey
    Friend Shared CryptoLicense As LicenseClient
    Friend Shared Banner As FileScanner.Banner = New FileScanner.Banner()
    ''' <summary>
    ''' Lock taken while a shared list is replaced, so no reader sees it half filled.
    ''' </summary>
    Friend Shared ReadOnly SyncRoot As New Object()

    ''' <summary>
    ''' Returns True whenever it completes. If a Dispose call throws, the remaining collections stay
    ''' undisposed and still referenced.
    ''' </summary>
    Friend Shared Function ReleaseAll() As Boolean
        FileExtensions.Dispose()
        FileExtensions = Nothing
        FileCategories.Dispose()
        FileCategories = Nothing
        FoldersToScan.Dispose()
        FoldersToScan = Nothing
        FoundFiles.Dispose()
        FoundFiles = Nothing
        Return True
    End Function


End Class
End Namespace
