Imports System.ComponentModel
Imports FileScanner

Namespace App
Friend NotInheritable Class DirectoryScanner


#Region "Events"

    Friend Delegate Sub ScanProgressHandler(ByVal filesFound As Integer, ByVal foldersFound As Integer, ByVal elapsedMilliseconds As Long)
    Friend Delegate Sub ScanCompletedHandler(ByVal Cancelled As Boolean)

    Friend Event ScanCompleted As ScanCompletedHandler
    Friend Event ScanProgress As ScanProgressHandler

#End Region

#Region "Properties"

    Friend Property StartDirectories As New List(Of String)

    Friend FilesFound As List(Of FoundFile)
    Friend FoldersFound As List(Of String)


    ''' <summary>
    ''' Keep sorted, lowercase and without dots. When empty, every file is listed.
    ''' </summary>
    Friend FileExtensions As New List(Of String)
    Friend ExcludeFilesThatBeginWith As New List(Of String)
    ''' <summary>
    ''' Keep sorted and hold full paths in the same form as the ones built during the scan.
    ''' </summary>
    Friend ExcludeFolders As New List(Of String)
    Dim FolderCount As Int32 = 0I
    Dim FileCount As Int32 = 0I
    Dim StartTime As DateTime


    Private WithEvents Worker As New BackgroundWorker
    Private Stopwatch As New Stopwatch
    Friend ElapsedMilliseconds As Int64 = 0L
#End Region

    Sub New()
        Worker.WorkerSupportsCancellation = True
        Worker.WorkerReportsProgress = True
    End Sub

#Region "Functions"

    Friend Sub Start()
        ' A call while a scan is running is ignored.
        If Not Worker.IsBusy() Then
            ' Restart begins each scan's elapsed time at zero.
            Stopwatch.Restart()
            Worker.RunWorkerAsync()
        End If

    End Sub

    Friend Sub [Stop]()
        If Worker.IsBusy Then Worker.CancelAsync()
    End Sub

    Friend Sub ClearResults()
        StartDirectories.Clear()
        ' These lists are Nothing until the first scan has run.
        If FilesFound IsNot Nothing Then FilesFound.Clear()
        If FoldersFound IsNot Nothing Then FoldersFound.Clear()
    End Sub

#End Region

#Region "Worker"


    Private Sub Worker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Worker.DoWork
        ScanLocalFolders(sender, e)
    End Sub

    Private Sub Worker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles Worker.ProgressChanged
        ElapsedMilliseconds = Stopwatch.ElapsedMilliseconds
        RaiseEvent ScanProgress(Me.FileCount, Me.FolderCount, ElapsedMilliseconds)
    End Sub

    Private Sub Worker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Worker.RunWorkerCompleted
        ElapsedMilliseconds = Stopwatch.ElapsedMilliseconds
        RaiseEvent ScanCompleted(e.Cancelled)
    End Sub

    Private Sub ScanLocalFolders(ByVal sender As Object, ByVal e As DoWorkEventArgs)
        ' New lists each run, so references kept from an earlier scan still hold the old results.
        FoldersFound = New List(Of String)
        FilesFound = New List(Of FoundFile)
        Dim Folders As New List(Of String)
        Dim step1 As Integer
        Dim noFolderExcludes As Boolean
        Dim totalEnumeration As Int32 = 0I
        Folders.AddRange(StartDirectories)

        FolderCount = Folders.Count()
        FileCount = 0I
        Dim LockObject As Object = New Object
        step1 = 0
        Dim NoExtensionFilter As Boolean = FileExtensions.Count() = 0
        Dim SkipPrefixExcludes As Boolean = ExcludeFilesThatBeginWith.Count() = 0
        noFolderExcludes = ExcludeFolders.Count() = 0
        ' FolderCount rises as subfolders are queued, so the loop ends only after every queued
        ' folder has been enumerated.
        While totalEnumeration < FolderCount
            If Worker.CancellationPending Then
                e.Cancel = True
                Exit While
            End If
            step1 = FolderCount
            ' Folders grows while this pass runs, so each pass covers only the indices queued
            ' before it. With more than 50 pending, a pass takes 20. For example, totalEnumeration
            ' 0 and FolderCount 120 give step1 20, while FolderCount 30 gives step1 30.
            If step1 - totalEnumeration > 50 Then step1 = totalEnumeration + 20
            Parallel.For(totalEnumeration, step1,
                           Sub(i As Int32)
                               ' Setting e.Cancel is what makes RunWorkerCompleted report
                               ' Cancelled = True.
                               If Worker.CancellationPending Then
                                   e.Cancel = True
                                   Exit Sub
                               End If

                               Dim localDirectory As String = Folders(i)
                               Dim WorkingFileHandle As NativeMethods.SafeFindHandle

                               ' List(Of T) is not thread-safe, so every write to the shared lists
                               ' and counters goes through LockObject.
                               SyncLock LockObject
                                   Me.FoldersFound.Add(localDirectory)
                               End SyncLock

                               Try
                                   If Worker.CancellationPending Then
                                       e.Cancel = True
                                       Exit Sub
                                   End If
                                   ' Get Files
                                   Dim HND As NativeMethods.FindData
                                   WorkingFileHandle = NativeMethods.FindFirstFile(localDirectory & "\*", HND)
                                   Try
                                       ' A folder whose handle is invalid stays in FoldersFound
                                       ' but adds nothing. Finally still runs.
                                       If WorkingFileHandle.IsInvalid Then Exit Try
                                       Dim fileEntry As FoundFile

                                       Do
                                           ' The "\*" pattern also returns the "." and ".."
                                           ' entries, which must be skipped to avoid rescanning.
                                           If HND.cFileName <> "." AndAlso HND.cFileName <> ".." Then

                                               ' Attribute 16 is the directory flag. Every entry
                                               ' without it is treated as a file.
                                               If ((HND.dwFileAttributes And 16) = 0) Then
                                                   fileEntry = New FoundFile
                                                   fileEntry.PathName = localDirectory
                                                   fileEntry.Extension = HND.cFileName.Substring(HND.cFileName.LastIndexOf("."c) + 1).ToLower().Trim()
                                                   ' BinarySearch needs FileExtensions sorted. Entries
                                                   ' must be lowercase with no dot. A name with no dot
                                                   ' yields the whole name as its extension, because
                                                   ' LastIndexOf returns -1.
                                                   If NoExtensionFilter OrElse FileExtensions.BinarySearch(fileEntry.Extension) >= 0 Then
                                                       Dim stop1 As Boolean = False
                                                       If Not SkipPrefixExcludes Then
                                                           For Each str As String In ExcludeFilesThatBeginWith
                                                               ' A case-sensitive prefix test against the bare file
                                                               ' name.
                                                               If HND.cFileName.StartsWith(str) Then
                                                                   stop1 = True
                                                                   Exit For
                                                               End If
                                                           Next
                                                       End If
                                                       If Not stop1 Then
                                                           fileEntry.FileName = HND.cFileName
                                                           fileEntry.LastWriteTime = Date.FromFileTime((CLng(HND.ftLastWriteTime.dwHighDateTime) << 32) Or (HND.ftLastWriteTime.dwLowDateTime))
                                                           fileEntry.ReadOnly = ((HND.dwFileAttributes And &H1) = &H1)
                                                           fileEntry.Hidden = ((HND.dwFileAttributes And &H2) = &H2)
                                                           fileEntry.FileSizeInBytes = (CULng(HND.nFileSizeHigh) << 32) Or HND.nFileSizeLow
                                                           SyncLock LockObject
                                                               Me.FilesFound.Add(fileEntry)
                                                               Me.FileCount += 1
                                                           End SyncLock
                                                       End If
                                                   End If
                                               Else
                                                   ' if the File is a Directory
                                                   Dim x As Boolean = False
                                                   Dim ExcludedFolder As String = localDirectory & "\" & HND.cFileName

                                                   ' BinarySearch needs ExcludeFolders sorted. Entries
                                                   ' are matched against full paths built as parent &
                                                   ' "\" & name, so an excluded folder and everything
                                                   ' below it are never queued.
                                                   x = Me.ExcludeFolders.BinarySearch(ExcludedFolder) >= 0
                                                   If Not x Then
                                                       SyncLock LockObject
                                                           Folders.Add(ExcludedFolder)
                                                           Me.FolderCount += 1
                                                       End SyncLock
                                                   End If
                                               End If
                                           End If
                                       Loop While NativeMethods.FindNextFile(WorkingFileHandle, HND)
                                   Finally
                                       If WorkingFileHandle IsNot Nothing Then WorkingFileHandle.Dispose()
                                   End Try
                               Catch ex As UnauthorizedAccessException
                               End Try
                           End Sub)
            totalEnumeration = step1
            ' Progress is reported once per batch. The percentage is always 0.
            Worker.ReportProgress(0, Me.FileCount)
        End While
    End Sub


#End Region

End Class
End Namespace
