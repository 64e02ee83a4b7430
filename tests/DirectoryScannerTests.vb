Imports System.Threading

''' <summary>
''' App.DirectoryScanner over the kernel32 stand-in (stubs/kernel32), set up as MainForm.ScanFolders
''' sets it up: start folders, excluded folders in the form the scan builds them ("\" joins), the
''' "~" prefix excluded and the chosen extensions.
''' </summary>
Public Class DirectoryScannerTests
    Implements IDisposable

    Private ReadOnly Root As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Root, "sub"))
        Directory.CreateDirectory(Path.Combine(Root, "excluded"))
        ' The names cover each filter the scan applies: two chosen extensions in different case
        ' (a.txt, b.JPG), one extension that isn't chosen (c.doc), the "~" prefix, a name starting
        ' with a dot, a file in a subfolder and one in the excluded folder. Each file holds its
        ' own name as text, so a.txt is 5 bytes long.
        For Each name As String In {"a.txt", "b.JPG", "c.doc", "~lock.txt", ".h.txt", "sub/d.txt", "excluded/e.txt"}
            File.WriteAllText(Path.Combine(Root, name), name)
        Next
        ' A fixed stamp lets the first test compare LastWriteTime exactly, with no dependence on
        ' when the file was written.
        File.SetLastWriteTime(Path.Combine(Root, "a.txt"), New Date(2024, 3, 5, 10, 20, 30))
        File.SetAttributes(Path.Combine(Root, "b.JPG"), FileAttributes.ReadOnly)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The recursive delete removes the whole random tree, including the sparse big.txt that
        ' the first test adds.
        Directory.Delete(Root, True)
    End Sub

    Private Function NewScanner(ParamArray extensions As String()) As App.DirectoryScanner
        Dim scanner As New App.DirectoryScanner()
        scanner.StartDirectories.Add(Root)
        ' The excluded path is joined with "\" rather than Path.Combine, so it has the same form
        ' as the folder strings the scan builds.
        scanner.ExcludeFolders.Add(Root & "\excluded")
        scanner.FileExtensions.AddRange(extensions)
        scanner.ExcludeFilesThatBeginWith.Add("~")
        Return scanner
    End Function

    ''' <summary>
    ''' Starts the scan, waits for ScanCompleted and returns its Cancelled.
    ''' </summary>
    Private Shared Function Run(scanner As App.DirectoryScanner) As Boolean
        Dim cancelled As Boolean
        ' The handler sets cancelled before done.Set(), so the value is in place once WaitOne
        ' returns.
        Dim done As New ManualResetEvent(False)
        AddHandler scanner.ScanCompleted, Sub(c As Boolean)
                                              cancelled = c
                                              done.Set()
                                          End Sub
        scanner.Start()
        ' The 10-second wait makes the test fail instead of hanging if ScanCompleted is never
        ' raised.
        Assert.True(done.WaitOne(10000))
        Return cancelled
    End Function

    Private Shared Function Sorted(items As IEnumerable(Of String)) As String
        ' Ordinal order compares character codes, so "." sorts before letters and upper case
        ' before lower; the expected strings below are written in this order (".h.txt" before
        ' "a.txt", "b.JPG" before "big.txt").
        Return String.Join(",", items.OrderBy(Function(s) s, StringComparer.Ordinal))
    End Function

    <Fact>
    Public Sub Scan_ListsChosenExtensions_SkipsExcludedFolderAndTildeFiles()
        ' 4 GiB and 5 bytes, sparse: its size needs the high part of the size the scan reads.
        Using big As FileStream = File.Create(Path.Combine(Root, "sub", "big.txt"))
            big.SetLength(&H100000005L)
        End Using
        Dim scanner As App.DirectoryScanner = NewScanner("jpg", "txt")
        Assert.False(Run(scanner))
        ' FileSizeInBytes is unsigned, so the expected value is &H100000005 as ULong, which is 4
        ' GiB plus 5 bytes.
        Assert.Equal(&H100000005UL, scanner.FilesFound.Single(Function(f) f.FileName = "big.txt").FileSizeInBytes)
        ' c.doc is dropped by extension, ~lock.txt by prefix and e.txt by the excluded folder;
        ' "jpg" still matches b.JPG, so extensions match regardless of case.
        Assert.Equal(".h.txt,a.txt,b.JPG,big.txt,d.txt", Sorted(scanner.FilesFound.Select(Function(f) f.FileName)))
        ' The excluded folder is not listed among the folders found, only the start folder and
        ' sub.
        Assert.Equal(Sorted({Root, Root & "\sub"}), Sorted(scanner.FoldersFound))
        Dim a As FileScanner.FoundFile = scanner.FilesFound.Single(Function(f) f.FileName = "a.txt")
        Assert.Equal(Root, a.PathName)
        ' 5 bytes because a.txt holds its own five-character name.
        Assert.Equal(5UL, a.FileSizeInBytes)
        Assert.Equal(New Date(2024, 3, 5, 10, 20, 30), a.LastWriteTime)
        Assert.False(a.ReadOnly OrElse a.Hidden)
        Assert.True(scanner.FilesFound.Single(Function(f) f.FileName = "b.JPG").ReadOnly)
        Assert.True(scanner.FilesFound.Single(Function(f) f.FileName = ".h.txt").Hidden)
    End Sub

    <Fact>
    Public Sub Scan_WithNoExtensions_ListsEveryFile()
        Dim scanner As App.DirectoryScanner = NewScanner()
        Assert.False(Run(scanner))
        ' With no extensions c.doc appears as well, while the prefix and excluded-folder rules
        ' still remove ~lock.txt and e.txt.
        Assert.Equal(".h.txt,a.txt,b.JPG,c.doc,d.txt", Sorted(scanner.FilesFound.Select(Function(f) f.FileName)))
    End Sub

    ''' <summary>
    ''' Runs posted callbacks at once on the posting thread, so ScanProgress is raised on the
    ''' scanning thread between two batches.
    ''' </summary>
    Private NotInheritable Class InlineContext
        Inherits SynchronizationContext
        Public Overrides Sub Post(d As SendOrPostCallback, state As Object)
            ' The callback runs at once on the calling thread, so a handler can stop the scan from
            ' inside it.
            d(state)
        End Sub
    End Class

    <Fact>
    Public Sub Stop_DuringScan_ReportsCancelledAndLeavesSubfolder()
        Dim previous As SynchronizationContext = SynchronizationContext.Current
        ' The context is set on the test thread before the scanner is created and is restored in
        ' Finally, so later tests on this thread don't inherit it.
        SynchronizationContext.SetSynchronizationContext(New InlineContext())
        Try
            Dim scanner As App.DirectoryScanner = NewScanner("txt")
            ' The first progress report stops the scan.
            AddHandler scanner.ScanProgress, Sub(files, folders, ms) scanner.Stop()
            Assert.True(Run(scanner))
            ' Only Root is listed: the scan was stopped before it recorded sub.
            Assert.Equal(Root, Sorted(scanner.FoldersFound))
        Finally
            SynchronizationContext.SetSynchronizationContext(previous)
        End Try
    End Sub

End Class
