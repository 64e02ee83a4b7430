Imports System.ComponentModel
Imports System.Net
Imports System.IO
Namespace App
'''<summary>
''' Contains all control for downloading and caching of banner data.
'''</summary>
Friend NotInheritable Class BannerDownloader

#Region " Fields "
''' <summary>
''' Formatted with the trimmed sponsor text as {0} and a banner file name as {1}, giving one request
''' address per file.
''' </summary>
Const BaseUrl As String = "http://banners.example/bannerdata/{0}/{1}"
''' <summary>
''' WithEvents lets the Handles clauses below wire DoWork, ProgressChanged and RunWorkerCompleted;
''' the constructor enables progress reporting and cancellation.
''' </summary>
Private WithEvents Worker As New BackgroundWorker
Private Stopwatch As New Stopwatch
''' <summary>
''' Set from the stopwatch when progress is reported and when the run completes, so callers can read
''' the last duration after DownloadCompleted.
''' </summary>
Friend ElapsedMilliseconds As Long = 0
#End Region

#Region " Constructor "
Public Sub New()
    Worker.WorkerReportsProgress = True
    Worker.WorkerSupportsCancellation = True
End Sub
#End Region

#Region " Events "
Friend Delegate Sub DownloadProgressHandler(ByVal elapsedMilliseconds As Long)
Friend Delegate Sub DownloadCompletedHandler(ByVal Cancelled As Boolean)

''' <summary>
''' Passes the amounts of milliseconds since the download was initiated.
''' </summary>
''' <remarks></remarks>
Friend Event DownloadProgress As DownloadProgressHandler
Friend Event DownloadCompleted As DownloadCompletedHandler
#End Region

#Region " Download "
''' <summary>
''' Downloads all images in the background.
''' </summary>
''' <remarks></remarks>
Friend Sub StartDownload()
    ' A call made while a run is in progress is ignored, so RunWorkerAsync is not called on a busy
    ' worker; the stopwatch restarts only when a new run actually starts.
    If Not Worker.IsBusy Then
        Stopwatch.Restart()
        Worker.RunWorkerAsync()
    End If
End Sub

''' <summary>
''' CancelAsync only sets a flag; the loop checks it before each file, so a file already being
''' fetched still finishes.
''' </summary>
Friend Sub CancelDownload()
    If Worker.IsBusy Then
        Worker.CancelAsync()
    End If
End Sub

Private Sub Worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Worker.DoWork
    BackgroundLoop(sender, e)
End Sub

Private Sub Worker_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles Worker.ProgressChanged
    ElapsedMilliseconds = Stopwatch.ElapsedMilliseconds
    RaiseEvent DownloadProgress(ElapsedMilliseconds)
End Sub

Private Sub Worker_DownloadCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Worker.RunWorkerCompleted
    ElapsedMilliseconds = Stopwatch.ElapsedMilliseconds
    ' Passes only the cancellation flag; the handler runs on the thread that started the worker
    ' when that thread has a synchronization context.
    RaiseEvent DownloadCompleted(e.Cancelled)
End Sub

''' <summary>
''' Downloads all images.
''' </summary>
''' <remarks>It is okay for a step to download the banner files if it fails it will just not show.</remarks>
Private Sub BackgroundLoop(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
    ' With no sponsor text there is nothing to fetch, so the run ends at once and completes as not
    ' cancelled.
    Dim Sponsor As String = Trim(SponsorInfo.LoadSponsorText())

    If String.IsNullOrEmpty(Sponsor) Then Exit Sub

    ' The temporary folder is wiped and recreated so files left from an earlier run cannot be
    ' copied as if they had just been downloaded.
    Dim SaveDirectory As String = IO.Path.Combine(IO.Path.GetTempPath(), StringTable.ReadString(368))
    If Directory.Exists(SaveDirectory) Then
        Directory.Delete(SaveDirectory, True)
    End If
    Directory.CreateDirectory(SaveDirectory)

    Dim files As String() = {"Banner.xml", _
                             "Banner.jpg", _
                             "Banner.png", _
                             "RetailPartners.jpg", _
                             "RetailPartners.png"}

    Dim Url As String, _
        Filename As String, _
        SavePath As String

    For Each BannerFile As String In files
        ' After a cancellation the loop stops, but the copy step below still runs for the files
        ' already fetched.
        If Worker.CancellationPending Then
            e.Cancel = True
            Exit For
        End If
        Url = String.Format(BaseUrl, Sponsor, BannerFile)
        Filename = IO.Path.Combine(SaveDirectory, BannerFile)
        ' A file that fails with WebException is skipped; any other exception ends the work and is
        ' passed to RunWorkerCompleted.
        Try
            DownloadFile(Url, Filename)
        Catch ex As WebException
            'Url not found
        End Try
    Next

    ' Files are copied only after every download has been tried, and they overwrite existing
    ' copies; a file missing from the temporary folder leaves the old cached copy in place.
    Dim BannerDirectory As String = AppPaths.GetCommonAppSubdirectory()
    For Each BannerFile As String In files
        SavePath = IO.Path.Combine(BannerDirectory, BannerFile)
        Filename = IO.Path.Combine(SaveDirectory, BannerFile)
        If File.Exists(Filename) Then
            File.Copy(Filename, SavePath, True)
        End If
    Next

    If Directory.Exists(SaveDirectory) Then
        Directory.Delete(SaveDirectory, True)
    End If

End Sub

''' <summary>
''' WebClient.DownloadFile writes straight to saveFileName and throws on failure, so True only means
''' the call returned.
''' </summary>
Private Function DownloadFile(ByVal SourceFile As String, ByVal saveFileName As String) As Boolean
    Using wc As WebClient = New WebClient()
        wc.DownloadFile(SourceFile, saveFileName)
    End Using
    Return True
End Function
#End Region

End Class
End Namespace
