' Shows a scanner's results on the main form and keeps the status line current while a scan runs.
' On completion, the scanner's found files are copied into the shared found-files list under a
' lock. The grid is then refreshed and the status line, scan button and running flag are reset.
' Progress events only rewrite the status line.
Option Explicit On
Option Strict On

Imports System.IO
Imports App

Namespace FileScanner
Partial Friend NotInheritable Class MainForm
    Inherits BaseForm

#Region " Controls "

#End Region

#Region " Fields "

#End Region

#Region " Event Handlers "

    Private Sub Scanner_ScanCompleted(ByVal Cancelled As Boolean) Handles Scanner.ScanCompleted
        ' Clear and AddRange both run under AppState.SyncRoot, so code taking the same lock sees
        ' either the old list or the full new one.
        SyncLock AppState.SyncRoot
            AppState.FoundFiles.Items.Clear()
            AppState.FoundFiles.Items.AddRange(Scanner.FilesFound)
        End SyncLock

        RefreshResults()

        LoadingPanel.Visible = False

        Dim SearchText As String = My.Resources.SearchComplete
        If Cancelled Then
            SearchText = My.Resources.SearchStopped
        End If

        ' Seconds use floating division and one-place rounding: 12345 ms gives 12.345, shown as
        ' 12.3.
        SetStatusText(String.Format(My.Resources.ScanStatusFormat, _
                                    SearchText, _
                                    Now.ToString(), _
                                    Scanner.FilesFound.Count.ToString("N0"), _
                                    Scanner.FoldersFound.Count.ToString("N0"), _
                                    Math.Round(Scanner.ElapsedMilliseconds / 1000, 1).ToString("#.#")))

        ' Counts and elapsed time are read above before the results are cleared. Assigning Nothing
        ' to this WithEvents field also detaches ScanCompleted and ScanProgress.
        Scanner.ClearResults()
        Scanner = Nothing

        ScanButton.Text = My.Resources.StartScan
        ScanButton.Image = My.Resources.ScanImage
        IsScanRunning = False
    End Sub

    Private Sub ReportProgress(ByVal FoundFiles As Integer, ByVal Folders As Integer, ByVal Milliseconds As Long) Handles Scanner.ScanProgress
        ' Progress shows LastRunTime rather than the current time, with the same seconds rounding
        ' as the final status.
        SetStatusText(String.Format(My.Resources.ScanStatusFormat, _
                                    "Scanning...", _
                                    LastRunTime.ToString(), _
                                    FoundFiles.ToString("N0"), _
                                    Folders.ToString("N0"), _
                                    Math.Round(Milliseconds / 1000, 1).ToString("#.#")))
    End Sub

#End Region

    Private Sub LoadInfoPage()
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim SponsorFolder As String = SponsorInfo.FindSponsorFolder()
            If Directory.Exists(SponsorFolder) Then
                HelpHelper.LoadHelpDocReader(InfoTabPage, SponsorFolder)
            End If
        Catch ex As Exception
            ErrorReporter.ReportException(ex)
        Finally
            ' Restoring the cursor in Finally returns it to default even when loading fails and
            ' the error is reported.
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    Public Sub RefreshResults()
        ' Binding and the column reorder happen only when no source is set or the bound list is
        ' empty; otherwise the grid just re-reads its existing binding.
        If FoundFilesBindingSource.DataSource Is Nothing OrElse FoundFilesBindingSource.List.Count = 0 Then
            FoundFilesBindingSource.DataSource = AppState.FoundFiles
            FileGridView.Columns(ExtensionColumn.FieldName).VisibleIndex = 0
            FileGridView.Columns(PathColumn.FieldName).VisibleIndex = 1
            FileGridView.Columns(FileSizeColumn.FieldName).VisibleIndex = 2
        Else
            FoundFilesGridControl.RefreshDataSource()
        End If
        UpdateStatusLabel()
    End Sub

End Class
End Namespace
