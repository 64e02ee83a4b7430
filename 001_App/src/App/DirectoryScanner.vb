' Scans folder trees on a background worker, collecting the files that pass an extension filter
' and a name-prefix filter, plus every folder visited. Start restarts the stopwatch and launches
' the worker, whose DoWork runs ScanLocalFolders. That method works through a folder list that
' grows as subfolders are found, in batches run with Parallel.For, and lists each folder with
' FindFirstFile and FindNextFile. After each batch it reports progress, which raises ScanProgress;
' when the worker finishes, ScanCompleted reports whether the scan was cancelled. Stop only
' requests cancellation, which the scan checks per batch and per folder, and one lock guards the
' shared lists and counters during a scan.
Imports System.ComponentModel
Imports FileScanner

Namespace App
Friend NotInheritable Class DirectoryScanner


#Region "Events"

    Friend Delegate Sub ScanProgressHandler(ByVal filesFound As Integer, ByVal foldersFound As Integer, ByVal elapsedMilliseconds As Long)
    Friend Delegate Sub ScanCompletedHandler(ByVal Cancelled As Boolean)

    ''' <summary>
    ''' Both events are raised from the worker's ProgressChanged and RunWorkerCompleted handlers
    ''' rather than from the scanning threads.
    ''' </summary>
    Friend Event ScanCompleted As ScanCompletedHandler
    Friend Event ScanProgress As ScanProgressHandler

#End Region

#Region "Properties"

    ''' <summary>
    ''' Copied into the work list when a scan begins; ClearResults empties it, so new start folders
    ''' must be added before the next scan.
    ''' </summary>
    Friend Property StartDirectories As New List(Of String)

    ''' <summary>
    ''' Both lists are Nothing until the first scan and are replaced by new lists at the start of
    ''' every scan.
    ''' </summary>
    Friend FilesFound As List(Of FoundFile)
    Friend FoldersFound As List(Of String)


    ''' <summary>
    ''' Searched with BinarySearch, so it must be sorted and hold lowercase extensions without the
    ''' dot; an empty list lets every file through.
    ''' </summary>
    Friend FileExtensions As New List(Of String)
    ''' <summary>
    ''' Each entry is tested with StartsWith against the bare file name, so a single match excludes
    ''' the file.
    ''' </summary>
    Friend ExcludeFilesThatBeginWith As New List(Of String)
    ''' <summary>
    ''' Also searched with BinarySearch, so it must be sorted and hold full paths in the form parent
    ''' &amp; "\" &amp; name, which must match exactly.
    ''' </summary>
    Friend ExcludeFolders As New List(Of String)
    ''' <summary>
    ''' Counts folders queued, both start folders and accepted subfolders, not folders already
    ''' processed.
    ''' </summary>
    Dim FolderCount As Int32 = 0I
    Dim FileCount As Int32 = 0I
    Dim StartTime As DateTime


    Private WithEvents Worker As New BackgroundWorker
    Private Stopwatch As New Stopwatch
    Friend ElapsedMilliseconds As Int64 = 0L
#End Region

    Sub New()
        ' CancelAsync needs cancellation support and ReportProgress needs progress support, and
        ' both are called during a scan.
        Worker.WorkerSupportsCancellation = True
        Worker.WorkerReportsProgress = True
    End Sub

#Region "Functions"

    Friend Sub Start()
        ' A Start call while a scan is still running is ignored.
        If Not Worker.IsBusy() Then
            ' Restart begins each scan's elapsed time at zero.
            Stopwatch.Restart()
            Worker.RunWorkerAsync()
        End If

    End Sub

    Friend Sub [Stop]()
        ' Stop only sets the cancellation request; ScanCompleted arrives later with Cancelled set.
        If Worker.IsBusy Then Worker.CancelAsync()
    End Sub

    Friend Sub ClearResults()
        StartDirectories.Clear()
        If FilesFound IsNot Nothing Then FilesFound.Clear()
        If FoldersFound IsNot Nothing Then FoldersFound.Clear()
    End Sub

#End Region

#Region "Worker"


    Private Sub Worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Worker.DoWork
        ScanLocalFolders(sender, e)
    End Sub

    Private Sub Worker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles Worker.ProgressChanged
        ' Elapsed time is sampled here and again on completion, so it keeps the last reported
        ' value after the scan ends.
        ElapsedMilliseconds = Stopwatch.ElapsedMilliseconds
        RaiseEvent ScanProgress(Me.FileCount, Me.FolderCount, ElapsedMilliseconds)
    End Sub

    Private Sub Worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Worker.RunWorkerCompleted
        ElapsedMilliseconds = Stopwatch.ElapsedMilliseconds
        ' e.Cancelled is true when the scan set e.Cancel after seeing a cancellation request.
        RaiseEvent ScanCompleted(e.Cancelled)
    End Sub

    Private Sub ScanLocalFolders(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        FoldersFound = New List(Of String)
        FilesFound = New List(Of FoundFile)
        Dim Folders As New List(Of String)
        Dim batchEnd As Integer
        Dim totalEnumeration As Int32 = 0I
        Folders.AddRange(StartDirectories)

        FolderCount = Folders.Count()
        FileCount = 0I
        Dim LockObject As Object = New Object
        batchEnd = 0
        ' Both flags are computed once, so changing the filter lists during a scan does not switch
        ' them.
        Dim NoExtensionFilter As Boolean = FileExtensions.Count() = 0
        Dim SkipPrefixExcludes As Boolean = ExcludeFilesThatBeginWith.Count() = 0
        ' The loop ends once every queued index has been processed; subfolders queued in a batch
        ' raise FolderCount and so keep it running.
        While totalEnumeration < FolderCount
            If Worker.CancellationPending Then
                e.Cancel = True
                Exit While
            End If
            batchEnd = FolderCount
            ' Folders grows while this pass runs, so each pass covers only the indices queued
            ' before it. With more than 50 pending, a pass takes 20. For example, totalEnumeration
            ' 0 and FolderCount 120 give batchEnd 20, while FolderCount 30 gives batchEnd 30.
            If batchEnd - totalEnumeration > 50 Then batchEnd = totalEnumeration + 20
            ' Parallel.For returns only after every folder in the batch has been handled, and
            ' those iterations append new subfolders to the end of Folders.
            Parallel.For(totalEnumeration, batchEnd,
                           Sub(i As Int32)
                               If Worker.CancellationPending Then
                                   e.Cancel = True
                                   Exit Sub
                               End If

                               Dim localDirectory As String = Folders(i)
                               Dim WorkingFileHandle As NativeMethods.SafeFindHandle

                               SyncLock LockObject
                                   Me.FoldersFound.Add(localDirectory)
                               End SyncLock

                               Try
                                   If Worker.CancellationPending Then
                                       e.Cancel = True
                                       Exit Sub
                                   End If
                                   ' Get Files
                                   Dim findData As NativeMethods.FindData
                                   WorkingFileHandle = NativeMethods.FindFirstFile(localDirectory & "\*", findData)
                                   Try
                                       ' When the handle is invalid, the folder stays in
                                       ' FoldersFound but adds no files or subfolders.
                                       If WorkingFileHandle.IsInvalid Then Exit Try
                                       Dim fileEntry As FoundFile

                                       Do
                                           If findData.cFileName <> "." AndAlso findData.cFileName <> ".." Then

                                               ' FileAttributes.Directory marks a folder. Every entry
                                               ' without it is treated as a file.
                                               If ((findData.dwFileAttributes And IO.FileAttributes.Directory) = 0) Then
                                                   fileEntry = New FoundFile
                                                   fileEntry.PathName = localDirectory
                                                   ' Takes the text after the last dot, lowercased;
                                                   ' "Report.PDF" gives "pdf", and a name with no dot,
                                                   ' such as "Makefile", gives "makefile" because
                                                   ' LastIndexOf returns -1.
                                                   fileEntry.Extension = findData.cFileName.Substring(findData.cFileName.LastIndexOf("."c) + 1).ToLower().Trim()
                                                   If NoExtensionFilter OrElse FileExtensions.BinarySearch(fileEntry.Extension) >= 0 Then
                                                       Dim hasExcludedPrefix As Boolean = False
                                                       If Not SkipPrefixExcludes Then
                                                           For Each prefix As String In ExcludeFilesThatBeginWith
                                                               If findData.cFileName.StartsWith(prefix) Then
                                                                   hasExcludedPrefix = True
                                                                   Exit For
                                                               End If
                                                           Next
                                                       End If
                                                       If Not hasExcludedPrefix Then
                                                           fileEntry.FileName = findData.cFileName
                                                           ' Joins the two 32-bit halves of the FILETIME into
                                                           ' one 64-bit value, which FromFileTime turns into a
                                                           ' local time.
                                                           fileEntry.LastWriteTime = Date.FromFileTime((CLng(findData.ftLastWriteTime.dwHighDateTime) << 32) Or (findData.ftLastWriteTime.dwLowDateTime))
                                                           fileEntry.ReadOnly = ((findData.dwFileAttributes And IO.FileAttributes.ReadOnly) = IO.FileAttributes.ReadOnly)
                                                           fileEntry.Hidden = ((findData.dwFileAttributes And IO.FileAttributes.Hidden) = IO.FileAttributes.Hidden)
                                                           ' Joins the high and low size words; high 1 and low
                                                           ' 0 give 4294967296 bytes.
                                                           fileEntry.FileSizeInBytes = (CULng(findData.nFileSizeHigh) << 32) Or findData.nFileSizeLow
                                                           SyncLock LockObject
                                                               Me.FilesFound.Add(fileEntry)
                                                               Me.FileCount += 1
                                                           End SyncLock
                                                       End If
                                                   End If
                                               Else
                                                   ' if the File is a Directory
                                                   Dim isExcluded As Boolean = False
                                                   Dim subfolder As String = localDirectory & "\" & findData.cFileName

                                                   ' A subfolder is skipped only on an exact path
                                                   ' match, and its contents are then never scanned.
                                                   isExcluded = Me.ExcludeFolders.BinarySearch(subfolder) >= 0
                                                   If Not isExcluded Then
                                                       SyncLock LockObject
                                                           Folders.Add(subfolder)
                                                           ' Raising FolderCount under the lock lets the outer
                                                           ' loop see the new work once the batch ends.
                                                           Me.FolderCount += 1
                                                       End SyncLock
                                                   End If
                                               End If
                                           End If
                                       Loop While NativeMethods.FindNextFile(WorkingFileHandle, findData)
                                   Finally
                                       ' The find handle is disposed for each folder, including
                                       ' the early Exit Try path.
                                       If WorkingFileHandle IsNot Nothing Then WorkingFileHandle.Dispose()
                                   End Try
                               Catch ex As UnauthorizedAccessException
                               End Try
                           End Sub)
            ' The next pass starts at the first index that this batch did not cover.
            totalEnumeration = batchEnd
            ' The percentage is always 0, and ProgressChanged reads FileCount and FolderCount from
            ' the fields rather than from the user state passed here.
            Worker.ReportProgress(0, Me.FileCount)
        End While
    End Sub


#End Region

End Class
End Namespace
