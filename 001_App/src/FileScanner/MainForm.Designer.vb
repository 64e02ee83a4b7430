Namespace FileScanner
Partial Friend NotInheritable Class MainForm
    Inherits BaseForm

    Friend WithEvents MainBarManager As DevExpress.XtraBars.BarManager
    Friend WithEvents StatusBar As DevExpress.XtraBars.Bar
    Friend WithEvents TopDockControl As DevExpress.XtraBars.BarDockControl
    Friend WithEvents BottomDockControl As DevExpress.XtraBars.BarDockControl
    Friend WithEvents LeftDockControl As DevExpress.XtraBars.BarDockControl
    Friend WithEvents RightDockControl As DevExpress.XtraBars.BarDockControl
    Friend WithEvents MainPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BottomPanel As DevExpress.XtraEditors.PanelControl
    Friend WithEvents BrowseButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ScanButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents OpenFileButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents MinimizeButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents MainTabControl As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents FileScannerTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents HelpTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents MainLayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents FoundFilesGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents FileGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents CategoryGroup As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents DateRangeRadio As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents MainLayoutGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents MainLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ExtensionsRadioGroupItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ThirdLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EndDate As DevExpress.XtraEditors.DateEdit
    Friend WithEvents PeriodFromDateEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents PeriodFromItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PeriodToItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SecondLayoutGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FileCategoriesLayoutGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FoundFilesClearFilterButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FilterTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents FoundFilesFilterItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents FoundFilesLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents StatusLabel As DevExpress.XtraEditors.LabelControl
    Friend WithEvents FoundFilesBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents FullPathColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FileNameColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ExtensionColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LastWriteTimeColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents StatusBarInfoText As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents PictureRepositoryItem As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents OpenFolderButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents TextRepositoryItem As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents FoundFilesContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenFileMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFolderMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowPathNameCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents ShowPathNameItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents HiddenColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents SystemColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IconColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IconRepositoryItem As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents PathColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ScanCheckButton As DevExpress.XtraEditors.CheckButton
    Friend WithEvents FileSizeColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents PreviewControl As App.PreviewUserControl

    ''' <summary>
    ''' Creates the controls that the form's code uses, lays them out with docking and wires the
    ''' event handlers. Declared controls that no code uses are left Nothing.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MainBarManager = New DevExpress.XtraBars.BarManager()
        Me.StatusBar = New DevExpress.XtraBars.Bar()
        Me.StatusBarInfoText = New DevExpress.XtraBars.BarStaticItem()
        Me.StatusBarItemVersion = New DevExpress.XtraBars.BarStaticItem()
        Me.BottomDockControl = New DevExpress.XtraBars.BarDockControl()
        Me.BottomPanel = New DevExpress.XtraEditors.PanelControl()
        Me.ScanButton = New DevExpress.XtraEditors.SimpleButton()
        Me.OpenFileButton = New DevExpress.XtraEditors.SimpleButton()
        Me.OpenFolderButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ScanCheckButton = New DevExpress.XtraEditors.CheckButton()
        Me.ShowPathNameCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.MinimizeButton = New DevExpress.XtraEditors.SimpleButton()
        Me.BrowseButton = New DevExpress.XtraEditors.SimpleButton()
        Me.AboutButton = New DevExpress.XtraEditors.SimpleButton()
        Me.MainTabControl = New DevExpress.XtraTab.XtraTabControl()
        Me.FileScannerTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.OptionsTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.HelpTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.InfoTabPage = New DevExpress.XtraTab.XtraTabPage()
        Me.BannerPicture = New DevExpress.XtraEditors.PictureEdit()
        Me.BannerLayoutItem = New DevExpress.XtraLayout.LayoutControlItem()
        Me.MainPanel = New DevExpress.XtraEditors.PanelControl()
        Me.FilterTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.FoundFilesClearFilterButton = New DevExpress.XtraEditors.SimpleButton()
        Me.DateRangeRadio = New DevExpress.XtraEditors.RadioGroup()
        Me.PeriodFromDateEdit = New DevExpress.XtraEditors.DateEdit()
        Me.EndDate = New DevExpress.XtraEditors.DateEdit()
        Me.CategoryGroup = New DevExpress.XtraEditors.RadioGroup()
        Me.StatusLabel = New DevExpress.XtraEditors.LabelControl()
        Me.LoadingPanel = New DevExpress.XtraWaitForm.ProgressPanel()
        Me.PreviewControl = New Global.App.PreviewUserControl()
        Me.ItemForPreview = New DevExpress.XtraLayout.LayoutControlItem()
        Me.FoundFilesBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.FoundFilesGridControl = New DevExpress.XtraGrid.GridControl()
        Me.FileGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.IconColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FileNameColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.ExtensionColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.PathColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FileSizeColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FullPathColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.FoundFilesContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenFileMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFolderMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LaunchOnWindowsStartupCheckEdit = New DevExpress.XtraEditors.CheckEdit()
        Me.IncludeSubfoldersCheck = New DevExpress.XtraEditors.CheckEdit()
        Me.AppearanceComboBoxEdit = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LanguageLookUp = New DevExpress.XtraEditors.GridLookUpEdit()
        Me.GlobalHotKeyTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.CustomizeGlobalHotkeyButton = New DevExpress.XtraEditors.SimpleButton()
        Me.FoldersGrid = New DevExpress.XtraGrid.GridControl()
        Me.FoldersToScanGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.FolderPathColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.AddFolderButton = New DevExpress.XtraEditors.SimpleButton()
        Me.DeleteFolderButton = New DevExpress.XtraEditors.SimpleButton()
        Me.FilesGrid = New DevExpress.XtraGrid.GridControl()
        Me.FilesView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.FilePathColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.AddFolderToExcludeButton = New DevExpress.XtraEditors.SimpleButton()
        Me.DeleteFolderToExcludeButton = New DevExpress.XtraEditors.SimpleButton()
        Me.CategoriesGrid = New DevExpress.XtraGrid.GridControl()
        Me.FileCategoriesGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.IdColumn = New DevExpress.XtraGrid.Columns.GridColumn()
        Me.AddFileCategoryButton = New DevExpress.XtraEditors.SimpleButton()
        Me.DeleteFileCategoryButton = New DevExpress.XtraEditors.SimpleButton()
        Me.ResetFileCategoriesToDefaultButton = New DevExpress.XtraEditors.SimpleButton()
        Me.FileCategoryExtensionsGridControl = New DevExpress.XtraGrid.GridControl()
        Me.FileCategoryExtensionsGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.RemoveExtensionButton = New DevExpress.XtraEditors.SimpleButton()
        Me.CustomExtensionTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AddExtensionButton = New DevExpress.XtraEditors.SimpleButton()
        Me.AvailableExtensionsFilterTextEdit = New DevExpress.XtraEditors.TextEdit()
        Me.AvailableExtensionsClearFilterButton = New DevExpress.XtraEditors.SimpleButton()
        Me.AvailableExtensionsGridControl = New DevExpress.XtraGrid.GridControl()
        Me.AvailableExtensionsGridView = New DevExpress.XtraGrid.Views.Grid.GridView()
        Me.IntervalTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.MainBarManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainBarManager: a status bar at the bottom with the scan status and the version.
        '
        Me.MainBarManager.Bars.AddRange(New DevExpress.XtraBars.Bar() {Me.StatusBar})
        Me.MainBarManager.DockControls.Add(Me.BottomDockControl)
        Me.MainBarManager.Form = Me
        Me.MainBarManager.Items.AddRange(New DevExpress.XtraBars.BarItem() {Me.StatusBarInfoText, Me.StatusBarItemVersion})
        Me.MainBarManager.StatusBar = Me.StatusBar
        Me.StatusBar.BarName = "Status bar"
        Me.StatusBar.CanDockStyle = DevExpress.XtraBars.BarCanDockStyle.Bottom
        Me.StatusBar.DockStyle = DevExpress.XtraBars.BarDockStyle.Bottom
        Me.StatusBar.LinksPersistInfo.AddRange(New DevExpress.XtraBars.LinkPersistInfo() {New DevExpress.XtraBars.LinkPersistInfo(Me.StatusBarInfoText), New DevExpress.XtraBars.LinkPersistInfo(Me.StatusBarItemVersion)})
        Me.StatusBar.OptionsBar.UseWholeRow = True
        Me.BottomDockControl.Dock = System.Windows.Forms.DockStyle.Bottom
        '
        'BottomPanel: the buttons below the tabs. Docked controls are laid out from the last added
        'to the first, so ScanButton ends up leftmost and MinimizeButton rightmost. AboutButton is
        'not docked: BrowseButton_LocationChanged keeps it left of BrowseButton.
        '
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BottomPanel.Height = 32
        Me.BottomPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.AboutButton, Me.BrowseButton, Me.MinimizeButton, Me.ShowPathNameCheckEdit, Me.ScanCheckButton, Me.OpenFolderButton, Me.OpenFileButton, Me.ScanButton})
        Me.ScanButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.ScanButton.Text = "Scan"
        Me.OpenFileButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.OpenFileButton.Text = "Open"
        Me.OpenFolderButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.OpenFolderButton.Text = "Open folder"
        Me.ScanCheckButton.Dock = System.Windows.Forms.DockStyle.Left
        Me.ScanCheckButton.Text = "Preview"
        Me.ShowPathNameCheckEdit.Dock = System.Windows.Forms.DockStyle.Left
        Me.ShowPathNameCheckEdit.Properties.Caption = "Show path"
        Me.ShowPathNameCheckEdit.Checked = True
        Me.MinimizeButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.MinimizeButton.Text = "Minimize"
        Me.BrowseButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.BrowseButton.Text = "Browse"
        Me.AboutButton.Text = "About"
        '
        'MainTabControl: each page has its own Name, which OnTabPageChanged compares.
        '
        Me.MainTabControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.MainTabControl.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.FileScannerTabPage, Me.OptionsTabPage, Me.HelpTabPage, Me.InfoTabPage})
        Me.MainTabControl.SelectedTabPage = Me.FileScannerTabPage
        Me.FileScannerTabPage.Name = "FileScannerTabPage"
        Me.FileScannerTabPage.Text = "File scanner"
        Me.OptionsTabPage.Name = "OptionsTabPage"
        Me.OptionsTabPage.Text = "Options"
        Me.OptionsTabPage.AutoScroll = True
        Me.HelpTabPage.Name = "HelpTabPage"
        Me.HelpTabPage.Text = "Help"
        Me.InfoTabPage.Name = "InfoTabPage"
        Me.InfoTabPage.Text = "Info"
        '
        'FileScannerTabPage: the banner on top, the search pane on the left, the found files in
        'the middle, the preview on the right and the status line below.
        '
        Me.FileScannerTabPage.Controls.AddRange(New System.Windows.Forms.Control() {Me.FoundFilesGridControl, Me.PreviewControl, Me.LoadingPanel, Me.StatusLabel, Me.MainPanel, Me.BannerPicture})
        Me.BannerPicture.Dock = System.Windows.Forms.DockStyle.Top
        Me.BannerPicture.Height = 60
        Me.BannerLayoutItem.Control = Me.BannerPicture
        Me.MainPanel.Dock = System.Windows.Forms.DockStyle.Left
        Me.MainPanel.Width = 220
        Me.MainPanel.Controls.AddRange(New System.Windows.Forms.Control() {Me.CategoryGroup, Me.EndDate, Me.PeriodFromDateEdit, Me.DateRangeRadio, Me.FoundFilesClearFilterButton, Me.FilterTextEdit})
        Me.FilterTextEdit.Dock = System.Windows.Forms.DockStyle.Top
        Me.FoundFilesClearFilterButton.Dock = System.Windows.Forms.DockStyle.Top
        Me.FoundFilesClearFilterButton.Text = "Clear"
        Me.DateRangeRadio.Dock = System.Windows.Forms.DockStyle.Top
        Me.DateRangeRadio.Height = 140
        Me.DateRangeRadio.Properties.Columns = 1
        Me.DateRangeRadio.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(CInt(DateRange.All), "All"))
        Me.DateRangeRadio.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(CInt(DateRange.Today), "Today"))
        Me.DateRangeRadio.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(CInt(DateRange.Week), "Week"))
        Me.DateRangeRadio.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(CInt(DateRange.Month), "Month"))
        Me.DateRangeRadio.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(CInt(DateRange.ThreeMonth), "Three months"))
        Me.DateRangeRadio.Properties.Items.Add(New DevExpress.XtraEditors.Controls.RadioGroupItem(CInt(DateRange.Period), "Period"))
        Me.DateRangeRadio.EditValue = CInt(DateRange.All)
        Me.PeriodFromDateEdit.Dock = System.Windows.Forms.DockStyle.Top
        Me.EndDate.Dock = System.Windows.Forms.DockStyle.Top
        Me.CategoryGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.StatusLabel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LoadingPanel.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.LoadingPanel.Visible = False
        Me.PreviewControl.Dock = System.Windows.Forms.DockStyle.Right
        Me.PreviewControl.Width = 300
        Me.ItemForPreview.Control = Me.PreviewControl
        '
        'FoundFilesGridControl: RefreshResults binds AppState.FoundFiles to the binding source,
        'which hands on its Items list. IconColumn and PathColumn are unbound: OnCustomColumnData
        'fills them.
        '
        Me.FoundFilesBindingSource.DataMember = "Items"
        Me.FoundFilesGridControl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FoundFilesGridControl.ContextMenuStrip = Me.FoundFilesContextMenu
        Me.FoundFilesGridControl.DataSource = Me.FoundFilesBindingSource
        Me.FoundFilesGridControl.MainView = Me.FileGridView
        Me.FileGridView.GridControl = Me.FoundFilesGridControl
        Me.FileGridView.OptionsBehavior.Editable = False
        Me.FileGridView.OptionsSelection.MultiSelect = True
        Me.FileGridView.Columns.AddRange(New DevExpress.XtraGrid.Columns.GridColumn() {Me.IconColumn, Me.FileNameColumn, Me.ExtensionColumn, Me.PathColumn, Me.FileSizeColumn, Me.FullPathColumn})
        Me.IconColumn.FieldName = "Icon"
        Me.IconColumn.UnboundType = DevExpress.Data.UnboundColumnType.Object
        Me.IconColumn.Visible = True
        Me.IconColumn.VisibleIndex = 0
        Me.FileNameColumn.FieldName = "FileName"
        Me.FileNameColumn.Visible = True
        Me.FileNameColumn.VisibleIndex = 1
        Me.ExtensionColumn.FieldName = "Extension"
        Me.ExtensionColumn.Visible = True
        Me.ExtensionColumn.VisibleIndex = 2
        Me.PathColumn.FieldName = "Type"
        Me.PathColumn.UnboundType = DevExpress.Data.UnboundColumnType.String
        Me.PathColumn.Visible = True
        Me.PathColumn.VisibleIndex = 3
        Me.FileSizeColumn.FieldName = "FileSizeInBytes"
        Me.FileSizeColumn.Visible = True
        Me.FileSizeColumn.VisibleIndex = 4
        Me.FullPathColumn.FieldName = "PathName"
        Me.FullPathColumn.Visible = True
        Me.FullPathColumn.VisibleIndex = 5
        Me.FoundFilesContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OpenFileMenuItem, Me.OpenFolderMenuItem})
        Me.OpenFileMenuItem.Text = "Open"
        Me.OpenFolderMenuItem.Text = "Open folder"
        '
        'OptionsTabPage: one column of controls docked to the top, listed from the bottom up.
        '
        Me.OptionsTabPage.Controls.AddRange(New System.Windows.Forms.Control() {Me.AvailableExtensionsGridControl, Me.AvailableExtensionsClearFilterButton, Me.AvailableExtensionsFilterTextEdit, Me.AddExtensionButton, Me.CustomExtensionTextEdit, Me.RemoveExtensionButton, Me.FileCategoryExtensionsGridControl, Me.ResetFileCategoriesToDefaultButton, Me.DeleteFileCategoryButton, Me.AddFileCategoryButton, Me.CategoriesGrid, Me.DeleteFolderToExcludeButton, Me.AddFolderToExcludeButton, Me.FilesGrid, Me.DeleteFolderButton, Me.AddFolderButton, Me.FoldersGrid, Me.CustomizeGlobalHotkeyButton, Me.GlobalHotKeyTextEdit, Me.LanguageLookUp, Me.AppearanceComboBoxEdit, Me.IncludeSubfoldersCheck, Me.LaunchOnWindowsStartupCheckEdit})
        For Each optionControl As System.Windows.Forms.Control In Me.OptionsTabPage.Controls
            optionControl.Dock = System.Windows.Forms.DockStyle.Top
        Next
        Me.LaunchOnWindowsStartupCheckEdit.Properties.Caption = "Launch on Windows startup"
        Me.IncludeSubfoldersCheck.Properties.Caption = "Include subfolders"
        Me.LanguageLookUp.Properties.DataSource = New List(Of Language)()
        Me.LanguageLookUp.Properties.DisplayMember = "NativeName"
        Me.LanguageLookUp.Properties.ValueMember = "NameCulture"
        Me.CustomizeGlobalHotkeyButton.Text = "Global hotkey..."
        Me.FoldersGrid.Height = 100
        Me.FoldersGrid.MainView = Me.FoldersToScanGridView
        Me.FoldersToScanGridView.GridControl = Me.FoldersGrid
        Me.FoldersToScanGridView.Columns.Add(Me.FolderPathColumn)
        Me.FolderPathColumn.FieldName = "FolderName"
        Me.FolderPathColumn.Visible = True
        Me.FolderPathColumn.VisibleIndex = 0
        Me.AddFolderButton.Text = "Add folder to scan"
        Me.DeleteFolderButton.Text = "Remove folder to scan"
        Me.FilesGrid.Height = 100
        Me.FilesGrid.MainView = Me.FilesView
        Me.FilesView.GridControl = Me.FilesGrid
        Me.FilesView.Columns.Add(Me.FilePathColumn)
        Me.FilePathColumn.FieldName = "FolderName"
        Me.FilePathColumn.Visible = True
        Me.FilePathColumn.VisibleIndex = 0
        Me.AddFolderToExcludeButton.Text = "Add folder to exclude"
        Me.DeleteFolderToExcludeButton.Text = "Remove folder to exclude"
        Me.CategoriesGrid.Height = 120
        Me.CategoriesGrid.MainView = Me.FileCategoriesGridView
        Me.FileCategoriesGridView.GridControl = Me.CategoriesGrid
        Me.FileCategoriesGridView.Columns.Add(Me.IdColumn)
        Me.IdColumn.FieldName = "Id"
        Me.IdColumn.Visible = True
        Me.IdColumn.VisibleIndex = 0
        Me.AddFileCategoryButton.Text = "Add category"
        Me.DeleteFileCategoryButton.Text = "Delete category"
        Me.ResetFileCategoriesToDefaultButton.Text = "Reset categories to default"
        Me.FileCategoryExtensionsGridControl.Height = 120
        Me.FileCategoryExtensionsGridControl.MainView = Me.FileCategoryExtensionsGridView
        Me.FileCategoryExtensionsGridView.GridControl = Me.FileCategoryExtensionsGridControl
        Me.FileCategoryExtensionsGridView.OptionsBehavior.Editable = False
        Me.FileCategoryExtensionsGridView.OptionsSelection.MultiSelect = True
        Me.RemoveExtensionButton.Text = "Remove extension"
        Me.AddExtensionButton.Text = "Add extension"
        Me.AvailableExtensionsClearFilterButton.Text = "Clear"
        Me.AvailableExtensionsGridControl.Height = 160
        Me.AvailableExtensionsGridControl.MainView = Me.AvailableExtensionsGridView
        Me.AvailableExtensionsGridView.GridControl = Me.AvailableExtensionsGridControl
        Me.AvailableExtensionsGridView.OptionsBehavior.Editable = False
        Me.AvailableExtensionsGridView.OptionsSelection.MultiSelect = True
        '
        'MainForm
        '
        Me.AcceptButton = Me.OpenFileButton
        Me.ClientSize = New System.Drawing.Size(900, 600)
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me.BottomPanel)
        Me.Controls.Add(Me.BottomDockControl)
        Me.Name = "MainForm"
        CType(Me.MainBarManager, System.ComponentModel.ISupportInitialize).EndInit()
        '
        'Event wiring
        '
        AddHandler Me.LoadCompleted, AddressOf Me.MainForm_LoadCompleted
        AddHandler Me.FormClosing, AddressOf Me.MainForm_FormClosing
        AddHandler Me.IntervalTimer.Tick, AddressOf Me.IntervalTimer_Tick
        AddHandler Me.MainTabControl.SelectedPageChanged, AddressOf Me.OnTabPageChanged
        AddHandler Me.ScanButton.Click, AddressOf Me.ScanButton_Click
        AddHandler Me.OpenFileButton.Click, AddressOf Me.OpenFileButton_Click
        AddHandler Me.OpenFileMenuItem.Click, AddressOf Me.OpenFileMenuItem_Click
        AddHandler Me.OpenFolderButton.Click, AddressOf Me.OpenFolderButton_Click
        AddHandler Me.OpenFolderMenuItem.Click, AddressOf Me.OpenFolderMenuItem_Click
        AddHandler Me.MinimizeButton.Click, AddressOf Me.MinimizeButton_Click
        AddHandler Me.BrowseButton.LocationChanged, AddressOf Me.BrowseButton_LocationChanged
        AddHandler Me.AboutButton.Click, AddressOf Me.AboutButton_Click
        AddHandler Me.ScanCheckButton.CheckedChanged, AddressOf Me.ScanCheckButton_CheckedChanged
        AddHandler Me.ShowPathNameCheckEdit.CheckedChanged, AddressOf Me.ShowPathNameCheckEdit_CheckedChanged
        AddHandler Me.BannerPicture.Click, AddressOf Me.OnBannerClicked
        AddHandler Me.FilterTextEdit.TextChanged, AddressOf Me.FilterTextEdit_TextChanged
        AddHandler Me.FoundFilesClearFilterButton.Click, AddressOf Me.OnClearSearchText
        AddHandler Me.DateRangeRadio.SelectedIndexChanged, AddressOf Me.OnDateRangeChanged
        AddHandler Me.PeriodFromDateEdit.EditValueChanged, AddressOf Me.PeriodDateEdit_EditValueChanged
        AddHandler Me.EndDate.EditValueChanged, AddressOf Me.PeriodDateEdit_EditValueChanged
        AddHandler Me.CategoryGroup.SelectedIndexChanged, AddressOf Me.CategoryGroup_SelectedIndexChanged
        AddHandler Me.FoundFilesGridControl.DoubleClick, AddressOf Me.FoundFilesGridControl_DoubleClick
        AddHandler Me.FileGridView.FocusedRowChanged, AddressOf Me.FileGridView_FocusedRowChanged
        AddHandler Me.FileGridView.CustomUnboundColumnData, AddressOf Me.OnCustomColumnData
        AddHandler Me.LaunchOnWindowsStartupCheckEdit.CheckedChanged, AddressOf Me.LaunchOnWindowsStartupCheckEdit_CheckedChanged
        AddHandler Me.IncludeSubfoldersCheck.CheckedChanged, AddressOf Me.IncludeSubfolders_CheckedChanged
        AddHandler Me.AppearanceComboBoxEdit.SelectedIndexChanged, AddressOf Me.SkinComboBox_SelectedIndexChanged
        AddHandler Me.LanguageLookUp.EditValueChanged, AddressOf Me.LanguageLookUp_EditValueChanged
        AddHandler Me.CustomizeGlobalHotkeyButton.Click, AddressOf Me.OpenHotKeySettings
        AddHandler Me.AddFolderButton.Click, AddressOf Me.AddFolderButton_Click
        AddHandler Me.DeleteFolderButton.Click, AddressOf Me.DeleteFolderButton_Click
        AddHandler Me.AddFolderToExcludeButton.Click, AddressOf Me.AddFolderToExcludeButton_Click
        AddHandler Me.DeleteFolderToExcludeButton.Click, AddressOf Me.DeleteFolderToExcludeButton_Click
        AddHandler Me.FileCategoriesGridView.FocusedRowChanged, AddressOf Me.FileCategoriesGridView_FocusedRowChanged
        AddHandler Me.AddFileCategoryButton.Click, AddressOf Me.AddFileCategoryButton_Click
        AddHandler Me.DeleteFileCategoryButton.Click, AddressOf Me.DeleteFileCategoryButton_Click
        AddHandler Me.ResetFileCategoriesToDefaultButton.Click, AddressOf Me.ResetFileCategoriesToDefaultButton_Click
        AddHandler Me.FileCategoryExtensionsGridControl.DoubleClick, AddressOf Me.FileCategoryExtensionsGridControl_DoubleClick
        AddHandler Me.RemoveExtensionButton.Click, AddressOf Me.RemoveExtensionButton_Click
        AddHandler Me.CustomExtensionTextEdit.KeyDown, AddressOf Me.CustomExtensionTextEdit_KeyDown
        AddHandler Me.AddExtensionButton.Click, AddressOf Me.AddExtensionButton_Click
        AddHandler Me.AvailableExtensionsFilterTextEdit.TextChanged, AddressOf Me.AvailableExtensionsFilterTextEdit_TextChanged
        AddHandler Me.AvailableExtensionsFilterTextEdit.KeyDown, AddressOf Me.AvailableExtensionsFilterTextEdit_KeyDown
        AddHandler Me.AvailableExtensionsClearFilterButton.Click, AddressOf Me.OnClearSearchClick
        AddHandler Me.AvailableExtensionsGridControl.DoubleClick, AddressOf Me.AvailableExtensionsGridControl_DoubleClick
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
