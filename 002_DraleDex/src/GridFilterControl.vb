' Pairs a read-only DevExpress grid with a text box that filters its rows and an options panel the
' user can collapse. Typing in the box applies the filter, and the clear button empties it. On
' load, the grid's own filter panel and column filter menus are turned off, so the box is the only
' way to filter. Two split containers set the layout. Their splitter positions are exposed as
' properties, and their moves are passed on as this control's own events, so a host can save and
' restore the layout.
Imports DevExpress.XtraGrid.Views.Grid

Public Class GridFilterControl


#Region " Public properties "

    Private _HideOptions As Boolean
    Private _HideInfoFieldHelp As Boolean

    ''' <summary>
    ''' Setting this to true removes the main split's second panel entirely, whereas the button
    ''' below only collapses it. The button is hidden too, so the user cannot bring the panel back.
    ''' </summary>
    Public Property HideOptions() As Boolean
        Get
            Return _HideOptions
        End Get
        Set(ByVal value As Boolean)
            _HideOptions = value
            If _HideOptions Then
                Me.MainSplitContainerControl.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
            Else
                Me.MainSplitContainerControl.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Both
            End If
            Me.ShowHideOptionsButton.Visible = Not _HideOptions
        End Set
    End Property

    ''' <summary>
    ''' Works like HideOptions, but on the inner split: when true only its first panel shows, and
    ''' when false both panels show.
    ''' </summary>
    Public Property HideInfoFieldHelp() As Boolean
        Get
            Return _HideInfoFieldHelp
        End Get
        Set(ByVal value As Boolean)
            _HideInfoFieldHelp = value
            If _HideInfoFieldHelp Then
                Me.GridFilterSplitContainerControl.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Panel1
            Else
                Me.GridFilterSplitContainerControl.PanelVisibility = DevExpress.XtraEditors.SplitPanelVisibility.Both
            End If
        End Set
    End Property

    Public ReadOnly Property GridViewControl() As DevExpress.XtraGrid.Views.Grid.GridView
        Get
            Return Me.GridViewMain
        End Get
    End Property

    Public ReadOnly Property GridControl() As DevExpress.XtraGrid.GridControl
        Get
            Return Me.GridControlMain
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes the inner split's splitter position directly, so a host can restore a
    ''' stored value. HorizontalSplitterMoved reports later changes.
    ''' </summary>
    Public Property HorizontalSplitterPosition() As Integer
        Get
            Return Me.GridFilterSplitContainerControl.SplitterPosition
        End Get
        Set(ByVal value As Integer)
            Me.GridFilterSplitContainerControl.SplitterPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Does the same for the main split, whose changes VerticalSplitterMoved reports.
    ''' </summary>
    Public Property VerticalSplitterPosition() As Integer
        Get
            Return Me.MainSplitContainerControl.SplitterPosition
        End Get
        Set(ByVal value As Integer)
            Me.MainSplitContainerControl.SplitterPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Both events are raised with the split container's own sender and arguments, so sender is the
    ''' split container, not this control.
    ''' </summary>
    Public Event HorizontalSplitterMoved As EventHandler
    Public Event VerticalSplitterMoved As EventHandler

#End Region

#Region " Event when user presses on show/hide options buttons  "

    Private Sub ShowHideOptionsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowHideOptionsButton.Click
        ' The collapse target is set on every click, so the toggle always collapses the second
        ' (options) panel and leaves the grid visible.
        Me.MainSplitContainerControl.CollapsePanel = DevExpress.XtraEditors.SplitCollapsePanel.Panel2
        Me.MainSplitContainerControl.Collapsed = Not Me.MainSplitContainerControl.Collapsed
        ' The text and chevron show the next action: when the panel is collapsed, the button
        ' offers to show the options.
        If Me.MainSplitContainerControl.Collapsed Then
            Me.ShowHideOptionsButton.Image = My.Resources.cheveron_left_blue_16
            Me.ShowHideOptionsButton.Text = "Show options"
        Else
            Me.ShowHideOptionsButton.Image = My.Resources.cheveron_right_blue_16
            Me.ShowHideOptionsButton.Text = "Hide options"
        End If
        ' Focus goes back to the filter box so the user can keep typing after toggling.
        Me.FilterTextbox.Focus()
    End Sub

#End Region

#Region " Filter box events "

    ''' <summary>
    ''' Keeps the rows where one of the shown columns contains the typed text; an empty box shows all.
    ''' </summary>
    Private Sub FilterTextbox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FilterTextbox.TextChanged
        Me.GridViewMain.ApplyFindFilter(Me.FilterTextbox.Text)
    End Sub

    ''' <summary>
    ''' Empties the filter box, which shows all rows again, and gives it the focus back.
    ''' </summary>
    Private Sub ClearFilterButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearFilterButton.Click
        ' Setting the text raises TextChanged, which applies an empty find filter, so no separate
        ' reset call is needed.
        Me.FilterTextbox.Text = String.Empty
        Me.FilterTextbox.Focus()
    End Sub

#End Region

#Region " Initialisation "

    ''' <summary>
    ''' Initialisation method
    ''' </summary>
    Private Sub GridFilterControl_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'set the style 
        With Me.GridViewMain
            ' The grid is only for browsing: no editing, one row selected at a time, and the focus
            ' highlight covers the whole row.
            .FocusRectStyle = DrawFocusRectStyle.RowFocus
            .OptionsBehavior.Editable = False
            .OptionsBehavior.ReadOnly = True
            .OptionsSelection.EnableAppearanceFocusedCell = False
            .OptionsSelection.MultiSelect = False
            .OptionsView.ShowGroupPanel = False
            .OptionsView.ColumnAutoWidth = False
            ' Best-fit sizes columns from at most 30 rows. With ColumnAutoWidth off, columns keep
            ' their own widths and the grid can scroll sideways.
            .BestFitMaxRowCount = 30
            ' These two settings disable the built-in filter panel and column filtering.
            .OptionsView.ShowFilterPanelMode = DevExpress.XtraGrid.Views.Base.ShowFilterPanelMode.Never
            .OptionsCustomization.AllowFilter = False
        End With
    End Sub


#End Region

#Region " Splitter events "

    ''' <summary>
    ''' Event when the horizontal splitter is moved
    ''' </summary>
    Private Sub GridFilterSplitContainerControl_SplitterMoved(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridFilterSplitContainerControl.SplitterMoved
        ' The sender passed on here is GridFilterSplitContainerControl.
        RaiseEvent HorizontalSplitterMoved(sender, e)
    End Sub

    ''' <summary>
    ''' Event when the vertical splitter is moved
    ''' </summary>
    Private Sub MainSplitContainerControl_SplitterMoved(ByVal sender As Object, ByVal e As System.EventArgs) Handles MainSplitContainerControl.SplitterMoved
        ' The sender passed on here is MainSplitContainerControl.
        RaiseEvent VerticalSplitterMoved(sender, e)
    End Sub

#End Region

End Class
