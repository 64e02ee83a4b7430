' Handles the options side of the main form: which file extensions belong to a file category, the
' UI skin, the language and the subfolder toggle. Each extension method finds its category through
' the ID cell of the focused row in the categories grid. It then edits that category's
' FileExtensions list in the shared App.AppState.FileCategories, saves the collection and rebinds
' the extensions grid through RefreshCategoryExtensionsGrid. Skin, language and subfolder choices
' are written to My.Settings and saved at once. IsLanguagesLoaded stops the language handler from
' reacting while LoadLanguages fills the list.
Imports DevExpress.Data
Imports DevExpress.LookAndFeel
Imports DevExpress.Skins

Namespace FileScanner
Partial Friend NotInheritable Class MainForm
    Inherits BaseForm

#Region " FILE CATEGORY EXTENSIONS "
    ''' <summary>
    ''' Binds the extensions grid to the focused category's FileExtensions list. An ID of zero or
    ''' less, or an ID with no matching category, leaves the grid unbound. PopulateColumns rebuilds
    ''' the columns on every bind, so the sort and best-fit on the string-table column are reapplied
    ''' each time.
    ''' </summary>
    Private Sub RefreshCategoryExtensionsGrid()
        Dim CategoryValue As Integer = CInt(FileCategoriesGridView.GetRowCellValue(FileCategoriesGridView.FocusedRowHandle, IdColumn))

        If CategoryValue > 0 Then
            Dim category As FileCategory = App.AppState.FileCategories.Items.Find(Function(item As FileCategory) item.ID = CategoryValue)

            If category IsNot Nothing Then
                FileCategoryExtensionsGridControl.DataSource = category.FileExtensions
                FileCategoryExtensionsGridView.PopulateColumns()
                FileCategoryExtensionsGridView.Columns(App.StringTable.ReadString(4190)).SortOrder = ColumnSortOrder.Ascending
                FileCategoryExtensionsGridView.Columns(App.StringTable.ReadString(4190)).BestFit()
            Else
                FileCategoryExtensionsGridControl.DataSource = Nothing
            End If
        Else
            FileCategoryExtensionsGridControl.DataSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Copies each selected row of the available-extensions grid into the focused category,
    ''' matching on the extension text. A new value is appended with its description, while one
    ''' already present only has its description overwritten, so repeated adds never create
    ''' duplicates. A negative focused handle, as when no category row is focused, does nothing.
    ''' </summary>
    Private Sub AddSelectedExtensions()
        Dim focusedRowHandle As Integer = FileCategoriesGridView.FocusedRowHandle

        If focusedRowHandle >= 0 Then
            Dim categoryId As Integer = CInt(FileCategoriesGridView.GetRowCellValue(focusedRowHandle, IdColumn))

            For Each rowHandle As Integer In AvailableExtensionsGridView.GetSelectedRows()
                Dim Extension As String = CStr(AvailableExtensionsGridView.GetRowCellValue(rowHandle, App.StringTable.ReadString(4190)))
                Dim description As String = CStr(AvailableExtensionsGridView.GetRowCellValue(rowHandle, App.StringTable.ReadString(4209)))

                Dim category As FileCategory = App.AppState.FileCategories.Items.Find(Function(item As FileCategory) item.ID = categoryId)
                Dim existing As FileExtension = category.FileExtensions.Find(Function(item As FileExtension) item.Extension = Extension)

                If existing Is Nothing Then
                    category.FileExtensions.Add(New FileExtension With {.Extension = Extension, .Description = description})
                Else
                    existing.Description = description
                End If
            Next

            ' Saving once after the loop persists every addition together before the grid is
            ' rebound.
            App.AppState.FileCategories.Save()
            RefreshCategoryExtensionsGrid()
        End If
    End Sub

    ''' <summary>
    ''' Adds the trimmed text with an empty description only when the focused category does not
    ''' already hold it. Either way, the grid is refreshed and the box is cleared and refocused for
    ''' the next entry. The length check runs on the untrimmed text.
    ''' </summary>
    Private Sub AddCustomExtension()
        If Len(CustomExtensionTextEdit.Text) > 0 Then
            Dim focusedRowHandle As Integer = FileCategoriesGridView.FocusedRowHandle

            If focusedRowHandle >= 0 Then
                Dim categoryId As Integer = CInt(FileCategoriesGridView.GetRowCellValue(focusedRowHandle, IdColumn))
                Dim category As FileCategory = App.AppState.FileCategories.Items.Find(Function(item As FileCategory) item.ID = categoryId)

                If category IsNot Nothing Then
                    Dim ExtensionText As String = Trim(CustomExtensionTextEdit.Text)
                    Dim existing As FileExtension = category.FileExtensions.Find(Function(item As FileExtension) item.Extension = ExtensionText)

                    If existing Is Nothing Then
                        category.FileExtensions.Add(New FileExtension With {.Extension = ExtensionText, .Description = String.Empty})
                        App.AppState.FileCategories.Save()
                    End If

                    RefreshCategoryExtensionsGrid()
                    CustomExtensionTextEdit.Text = String.Empty
                    CustomExtensionTextEdit.Focus()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads every selected extension text before removing any, so all handles are read before the
    ''' list bound to the grid changes.
    ''' </summary>
    Private Sub RemoveSelectedExtensions()
        Dim focusedRowHandle As Integer = FileCategoriesGridView.FocusedRowHandle

        If focusedRowHandle >= 0 Then
            Dim categoryId As Integer = CInt(FileCategoriesGridView.GetRowCellValue(focusedRowHandle, IdColumn))
            Dim selectedExtensions As New List(Of String)

            For Each rowHandle As Integer In FileCategoryExtensionsGridView.GetSelectedRows()
                selectedExtensions.Add(CStr(FileCategoryExtensionsGridView.GetRowCellValue(rowHandle, App.StringTable.ReadString(4190))))
            Next

            For Each extensionText As String In selectedExtensions
                Dim category As FileCategory = App.AppState.FileCategories.Items.Find(Function(item As FileCategory) item.ID = categoryId)
                Dim extension As FileExtension = category.FileExtensions.Find(Function(item As FileExtension) item.Extension = extensionText)
                category.FileExtensions.Remove(extension)
            Next

            App.AppState.FileCategories.Save()
            RefreshCategoryExtensionsGrid()
        End If
    End Sub
#End Region

#Region " TOOLBAR "
    ''' <summary>
    ''' ShowDialog leaves a modal form undisposed, so the dialog is disposed explicitly once it
    ''' closes.
    ''' </summary>
    Private Sub AboutButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As New frmAbout
        frm.ShowDialog()
        frm.Dispose()
        frm = Nothing
    End Sub

    ''' <summary>
    ''' Keeps the about button at a fixed offset, read from embedded data, to the left of the browse
    ''' button whenever that button moves.
    ''' </summary>
    Private Sub BrowseButton_LocationChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AboutButton.Left = BrowseButton.Left - App.EmbeddedData.ReadInt32(6044)
    End Sub

    ''' <summary>
    ''' Applies the chosen skin to the default look and feel immediately and stores it so
    ''' LoadSkinNames can preselect it later.
    ''' </summary>
    Private Sub SkinComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim skinName As String = AppearanceComboBoxEdit.Text
        UserLookAndFeel.Default.SetSkinStyle(skinName)
        My.Settings.Skin = skinName
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Fills the list only on the first call, with every skin the skin manager holds. It preselects
    ''' the stored skin, or the current default skin when none was stored.
    ''' </summary>
    Private Sub LoadSkinNames()
        If AppearanceComboBoxEdit.Properties.Items.Count = 0 Then
            AppearanceComboBoxEdit.Properties.Items.Clear()

            For Each skin As SkinContainer In SkinManager.Default.Skins
                AppearanceComboBoxEdit.Properties.Items.Add(skin.SkinName)
            Next

            AppearanceComboBoxEdit.Properties.Sorted = App.EmbeddedData.ReadInt32(6052) <> 0

            If Len(My.Settings.Skin) > 0 Then
                AppearanceComboBoxEdit.Text = My.Settings.Skin
            Else
                AppearanceComboBoxEdit.Text = UserLookAndFeel.Default.SkinName
            End If
        End If
    End Sub
#End Region

#Region " LANGUAGES "
    ''' <summary>
    ''' Returns early until LoadLanguages finishes, so setting the initial value neither saves nor
    ''' reapplies the culture. A cleared selection falls back to the string-table default. The
    ''' chosen name is saved, made the UI culture and then applied to every open form.
    ''' </summary>
    Private Sub LanguageLookUp_EditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not IsLanguagesLoaded Then
            Return
        End If

        If LanguageLookUp.EditValue Is Nothing Then
            LanguageLookUp.EditValue = App.StringTable.ReadString(8769)
        End If

        Dim languageName As String = CStr(LanguageLookUp.EditValue)
        My.Settings.Language = languageName
        My.Settings.Save()
        My.Application.ChangeUICulture(My.Settings.Language)
        App.FormLocalizer.ApplyToOpenForms()
    End Sub

    ''' <summary>
    ''' The flag stays cleared for the whole body, so the EditValue assignments below skip the
    ''' change handler. The list is bound only when the current source is empty, then the saved or
    ''' default language is selected.
    ''' </summary>
    Private Sub LoadLanguages()
        IsLanguagesLoaded = False

        If CType(LanguageLookUp.Properties.DataSource, IList).Count = 0 Then
            Dim languageList As New Languages
            languageList.Load(App.EmbeddedData.ReadInt32(6068) <> 0)
            LanguageLookUp.Properties.DataSource = languageList.Items

            If Len(My.Settings.Language) > 0 Then
                LanguageLookUp.EditValue = My.Settings.Language
            Else
                LanguageLookUp.EditValue = App.StringTable.ReadString(8769)
            End If
        End If

        IsLanguagesLoaded = True
    End Sub
#End Region

#Region " OPTIONS "
    ''' <summary>
    ''' Saves the checkbox state as soon as it changes, so no separate apply step is needed.
    ''' </summary>
    Private Sub IncludeSubfolders_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        My.Settings.IncludeSubfolders = IncludeSubfoldersCheck.Checked
        My.Settings.Save()
    End Sub
#End Region

End Class

End Namespace
