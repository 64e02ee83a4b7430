' Handles the scan-folder list and file-category editing on the main form: adding and removing
' scan folders, creating, deleting and resetting categories, and moving extensions between the
' available list and the focused category. Each change to a list in AppState is saved before the
' grids are refreshed, so the refresh shows what was written. RefreshFileCategoriesGrid loads the
' categories, binds or refreshes the grid, refocuses a row and then refreshes the extension grid.
' The category edits then call InitializeCategories. Typing in the filter box rebuilds the
' available-extensions grid filter through ShowFilePreview.
Imports DevExpress.Data
Imports DevExpress.XtraGrid.Views.Base
Imports System.IO
Imports System.Text
Imports App

Namespace FileScanner
    Partial Friend NotInheritable Class MainForm
        Inherits BaseForm

        Public Sub AddFolderToScan(ByVal folderPath As String)
            ' Paths whose length is not above the value read from EmbeddedData are ignored without
            ' any message.
            If Len(folderPath) > EmbeddedData.ReadInt32(5880) Then
                Dim folder As New FolderToScan()
                folder.FolderName = folderPath
                AppState.FoldersToScan.Items.Add(folder)
                AppState.FoldersToScan.Save()
                RefreshGrids(EmbeddedData.ReadInt32(5884) <> 0)
            End If
        End Sub

        Public Sub RemoveFolderToScan(ByVal folderPath As String)
            Dim filter As New FolderPathFilter()
            filter.FolderPath = folderPath
            ' Find returns the first item the filter's predicate accepts, so only one entry is
            ' removed even when the same path was added twice.
            AppState.FoldersToScan.Items.Remove(AppState.FoldersToScan.Items.Find(AddressOf filter.MatchesFolderPath))
            AppState.FoldersToScan.Save()
            RefreshGrids(EmbeddedData.ReadInt32(5888) <> 0)
        End Sub

        Private Sub FileCategoriesGridView_FocusedRowChanged(ByVal sender As Object, ByVal e As FocusedRowChangedEventArgs)
            ' Only row handles at or above the value read from EmbeddedData refresh the extension
            ' grid.
            If e.FocusedRowHandle >= EmbeddedData.ReadInt32(5892) Then
                RefreshCategoryExtensionsGrid()
            End If
        End Sub

        Private Sub AddFileCategoryButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' A cancelled InputBox returns an empty string, which goes through the same length
            ' check as typed text.
            Dim categoryName As String = InputBox(My.Resources.NewCategoryPrompt, My.Resources.NewCategoryTitle, "", EmbeddedData.ReadInt32(5896), EmbeddedData.ReadInt32(5900))
            If Len(categoryName) > EmbeddedData.ReadInt32(5904) Then
                AddFileCategory(categoryName)
            End If
        End Sub

        Private Sub DeleteFileCategoryButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim rowHandle As Integer = FileCategoriesGridView.FocusedRowHandle
            If rowHandle >= EmbeddedData.ReadInt32(5908) Then
                ' The Id comes from the focused row's IdColumn cell and is later matched by code
                ' in DeleteFileCategory.
                Dim categoryId As Integer = CInt(FileCategoriesGridView.GetRowCellValue(rowHandle, IdColumn))
                If categoryId > EmbeddedData.ReadInt32(5912) Then
                    DeleteFileCategory(categoryId)
                End If
            End If
        End Sub

        Private Sub ResetFileCategoriesToDefaultButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            ResetFileCategoriesToDefault()
        End Sub

        Private Sub AddExtensionButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' Text in the custom box takes precedence, and the rows selected in the available grid
            ' are added only when that text is not long enough.
            If Len(CustomExtensionTextEdit.Text) > EmbeddedData.ReadInt32(5916) Then
                AddCustomExtension()
            Else
                AddSelectedExtensions()
            End If
        End Sub

        Private Sub RemoveExtensionButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            RemoveSelectedExtensions()
        End Sub

        Private Sub CustomExtensionTextEdit_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If CInt(e.KeyCode) = EmbeddedData.ReadInt32(5920) Then
                AddCustomExtension()
            End If
        End Sub

        Private Sub OnClearSearchClick(ByVal sender As Object, ByVal e As EventArgs)
            ' Clearing the text raises TextChanged, which rebuilds the grid filter through
            ' ShowFilePreview.
            AvailableExtensionsFilterTextEdit.Text = String.Empty
            AvailableExtensionsFilterTextEdit.Focus()
        End Sub

        Private Sub AvailableExtensionsFilterTextEdit_TextChanged(ByVal sender As Object, ByVal e As EventArgs)
            ShowFilePreview(AvailableExtensionsFilterTextEdit.Text)
        End Sub

        Private Sub OnToggleCheckClick(ByVal sender As Object, ByVal e As EventArgs)
            ' The current state is turned into 0 or 1 and compared with a value read from
            ' EmbeddedData, so whether a click flips or keeps the state depends on that value.
            ScanCheckButton.Checked = (If(ScanCheckButton.Checked, 1, 0) = EmbeddedData.ReadInt32(5924))
        End Sub

        Private Sub AvailableExtensionsGridControl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            ' The cursor is converted to the grid's client coordinates, so double-clicks on
            ' headers or empty space do nothing.
            If Not AvailableExtensionsGridView.CalcHitInfo(TryCast(sender, Control).PointToClient(Control.MousePosition)).InRow Then
                Exit Sub
            End If
            AddSelectedExtensions()
        End Sub

        Private Sub FileCategoryExtensionsGridControl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
            If Not FileCategoryExtensionsGridView.CalcHitInfo(TryCast(sender, Control).PointToClient(Control.MousePosition)).InRow Then
                Exit Sub
            End If
            RemoveSelectedExtensions()
        End Sub

        Private Sub AvailableExtensionsFilterTextEdit_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If CInt(e.KeyCode) = EmbeddedData.ReadInt32(5928) Then
                AddSelectedExtensions()
                ' Selecting all text after adding lets the next keystrokes replace the filter.
                AvailableExtensionsFilterTextEdit.SelectAll()
            End If
        End Sub

        ''' <summary>
        ''' The reload flag goes to Load. The grid is rebound to Items only when it has no data
        ''' source or reload is set, and otherwise its existing binding is just refreshed. A
        ''' non-positive categoryId means no specific row to refocus.
        ''' </summary>
        Private Sub RefreshFileCategoriesGrid(ByVal reload As Boolean, Optional ByVal categoryId As Integer = 0)
            AppState.FileCategories.Load(reload)
            If CategoriesGrid.DataSource Is Nothing OrElse reload Then
                CategoriesGrid.DataSource = AppState.FileCategories.Items
            Else
                FileCategoriesGridView.RefreshData()
            End If
            FileCategoriesGridView.Columns(StringTable.ReadString(9009)).SortOrder = CType(EmbeddedData.ReadInt32(5932), ColumnSortOrder)
            If categoryId > EmbeddedData.ReadInt32(5936) Then
                If FileCategoriesGridView.RowCount > EmbeddedData.ReadInt32(5940) Then
                    ' Every pass clears the selection before comparing the row's Id, so a matching
                    ' row ends up focused with nothing selected. If no row matches, the focus left
                    ' after binding stays.
                    For rowHandle As Integer = EmbeddedData.ReadInt32(5944) To FileCategoriesGridView.RowCount - EmbeddedData.ReadInt32(5948) Step EmbeddedData.ReadInt32(5952)
                        FileCategoriesGridView.ClearSelection()
                        If CInt(FileCategoriesGridView.GetRowCellValue(rowHandle, IdColumn)) = categoryId Then
                            FileCategoriesGridView.FocusedRowHandle = rowHandle
                        End If
                    Next
                End If
            Else
                FileCategoriesGridView.FocusedRowHandle = EmbeddedData.ReadInt32(5956)
            End If
            ' The extension grid is refreshed last so it follows whichever category ended up
            ' focused.
            RefreshCategoryExtensionsGrid()
        End Sub

        Private Sub AddFileCategory(ByVal categoryName As String)
            Dim filter As New CategoryNameFilter()
            filter.CategoryName = categoryName
            If Len(filter.CategoryName) > EmbeddedData.ReadInt32(5960) Then
                ' A duplicate name shows an info message with the name and returns before anything
                ' is added or saved.
                If AppState.FileCategories.Items.Find(AddressOf filter.MatchesCategoryName) IsNot Nothing Then
                    MessageBoxHelper.ShowInfo(My.Resources.CategoryExistsMessage & filter.CategoryName)
                    Exit Sub
                End If
                Dim category As FileCategory = New FileCategory With {.Name = filter.CategoryName}
                AppState.FileCategories.Items.Add(category)
                AppState.FileCategories.Save()
                ' The new category's Id is passed so the refreshed grid focuses the row just
                ' created.
                RefreshFileCategoriesGrid(EmbeddedData.ReadInt32(5964) <> 0, category.Id)
                InitializeCategories()
            End If
        End Sub

        Private Sub DeleteFileCategory(ByVal categoryCode As Integer)
            Dim filter As New CategoryCodeFilter()
            filter.CategoryCode = categoryCode
            ' As with folders, only the first category whose code matches is removed.
            AppState.FileCategories.Items.Remove(AppState.FileCategories.Items.Find(AddressOf filter.MatchesCategoryCode))
            AppState.FileCategories.Save()
            RefreshFileCategoriesGrid(EmbeddedData.ReadInt32(5968) <> 0, EmbeddedData.ReadInt32(5972))
            InitializeCategories()
        End Sub

        Private Sub ResetFileCategoriesToDefault()
            If MessageBoxHelper.AskYesNo(My.Resources.ResetCategoriesQuestion) Then
                ' If the file does not exist, nothing further happens even after the user answers
                ' yes: no backup and no refresh.
                If File.Exists(AppState.FileCategories.FileName) Then
                    Dim backupPath As String
                    Dim filePath As String = AppState.FileCategories.FileName
                    Dim backupFormat As String = StringTable.ReadString(20219)
                    Dim basePath As String = Path.Combine(Path.GetDirectoryName(filePath), Path.GetFileNameWithoutExtension(filePath))
                    Dim timestamp As DateTime = DateTime.Now
                    ' Three arguments fill the format: the path without extension, the current
                    ' time as text, and the extension with its dot. For C:\Data\cats.json these
                    ' are C:\Data\cats, the time text and .json.
                    backupPath = String.Format(backupFormat, basePath, timestamp.ToString(StringTable.ReadString(20240)), Path.GetExtension(filePath))
                    ' Copy runs before Delete, so if the copy throws, the original file is kept.
                    File.Copy(AppState.FileCategories.FileName, backupPath, EmbeddedData.ReadInt32(5976) <> 0)
                    File.Delete(AppState.FileCategories.FileName)
                    ' The grid is reloaded only after the file is gone, so the reload cannot read
                    ' the old categories from it.
                    RefreshFileCategoriesGrid(EmbeddedData.ReadInt32(5980) <> 0, EmbeddedData.ReadInt32(5984))
                    InitializeCategories()
                End If
            End If
        End Sub

        Public Sub ShowFilePreview(ByVal searchText As String)
            Dim filter As StringBuilder
            Dim parts As Array
            Dim part As Object
            If Len(searchText) > EmbeddedData.ReadInt32(5988) Then
                filter = New StringBuilder("")
                ' The text is split with a separator, a count limit and a compare method read from
                ' StringTable and EmbeddedData. For pieces a and b the filter becomes prefix+a,
                ' joiner, prefix+b, where the joiner is added only once the builder already holds
                ' text.
                parts = Split(searchText, StringTable.ReadString(19854), EmbeddedData.ReadInt32(5992), CType(EmbeddedData.ReadInt32(5996), CompareMethod))
                For Each part In parts
                    If filter.Length > EmbeddedData.ReadInt32(6000) Then
                        filter.Append(StringTable.ReadString(19857))
                    End If
                    filter.Append(StringTable.ReadString(20273) & CStr(part))
                Next
                AvailableExtensionsGridView.ActiveFilterString = filter.ToString()
            Else
                ' Text too short to filter clears the grid filter, so every available extension
                ' shows again.
                AvailableExtensionsGridView.ActiveFilterString = String.Empty
            End If
        End Sub

    End Class
End Namespace
