' Handles the main form's events. After loading, it fills the categories and grids and scans
' folders, then uses the sponsor text to decide how the info tab and interval timer are set up.
' Switching tabs loads each page's content, and the Options page fills in skins, hotkey text,
' grids, extensions and languages under a wait cursor. Date-range, filter-text, category and
' refresh events all end in ApplyFilter and usually put focus back in the filter box. Grid events
' open files, refresh the preview while the scan toggle is checked, and supply computed icon and
' MIME values. Two check edits save their state to user settings as soon as they change.
Imports App

Namespace FileScanner
Partial Friend NotInheritable Class MainForm
    Inherits BaseForm

    ''' <summary>
    ''' Runs the startup steps in a fixed order; each boolean argument is an embedded-data integer
    ''' tested against zero.
    ''' </summary>
    Private Sub MainForm_LoadCompleted()
        AppState.FileCategories.Load(EmbeddedData.ReadInt32(5196) <> 0)
        Me.InitializeCategories()
        Me.RefreshGrids(EmbeddedData.ReadInt32(5200) <> 0)
        Me.ScanFolders()
        Me.FilterTextEdit.Focus()

        ' The timer and banner caption are set only when the trimmed sponsor text is longer than
        ' an embedded threshold; otherwise only the tab's visibility is set, and from a different
        ' flag.
        If SponsorInfo.LoadSponsorText().Trim().Length > EmbeddedData.ReadInt32(5204) Then
            Me.IntervalTimer.Enabled = EmbeddedData.ReadInt32(5208) <> 0
            Me.InfoTabPage.Text = SponsorInfo.GetBannerText()
            Me.InfoTabPage.PageVisible = EmbeddedData.ReadInt32(5212) <> 0
        Else
            Me.InfoTabPage.PageVisible = EmbeddedData.ReadInt32(5216) <> 0
        End If

    End Sub
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)

        ' Releases the global hotkey held in AppState when the form closes.
        AppState.HotKey.Unregister()

    End Sub
    Private Sub OnTabPageChanged(ByVal sender As Object, ByVal e As DevExpress.XtraTab.TabPageChangedEventArgs)

        ' AcceptButton is cleared first, so Enter is bound to OpenFileButton only on the scanner
        ' page and stays unbound on every other page.
        Me.AcceptButton = Nothing

        Dim pageName As String = e.Page.Name

        If pageName = Me.FileScannerTabPage.Name Then

            Me.FilterTextEdit.Focus()
            Me.AcceptButton = Me.OpenFileButton

        ElseIf pageName = Me.OptionsTabPage.Name Then

            ' The Finally block restores the default cursor even if loading skins, grids,
            ' extensions or languages throws.
            Try

                Me.Cursor = Cursors.WaitCursor
                Me.LoadSkinNames()
                Me.GlobalHotKeyTextEdit.Text = AppState.HotKey.DisplayText
                Me.RefreshGrids(EmbeddedData.ReadInt32(5236) <> 0)
                Me.RefreshFileCategoriesGrid(EmbeddedData.ReadInt32(5240) <> 0, EmbeddedData.ReadInt32(5244))

                AppState.FileExtensions.Load(EmbeddedData.ReadInt32(5248) <> 0)
                ' The extensions grid is bound, and its column best-fitted, only on the first
                ' visit; later visits reload AppState.FileExtensions but keep the existing
                ' binding.
                If Me.AvailableExtensionsGridControl.DataSource Is Nothing Then
                    Me.AvailableExtensionsGridControl.DataSource = AppState.FileExtensions.Items
                    Me.AvailableExtensionsGridView.Columns(StringTable.ReadString(4190)).BestFit()
                End If

                Me.LoadLanguages()

            Finally

                Me.Cursor = Cursors.Default

            End Try

        ElseIf pageName = Me.HelpTabPage.Name Then

            ' Help and Info content is loaded again each time its page is selected.
            HelpHelper.LoadHelpDocReader(Me.HelpTabPage)

        ElseIf pageName = Me.InfoTabPage.Name Then

            Me.LoadInfoPage()

        End If

    End Sub

    Public Overrides Sub TranslateCustom()

        ' The version caption joins a resource prefix with the assembly version, and the banner
        ' text is read again, before the shared localizer translates the rest of the form.
        Me.StatusBarItemVersion.Caption = My.Resources.VersionCaption & My.Application.Info.Version.ToString()
        Me.InfoTabPage.Text = SponsorInfo.GetBannerText()
        App.FormLocalizer.TranslateForm(Me)

    End Sub
    Private Sub IntervalTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Nothing is done while a scan runs. Otherwise the timer state is set before the banner is
        ' checked or loaded.
        If Me.IsScanRunning Then Exit Sub

        ' Separate embedded flags set the timer's state for the loaded and not-yet-loaded cases.
        If Me.IsBannerLoaded Then
            Me.IntervalTimer.Enabled = EmbeddedData.ReadInt32(5268) <> 0
            Exit Sub
        End If

        Me.IntervalTimer.Enabled = EmbeddedData.ReadInt32(5272) <> 0
        Me.EnsureBannerLoaded()

    End Sub

    Private Sub OnDateRangeChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' Both date editors first get a default enabled state, and only the Period case overrides
        ' it, so the preset ranges keep these defaults.
        Me.PeriodFromDateEdit.Enabled = EmbeddedData.ReadInt32(5276) <> 0
        Me.EndDate.Enabled = EmbeddedData.ReadInt32(5280) <> 0

        ' Each preset range ends today and starts today shifted by an embedded day or month
        ' offset, while All clears both bounds; Period keeps the values the user entered and moves
        ' focus to the start editor.
        Select Case CInt(Me.DateRangeRadio.EditValue)

            Case DateRange.All

                Me.PeriodFromDateEdit.EditValue = Nothing
                Me.EndDate.EditValue = Nothing
                Me.FilterTextEdit.Focus()

            Case DateRange.Today

                Me.PeriodFromDateEdit.EditValue = Date.Today
                Me.EndDate.EditValue = Date.Today
                Me.FilterTextEdit.Focus()

            Case DateRange.Week

                Me.PeriodFromDateEdit.EditValue = Date.Today.AddDays(EmbeddedData.ReadDouble(5284))
                Me.EndDate.EditValue = Date.Today
                Me.FilterTextEdit.Focus()

            Case DateRange.Month

                Me.PeriodFromDateEdit.EditValue = Date.Today.AddMonths(EmbeddedData.ReadInt32(5292))
                Me.EndDate.EditValue = Date.Today
                Me.FilterTextEdit.Focus()

            Case DateRange.ThreeMonth

                Me.PeriodFromDateEdit.EditValue = Date.Today.AddMonths(EmbeddedData.ReadInt32(5296))
                Me.EndDate.EditValue = Date.Today
                Me.FilterTextEdit.Focus()

            Case DateRange.Period

                Me.PeriodFromDateEdit.Enabled = EmbeddedData.ReadInt32(5300) <> 0
                Me.EndDate.Enabled = EmbeddedData.ReadInt32(5304) <> 0
                Me.PeriodFromDateEdit.Focus()

        End Select

        ' ApplyFilter runs for every case, Period included.
        Me.ApplyFilter()

    End Sub
    Private Sub FilterTextEdit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        ' DoEvents lets pending UI messages be processed before the filter is applied again on
        ' each text change.
        Application.DoEvents()

        Me.ApplyFilter()

    End Sub

    Private Sub OnClearSearchText(ByVal sender As Object, ByVal e As System.EventArgs)

        Me.FilterTextEdit.Text = String.Empty
        Me.FilterTextEdit.Focus()

    End Sub
    Private Sub ScanButton_Click(ByVal sender As Object, ByVal e As EventArgs)
        Me.ScanFolders()
        Me.FilterTextEdit.Focus()
    End Sub

    Private Sub OnInitializeLayout(ByVal sender As Object, ByVal e As EventArgs)

        Me.PerformLayout()

    End Sub
    Private Sub MinimizeButton_Click(ByVal sender As Object, ByVal e As EventArgs)

        ' The target window state is an embedded integer cast to FormWindowState.
        Me.WindowState = CType(EmbeddedData.ReadInt32(5308), FormWindowState)

    End Sub

    Private Sub OpenFileMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)

        Me.OpenSelectedFiles()

        Me.FilterTextEdit.Focus()

    End Sub
    Private Sub OpenFolderMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs)

        Me.OpenFirstFile()

        Me.FilterTextEdit.Focus()

    End Sub
    Private Sub PeriodDateEdit_EditValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        Me.ApplyFilter()
    End Sub
    Private Sub CategoryGroup_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)

        Me.ApplyFilter()

        Me.FilterTextEdit.Focus()

    End Sub
    Private Sub OnSearchRefresh(ByVal sender As Object, ByVal e As EventArgs)

        Me.ApplyFilter()
        Me.FilterTextEdit.Focus()

    End Sub

    Private Sub FoundFilesGridControl_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Double-clicks that land outside a data row are ignored; the mouse position is converted
        ' to the sender's client coordinates for the hit test.
        If Not Me.FileGridView.CalcHitInfo(TryCast(sender, Control).PointToClient(Control.MousePosition)).InRow Then Exit Sub
        Me.OpenSelectedFiles()
    End Sub

    Private Sub FileGridView_FocusedRowChanged(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.FocusedRowChangedEventArgs)
        ' The preview refreshes only for row handles at or above an embedded threshold, and only
        ' while the scan toggle is checked.
        If e.FocusedRowHandle >= EmbeddedData.ReadInt32(5312) Then
            If Me.ScanCheckButton.Checked Then
                Me.RefreshPreview()
            End If
        End If
    End Sub

    Private Sub OnCustomColumnData(ByVal sender As Object, ByVal e As DevExpress.XtraGrid.Views.Base.CustomColumnDataEventArgs)

        ' Every row's icon cell gets the same resource icon; Exit Sub skips the path check, since
        ' a column cannot be both.
        If e.Column Is Me.IconColumn Then

            If e.IsGetData Then
                e.Value = My.Resources.FileIcon
                Exit Sub
            End If

        End If

        If e.Column Is Me.PathColumn Then

            If e.IsGetData Then
                ' The MIME type comes from the row's extension cell, looked up by list-source
                ' index, so sorting or filtering does not shift which row is read.
                e.Value = MimeTypeResolver.GetMimeType(CStr(Me.FileGridView.GetListSourceRowCellValue(e.ListSourceRowIndex, Me.ExtensionColumn)))
            End If

        End If
    End Sub

    Private Sub ShowPathNameCheckEdit_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' The setting is saved at once, then the full-path column's visibility follows the
        ' checkbox.
        My.Settings.ShowPathName = Me.ShowPathNameCheckEdit.Checked
        My.Settings.Save()
        Me.FullPathColumn.Visible = Me.ShowPathNameCheckEdit.Checked
        Me.FilterTextEdit.Focus()

    End Sub
    Private Sub ScanCheckButton_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)

        ' Same save-then-apply order; the preview refreshes whether the toggle was checked or
        ' unchecked.
        My.Settings.AutoPreview = Me.ScanCheckButton.Checked
        My.Settings.Save()
        Me.RefreshPreview()

    End Sub

End Class
End Namespace
