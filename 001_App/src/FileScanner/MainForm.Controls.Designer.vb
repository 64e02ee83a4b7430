Namespace FileScanner
Partial Class MainForm
    Inherits BaseForm

    Friend WithEvents ItemForPreview As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PreviewSplitterItem As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents StatusBarItemVersion As DevExpress.XtraBars.BarStaticItem
    Friend WithEvents LoadingPanel As DevExpress.XtraWaitForm.ProgressPanel
    Friend WithEvents LanguageBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents ItemsBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents LanguagesBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents BannerPicture As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents BannerLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents IntervalTimer As System.Windows.Forms.Timer
    Friend WithEvents InfoTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents OptionsTabPage As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents OptionsLayoutControl As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents CustomizeGlobalHotkeyButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LaunchOnWindowsStartupCheckEdit As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents AboutButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GlobalHotKeyTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents IncludeSubfoldersCheck As DevExpress.XtraEditors.CheckEdit
    Friend WithEvents AppearanceComboBoxEdit As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LanguageLookUp As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents LanguagesGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents NameCultureColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents TwoLetterIsoLanguageNameColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents NativeNameColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents DisplayNameColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents OptionsLayoutGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutItemSix As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItemEight As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItemNine As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItemSeven As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItemTen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItemTwelve As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItemEleven As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents DeleteFolderButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FoldersGrid As DevExpress.XtraGrid.GridControl
    Friend WithEvents FoldersToScanGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents FolderPathColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AddFolderButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents DeleteFolderToExcludeButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FilesGrid As DevExpress.XtraGrid.GridControl
    Friend WithEvents FilesView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents FilePathColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AddFolderToExcludeButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GridViewOne As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridViewTwo As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridViewThree As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridViewFour As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridViewFive As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents AvailableExtensionsClearFilterButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AvailableExtensionsFilterTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents SecondSplitterItem As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents LayoutItemThirteen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItemFourteen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItemFifteen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceTwo As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutItemSixteen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceThree As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutItemSeventeen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutItemEighteen As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceFive As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutItemNineteen As DevExpress.XtraLayout.LayoutControlItem
End Class
End Namespace
