Imports System.IO
Imports System.ComponentModel
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraLayout.Utils
Imports App

Namespace FileScanner
''' <summary>
''' Main user-interface.
''' </summary>
''' <remarks></remarks>
Partial Friend NotInheritable Class MainForm
    Inherits BaseForm

#Region " Member variables"

#End Region

#Region " Private methods"

    ''' <summary>
    ''' Shows the focused file in the preview panel.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RefreshPreview()

        If My.Settings.ShowPreview Then
            If FileGridView.RowCount <> 0 Then
                ' Negative handles are not data rows, such as group rows or no focus, so they have
                ' no file cells to read.
                If FileGridView.FocusedRowHandle < 0 Then
                    Return
                End If
                Dim fileName As String = CStr(FileGridView.GetRowCellValue(FileGridView.FocusedRowHandle, FileNameColumn))
                Dim filePath As String
                Dim folderPath As String = CStr(FileGridView.GetRowCellValue(FileGridView.FocusedRowHandle, FullPathColumn))
                filePath = Path.Combine(folderPath, fileName)
                PreviewControl.RefreshPreview(filePath)

                ' The panel is shown once a row is previewed. With an empty grid, its visibility
                ' is left unchanged.
                If ItemForPreview.Visibility <> LayoutVisibility.Always Then
                    ItemForPreview.Visibility = LayoutVisibility.Always
                End If
            End If
        Else
            ItemForPreview.Visibility = LayoutVisibility.Never
        End If

    End Sub

    ''' <summary>
    ''' Handles the Click event of the open file button.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OpenFileButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        OpenSelectedFiles()
        ' Keyboard focus goes back to the filter box, and the result of Focus is ignored.
        FilterTextEdit.Focus()
    End Sub

    ''' <summary>
    ''' Handles the Click event of the open folder button.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OpenFolderButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        OpenFirstFile()
        FilterTextEdit.Focus()
    End Sub

#End Region

#Region " UI managment"

    ''' <summary>
    ''' Populates the radio group with file categories.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitializeCategories()
        ' Clearing first lets this run again without duplicating entries.
        CategoryGroup.Properties.Items.Clear()
        CategoryGroup.Properties.Columns = 1

        Dim index As Integer
        Dim displayText As String
        Dim category As FileCategory

        ' Value 0 marks the all-categories entry, and the other entries use category IDs as
        ' values, so no category should have ID 0.
        Dim newItem As RadioGroupItem = New RadioGroupItem()
        newItem.Value = 0
        newItem.Description = My.Resources.AllCategoriesText
        CategoryGroup.Properties.Items.Add(newItem)

        index = 0
        For Each category In AppState.FileCategories.Items
            index = index + 1
            displayText = String.Empty

            ' Only the first nine categories are formatted with their position. From the tenth on,
            ' the description is used unchanged.
            If index > 9 Then
                displayText = category.Name
            Else
                displayText = String.Format("", index, category.Name)
            End If

            newItem = New RadioGroupItem()
            newItem.Value = category.ID
            newItem.Description = displayText
            CategoryGroup.Properties.Items.Add(newItem)
        Next
    End Sub

    ''' <summary>
    ''' Opens all selected files.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OpenSelectedFiles()
        If FileGridView.SelectedRowsCount > 0 Then
            Dim fileName As String
            Dim filePath As String
            Dim folderPath As String
            For Each rowHandle As Integer In FileGridView.GetSelectedRows()
                ' The selection can include group rows with negative handles, and these are
                ' skipped.
                If rowHandle >= 0 Then
                    folderPath = CStr(FileGridView.GetRowCellValue(rowHandle, FullPathColumn))
                    fileName = CStr(FileGridView.GetRowCellValue(rowHandle, FileNameColumn))
                    filePath = Path.Combine(folderPath, fileName)
                    OpenFile(filePath)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Opens a file with its associated application.
    ''' </summary>
    ''' <param name="filePath">Full path of the file</param>
    ''' <remarks></remarks>
    Public Sub OpenFile(ByVal filePath As String)
        ' A file removed since the scan is skipped silently.
        If File.Exists(filePath) Then
            Try
                Dim startedProcess As Process = Process.Start(filePath)
                If startedProcess IsNot Nothing Then startedProcess.Dispose()
                If My.Settings.MinimizeOnOpen Then
                    Me.WindowState = FormWindowState.Minimized
                End If
            Catch ex As Win32Exception
            Catch ex As Exception
                Throw ex
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Shows the focused file in the file browser.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub OpenFirstFile()
        Dim rowHandle As Integer = FileGridView.FocusedRowHandle
        If rowHandle >= 0 Then
            Dim fileName As String
            Dim filePath As String
            Dim folderPath As String = CStr(FileGridView.GetRowCellValue(rowHandle, FullPathColumn))
            fileName = CStr(FileGridView.GetRowCellValue(rowHandle, FileNameColumn))
            filePath = Path.Combine(folderPath, fileName)
            OpenFileInExplorer(filePath)
        End If
    End Sub

    ''' <summary>
    ''' Shows a file in the file browser.
    ''' </summary>
    ''' <param name="filePath">Full path of the file</param>
    ''' <remarks></remarks>
    Public Sub OpenFileInExplorer(ByVal filePath As String)
        If File.Exists(filePath) Then
            Process.Start("", String.Concat("", filePath))
            If My.Settings.MinimizeOnOpen Then
                Me.WindowState = FormWindowState.Minimized
            End If
        End If
    End Sub

    ''' <summary>
    ''' Searches files in folders.
    ''' </summary>
    ''' <remarks></remarks>
    Private Function ScanFolders() As Boolean

        ' While a scan runs, this call acts as stop. It returns False so the caller can tell a
        ' stop from a start.
        If IsScanRunning Then
            If Scanner IsNot Nothing Then
                Scanner.Stop()
            End If
            Return False
        End If

        ' Prepare search parameters to be used in the processing phase.
        Scanner = New DirectoryScanner()
        Dim selectedExtension As FileExtension

        For Each folderToScan As FolderToScan In AppState.FoldersToScan.Items
            Scanner.StartDirectories.Add(folderToScan.FolderName)
        Next

        For Each folderToExclude As FolderToScan In AppState.FoldersToScan.ExcludedFolders
            Scanner.ExcludeFolders.Add(folderToExclude.FolderName)
        Next

        selectedExtension = AppState.FileCategories.AllExtensions(False).Find(New Predicate(Of FileExtension)(AddressOf IsExtensionMatch))

        ' The filter is left empty only when the matched extension is named "All"
        ' (case-insensitive). Otherwise every extension from AllExtensions(False) is added in
        ' lower case.
        If selectedExtension IsNot Nothing AndAlso String.Compare(selectedExtension.Extension, "All", True) = 0 Then
        Else
            For Each extension As FileExtension In AppState.FileCategories.AllExtensions(False)
                Scanner.FileExtensions.Add(extension.Extension.ToLower())
            Next
        End If

        ' File names beginning with "~" are skipped.
        Scanner.ExcludeFilesThatBeginWith.Add("~")

        ' Update the date of the last scan.
        Me.LastRunTime = Date.Now
        ' StatusScanStarted may use placeholders {0} to {4} only, since the array holds exactly
        ' five items.
        Dim args As Object() = New Object(4) {}
        args(0) = My.Resources.ScanningText
        args(1) = LastRunTime.ToString()
        args(2) = 0
        args(3) = 0
        args(4) = 0.ToString("HH_mm")
        Me.SetStatusText(String.Format(My.Resources.StatusScanStarted, args))

        LoadingPanel.Visible = True
        StatusLabel.Text = My.Resources.StatusSearchingText
        ' The running state is set before Start, so a second click during the scan reaches the
        ' stop branch above instead of starting another scan.
        IsScanRunning = True
        ScanButton.Text = My.Resources.StopScanText
        ScanButton.Image = My.Resources.StopImage
        Scanner.Start()

        Return True

    End Function

    ''' <summary>
    ''' Matches the extension entry named "All" (case-insensitive), which stands for every file
    ''' type.
    ''' </summary>
    ''' <param name="ext">Extension to test</param>
    ''' <remarks></remarks>
    Private Function IsExtensionMatch(ByVal ext As FileExtension) As Boolean
        Return String.Compare(ext.Extension, "All", True) = 0
    End Function

#End Region

End Class
End Namespace
