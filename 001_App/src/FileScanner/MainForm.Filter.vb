' Turns the window's date range choice, file category and search box into one filter expression
' for the file grid, then refreshes the status texts. ApplyFilter builds a date part, an extension
' part and a text part separately and joins the non-empty ones. It sets the expression on
' FileGridView before calling UpdateStatusLabel, so the count that method reads is the filtered
' count. SetStatusText writes a message to the status bar caption.
Imports DevExpress.XtraEditors
Imports App

Namespace FileScanner
Partial Friend NotInheritable Class MainForm
    Inherits BaseForm

    ''' <summary>
    ''' Builds the grid's filter from the selected date range, the selected file category
    ''' and the search terms, and applies it to the GridView.
    ''' </summary>
    Public Sub ApplyFilter()
        ' Processes queued window messages before any editor value is read below.
        Application.DoEvents()
        Dim extensionFilter As String
        Dim filterString As String
        Dim dateFilter As String
        ' The column's visibility is read once here and later decides which field format each
        ' search term uses.
        Dim fullPathVisible As Boolean = FullPathColumn.Visible
        dateFilter = String.Empty
        extensionFilter = String.Empty
        Dim textFilter As String = String.Empty

        ' The radio value, less a stored offset, selects one of five cases; any other result
        ' leaves dateFilter empty and adds no date condition.
        Select Case CInt(DateRangeRadio.EditValue) - EmbeddedData.ReadInt32(5552)
            Case 0
                ' The first four cases each fill one shared range format with a start and an end
                ' date, both taken relative to today and written with the same date format.
                dateFilter = String.Format(StringTable.ReadString(19525), Date.Today.ToString(StringTable.ReadString(19630)), Date.Today.AddDays(EmbeddedData.ReadDouble(5556)).ToString(StringTable.ReadString(19630)))
            Case 1
                dateFilter = String.Format(StringTable.ReadString(19525), Date.Today.AddDays(EmbeddedData.ReadDouble(5564)).ToString(StringTable.ReadString(19630)), Date.Today.AddDays(EmbeddedData.ReadDouble(5572)).ToString(StringTable.ReadString(19630)))
            Case 2
                dateFilter = String.Format(StringTable.ReadString(19525), Date.Today.AddMonths(EmbeddedData.ReadInt32(5580)).ToString(StringTable.ReadString(19630)), Date.Today.AddDays(EmbeddedData.ReadDouble(5584)).ToString(StringTable.ReadString(19630)))
            Case 3
                dateFilter = String.Format(StringTable.ReadString(19525), Date.Today.AddMonths(EmbeddedData.ReadInt32(5592)).ToString(StringTable.ReadString(19630)), Date.Today.AddDays(EmbeddedData.ReadDouble(5596)).ToString(StringTable.ReadString(19630)))
            Case 4
                ' The custom case takes its start and end from the two date editors, and either
                ' editor may be empty.
                If PeriodFromDateEdit.EditValue IsNot Nothing Then
                    dateFilter = String.Format(StringTable.ReadString(19651), CDate(PeriodFromDateEdit.EditValue).ToString(StringTable.ReadString(19630)))
                End If
                If EndDate.EditValue IsNot Nothing Then
                    ' The length test picks between the end-only format and the format that wraps
                    ' the from-condition already built together with the shifted end date.
                    If dateFilter.Length = EmbeddedData.ReadInt32(5604) Then
                        dateFilter = String.Format(StringTable.ReadString(19700), CDate(EndDate.EditValue).AddDays(EmbeddedData.ReadDouble(5608)).ToString(StringTable.ReadString(19630)))
                    Else
                        dateFilter = String.Format(StringTable.ReadString(19747), dateFilter, CDate(EndDate.EditValue).AddDays(EmbeddedData.ReadDouble(5616)).ToString(StringTable.ReadString(19630)))
                    End If
                End If
        End Select

        'The selected file category limits the grid to that category's extensions.
        Dim selectedCategoryId As Integer = CInt(CategoryGroup.EditValue)
        ' Only category ids above a stored bound add an extension condition.
        If selectedCategoryId > EmbeddedData.ReadInt32(5624) Then
            ' The categories are loaded again before each lookup, so edits to them are used on the
            ' next filter pass.
            AppState.FileCategories.Load(EmbeddedData.ReadInt32(5628) <> 0)
            ' An id with no matching category gives Nothing, and the extension part then stays
            ' empty.
            Dim fileCategory As FileCategory = AppState.FileCategories.Items.Find(Function(category As FileCategory) category.Id = selectedCategoryId)
            If fileCategory IsNot Nothing Then
                Dim extensions As New System.Text.StringBuilder("")
                Dim foundExtension As Boolean = EmbeddedData.ReadInt32(5632) <> 0
                For Each extension As FileExtension In fileCategory.FileExtensions
                    ' A category holding the stored extension text ends the loop early, and the
                    ' flag set here decides whether any extension filter is built for it.
                    If String.Compare(extension.Extension, StringTable.ReadString(19492), EmbeddedData.ReadInt32(5636) <> 0) = EmbeddedData.ReadInt32(5640) Then
                        foundExtension = EmbeddedData.ReadInt32(5644) <> 0
                        Exit For
                    End If
                    ' A separator goes in only after the first entry, so each later extension is
                    ' set apart from the one before it.
                    If extensions.Length > EmbeddedData.ReadInt32(5648) Then extensions.Append(StringTable.ReadString(4056))
                    extensions.Append(StringTable.ReadString(19810))
                    extensions.Append(extension.Extension)
                    extensions.Append(StringTable.ReadString(19810))
                Next
                If Not foundExtension Then
                    ' The extension list gathered so far is placed into a single condition format.
                    extensionFilter = String.Format(StringTable.ReadString(19813), extensions.ToString())
                End If
            End If
        End If

        'The search terms are matched against the full path or the file name.
        If FilterTextEdit.Text.Length > EmbeddedData.ReadInt32(5652) Then
            ' The search text is split with a stored separator, count limit and compare method,
            ' and each piece becomes one term.
            Dim searchTerms As Array = Split(FilterTextEdit.Text, StringTable.ReadString(19854), EmbeddedData.ReadInt32(5656), CType(EmbeddedData.ReadInt32(5660), CompareMethod))
            Dim textFilterBuilder As New System.Text.StringBuilder("")
            For Each searchTerm As Object In searchTerms
                If textFilterBuilder.Length > EmbeddedData.ReadInt32(5664) Then textFilterBuilder.Append(StringTable.ReadString(19857))
                ' Terms are matched against the full path when that column is visible, and against
                ' the other field format when it is not.
                If fullPathVisible Then
                    textFilterBuilder.Append(String.Format(StringTable.ReadString(19868), searchTerm))
                Else
                    textFilterBuilder.Append(String.Format(StringTable.ReadString(20056), searchTerm))
                End If
            Next
            textFilter = textFilterBuilder.ToString()
        End If

        filterString = String.Empty
        If dateFilter.Length > EmbeddedData.ReadInt32(5668) Then
            ' The parts are joined in a fixed order: date, then extension, then text. The first
            ' non-empty part uses the single format, and each later part is combined with
            ' everything built so far.
            filterString = String.Format(StringTable.ReadString(20181), dateFilter)
        End If
        If extensionFilter.Length > EmbeddedData.ReadInt32(5672) Then
            If filterString.Length > EmbeddedData.ReadInt32(5676) Then
                filterString = String.Format(StringTable.ReadString(20192), filterString, extensionFilter)
            Else
                filterString = String.Format(StringTable.ReadString(20181), extensionFilter)
            End If
        End If
        If textFilter.Length > EmbeddedData.ReadInt32(5680) Then
            If filterString.Length > EmbeddedData.ReadInt32(5684) Then
                filterString = String.Format(StringTable.ReadString(20192), filterString, textFilter)
            Else
                filterString = String.Format(StringTable.ReadString(20181), textFilter)
            End If
        End If

        ' Setting this expression makes the grid filter its rows again, and an empty string drops
        ' every condition.
        FileGridView.ActiveFilterString = filterString
        UpdateStatusLabel()
        ' Focus moves to a set row handle only when the filtered grid still has rows.
        If FileGridView.RowCount > EmbeddedData.ReadInt32(5688) Then
            FileGridView.FocusedRowHandle = EmbeddedData.ReadInt32(5692)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the status bar caption with the given message.
    ''' </summary>
    Public Sub SetStatusText(ByVal aMsg As String)
        Me.StatusBarInfoText.Caption = aMsg
    End Sub

    ''' <summary>
    ''' Shows how many of the found files the GridView displays.
    ''' If no files were found, the empty text is shown instead.
    ''' </summary>
    Public Sub UpdateStatusLabel()
        ' The empty text depends on the number of found files, not on how many rows the filter
        ' leaves in view.
        If AppState.FoundFiles.Items.Count = EmbeddedData.ReadInt32(5696) Then
            StatusLabel.Text = StringResources.NoFilesLoadedPressScanFilesToScanYourDrive
        Else
            Dim countFormat As String = StringResources.FilteredX0FileSOfX1Files
            Dim rowCount As Integer = FileGridView.RowCount
            ' Both counts use the same stored number format, which is applied to the visible row
            ' count and to the total.
            Dim rowCountText As String = rowCount.ToString(StringTable.ReadString(19505))
            Dim totalCount As Integer = AppState.FoundFiles.Items.Count
            StatusLabel.Text = String.Format(countFormat, rowCountText, totalCount.ToString(StringTable.ReadString(19505)))
        End If
    End Sub
End Class
End Namespace
