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

End Class
End Namespace
