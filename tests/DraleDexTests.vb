''' <summary>
''' Tests of the DraleDex controls, each shown on a form (run under Xvfb).
''' </summary>
Public Class DraleDexTests

    ''' <summary>
    ''' Shows the control docked on a form, so that its Load event runs and child visibility is real.
    ''' </summary>
    Private Shared Function ShowOnForm(ByVal control As Control) As Form
        Dim host As New Form()
        ' 800 by 600 leaves room for the splitter positions of 150 and 300 used below.
        host.Size = New System.Drawing.Size(800, 600)
        control.Dock = DockStyle.Fill
        host.Controls.Add(control)
        host.Show()
        ' Pending messages are processed here so that Load and layout have run before the caller
        ' asserts; the caller's Using disposes the form together with the docked control.
        Application.DoEvents()
        Return host
    End Function

    <Fact>
    Public Sub HideOptionsAndHideInfoFieldHelpHideAndShowTheirPanels()
        Dim gridFilter As New DraleDex.GridFilterControl()
        Using host As Form = ShowOnForm(gridFilter)
            ' Hiding the options leaves the main split container showing only Panel1, and the
            ' options button is hidden with it.
            gridFilter.HideOptions = True
            gridFilter.HideInfoFieldHelp = True
            Assert.Equal(DevExpress.XtraEditors.SplitPanelVisibility.Panel1, gridFilter.MainSplitContainerControl.PanelVisibility)
            Assert.False(gridFilter.MainSplitContainerControl.Panel2.Visible)
            Assert.False(gridFilter.ShowHideOptionsButton.Visible)
            Assert.False(gridFilter.InfoFieldHelp.Visible)

            gridFilter.HideOptions = False
            gridFilter.HideInfoFieldHelp = False
            ' Showing the options again is checked on the grid filter split container (both
            ' panels) and through the visibility of Panel2, the button and the help field.
            Assert.Equal(DevExpress.XtraEditors.SplitPanelVisibility.Both, gridFilter.GridFilterSplitContainerControl.PanelVisibility)
            Assert.True(gridFilter.MainSplitContainerControl.Panel2.Visible)
            Assert.True(gridFilter.ShowHideOptionsButton.Visible)
            Assert.True(gridFilter.InfoFieldHelp.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SplitterPositionsSizeTheFixedPanelsAndRaiseTheirEvents()
        Dim gridFilter As New DraleDex.GridFilterControl()
        Using host As Form = ShowOnForm(gridFilter)
            Dim senders As New List(Of Object)
            ' Both handlers add to one list, so the test checks the order of the events as well as
            ' their senders.
            AddHandler gridFilter.HorizontalSplitterMoved, Sub(sender, e) senders.Add(sender)
            AddHandler gridFilter.VerticalSplitterMoved, Sub(sender, e) senders.Add(sender)

            ' Each position is the size of the fixed Panel2: its height for the horizontal
            ' splitter and its width for the vertical one.
            gridFilter.HorizontalSplitterPosition = 150
            gridFilter.VerticalSplitterPosition = 300
            Assert.Equal(150, gridFilter.HorizontalSplitterPosition)
            Assert.Equal(150, gridFilter.GridFilterSplitContainerControl.Panel2.Height)
            Assert.Equal(300, gridFilter.VerticalSplitterPosition)
            Assert.Equal(300, gridFilter.MainSplitContainerControl.Panel2.Width)
            ' One event per assignment, in the order the positions were set, with the split
            ' container itself as sender.
            Assert.Equal(New Object() {gridFilter.GridFilterSplitContainerControl, gridFilter.MainSplitContainerControl}, senders)
        End Using
    End Sub

    <Fact>
    Public Sub OptionsButtonCollapsesAndRestoresTheOptionsPanel()
        Dim gridFilter As New DraleDex.GridFilterControl()
        Using host As Form = ShowOnForm(gridFilter)
            Dim button As Button = gridFilter.ShowHideOptionsButton
            ' The button toggles: the first click collapses the main split container and changes
            ' the text to "Show options", and the second click restores it.
            button.PerformClick()
            Assert.True(gridFilter.MainSplitContainerControl.Collapsed)
            Assert.False(gridFilter.MainSplitContainerControl.Panel2.Visible)
            Assert.Equal("Show options", button.Text)

            button.PerformClick()
            Assert.False(gridFilter.MainSplitContainerControl.Collapsed)
            Assert.True(gridFilter.MainSplitContainerControl.Panel2.Visible)
            Assert.Equal("Hide options", button.Text)
            ' After the second click the button still has an image.
            Assert.NotNull(button.Image)
        End Using
    End Sub

    ''' <summary>A row of the grid, as in the DraleDex example.</summary>
    Public Class FileRow
        ''' <summary>
        ''' Public properties, so the grid builds Name, Extension and Size columns from them.
        ''' </summary>
        Public Property Name As String
        Public Property Extension As String
        Public Property Size As Integer
    End Class

    ''' <summary>The Name of each row the grid shows, in order.</summary>
    Private Shared Function ShownNames(ByVal gridFilter As DraleDex.GridFilterControl) As String()
        ' Reads the Name cell of rows 0 through RowCount-1 of the view, so only rows that pass the
        ' filter are returned, in view order.
        Return Enumerable.Range(0, gridFilter.GridViewControl.RowCount).Select(Function(row) CStr(gridFilter.GridViewControl.GetRowCellValue(row, "Name"))).ToArray()
    End Function

    <Fact>
    Public Sub FilterBoxNarrowsTheRowsAndClearFilterBringsThemBack()
        Dim gridFilter As New DraleDex.GridFilterControl()
        ' The data source is set before the control is shown, so the rows are bound when Load
        ' runs.
        gridFilter.GridControl.DataSource = New List(Of FileRow) From {
            New FileRow With {.Name = "report", .Extension = ".docx", .Size = 48213},
            New FileRow With {.Name = "budget", .Extension = ".xlsx", .Size = 20377},
            New FileRow With {.Name = "holiday", .Extension = ".JPG", .Size = 1583020},
            New FileRow With {.Name = "notes", .Extension = ".txt", .Size = 912}}
        Using host As Form = ShowOnForm(gridFilter)
            ' "jpG" matches only ".JPG", so the filter ignores case.
            gridFilter.FilterTextbox.Text = "jpG"
            Assert.Equal({"holiday"}, ShownNames(gridFilter))
            ' "O" matches report, holiday and notes but not budget, which has no o in any column.
            gridFilter.FilterTextbox.Text = "O"
            Assert.Equal({"report", "holiday", "notes"}, ShownNames(gridFilter))
            ' "037" occurs only in budget's Size of 20377, so the filter also matches numeric
            ' columns as text.
            gridFilter.FilterTextbox.Text = "037"
            Assert.Equal({"budget"}, ShownNames(gridFilter))

            ' Clearing empties the box, brings back all four rows in their original order and puts
            ' focus back in the box.
            gridFilter.ClearFilterButton.PerformClick()
            Assert.Equal(String.Empty, gridFilter.FilterTextbox.Text)
            Assert.Equal({"report", "budget", "holiday", "notes"}, ShownNames(gridFilter))
            Assert.True(gridFilter.FilterTextbox.Focused)
        End Using
    End Sub

    <Fact>
    Public Sub HelpDocReaderEnablesPrintingOnlyWhenGivenADocument()
        Dim page As String = Path.Combine(Path.GetTempPath(), "DraleDexTests.html")
        File.WriteAllText(page, "<html><body><p>Help</p></body></html>")
        Dim docReader As New DraleDex.HelpDocReader()
        Using host As Form = ShowOnForm(docReader)
            ' An empty path means no document is loaded, so both printing buttons stay disabled.
            docReader.LoadHelpDocument(String.Empty)
            ' UpdateToolBar is called after each load so that the button state reflects the
            ' document just loaded.
            docReader.UpdateToolBar()
            Assert.False(docReader.BarButtonItem1.Enabled)
            Assert.False(docReader.PrintPreviewBarButton.Enabled)

            docReader.LoadHelpDocument(page)
            docReader.UpdateToolBar()
            Assert.True(docReader.BarButtonItem1.Enabled)
            Assert.True(docReader.PrintPreviewBarButton.Enabled)
        End Using
    End Sub

End Class
