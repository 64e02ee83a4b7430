' Declares the main form of the file scanner as a form sealed to inheritance, built on BaseForm.
' It holds the toolbar, layout, grid, editor, menu, timer and preview controls as WithEvents
' fields, plus private state flags for scanning, banner and language loading. Three of those flags
' start from Int32 values read from Global.App.EmbeddedData when the instance is built. The
' constructor runs the base constructor and then InitializeComponent. Dispose releases the
' components container before handing off to the base class.
Namespace FileScanner
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend NotInheritable Class MainForm
    Inherits BaseForm

#Region " Components "
    ''' <summary>
    ''' Container for non-visual components owned by the form; Dispose releases it as a unit, and it
    ''' may be Nothing if no such component was ever assigned.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events through Handles clauses, and
    ''' assigning a new instance to one of these fields moves those bindings to the new object.
    ''' </summary>
    Friend WithEvents BarManager1 As DevExpress.XtraBars.BarManager
    Friend WithEvents barDockControlTop As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlBottom As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlLeft As DevExpress.XtraBars.BarDockControl
    Friend WithEvents barDockControlRight As DevExpress.XtraBars.BarDockControl
    Friend WithEvents CloseFormButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents ScanFilesButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LayoutControl1 As DevExpress.XtraLayout.LayoutControl
    Friend WithEvents FoundFilesGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents FileCategoriesRadioGroup As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents DatesRadioGroup As DevExpress.XtraEditors.RadioGroup
    Friend WithEvents LayoutControlGroup1 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem1 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForExtensionsRadiogroup As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem3 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents PeriodToDateEdit As DevExpress.XtraEditors.DateEdit
    Friend WithEvents ItemForPeriodFromDateEdit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ItemForPeriodToDateEdit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlGroup2 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FileCategoriesLayoutControlGroup As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents FoundFilesFilterTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LayoutControlItem2 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem4 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents lblScanInfo As DevExpress.XtraEditors.LabelControl
    Friend WithEvents colPathName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colFileName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colExtension As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colLastWriteTime As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemPictureEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents RepositoryItemTextEdit1 As DevExpress.XtraEditors.Repository.RepositoryItemTextEdit
    Friend WithEvents FoundFilesContextMenuStrip As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents OpenFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LayoutControlItem5 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents colHidden As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colSystem As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colIcon As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents RepositoryItemPictureEdit2 As DevExpress.XtraEditors.Repository.RepositoryItemPictureEdit
    Friend WithEvents colType As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents ShowPreviewCheckButton As DevExpress.XtraEditors.CheckButton
    Friend WithEvents colFileSize As DevExpress.XtraGrid.Columns.GridColumn
    ''' <summary>
    ''' The Global prefix makes App resolve from the root namespace, so it is not looked up relative
    ''' to the enclosing FileScanner namespace.
    ''' </summary>
    Friend WithEvents PreviewUserControl1 As Global.App.PreviewUserControl
    Friend WithEvents ScanProgressPanel As DevExpress.XtraWaitForm.ProgressPanel
    Friend WithEvents BannerPictureEdit As DevExpress.XtraEditors.PictureEdit
    Friend WithEvents ItemForBannerPictureEdit As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents MinimizeOnFileOpenCheckEdit As DevExpress.XtraEditors.CheckEdit
    ''' <summary>
    ''' Lookup editor whose drop-down grid is GridLookUpEdit1View; the culture-related columns
    ''' declared below belong to that view.
    ''' </summary>
    Friend WithEvents LanguagesGridLookUpEdit As DevExpress.XtraEditors.GridLookUpEdit
    Friend WithEvents GridLookUpEdit1View As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colNameCulture As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colTwoLetterISOLanguageName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colNativeName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colDisplayName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents LayoutControlGroup3 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlItem6 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem8 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem9 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem7 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem10 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem12 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem11 As DevExpress.XtraLayout.LayoutControlItem
    ''' <summary>
    ''' This grid and FoldersToExcludeGridControl each get a column holding the folder name,
    ''' declared next to them.
    ''' </summary>
    Friend WithEvents FoldersToScanGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents colFoldersToScanFolderName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents FoldersToExcludeGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents FoldersToExcludeGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colFoldersToExcludeFolderName As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents GridView1 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView2 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView3 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView4 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView5 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents SplitterItem2 As DevExpress.XtraLayout.SplitterItem
    Friend WithEvents LayoutControlItem13 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem14 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem15 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem2 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem16 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem3 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem17 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem18 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem5 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem19 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem20 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents ResetFileCategoriesToDefaultButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FileCategoryExtensionsGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents FileCategoryExtensionsGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents DeleteFileCategoryButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents FileCategoriesGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents FileCategoriesGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents colFileCategory As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents colId As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents AddFileCategoryButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents CustomExtensionTextEdit As DevExpress.XtraEditors.TextEdit
    Friend WithEvents AvailableExtensionsGridControl As DevExpress.XtraGrid.GridControl
    Friend WithEvents AvailableExtensionsGridView As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents RemoveExtensionButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents AddExtensionButton As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents GridView6 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView7 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView8 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView9 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView10 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents GridView11 As DevExpress.XtraGrid.Views.Grid.GridView
    Friend WithEvents EmptySpaceItem6 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem7 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem8 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem21 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem22 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem10 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlGroup4 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup5 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup6 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents LayoutControlGroup7 As DevExpress.XtraLayout.LayoutControlGroup
    Friend WithEvents EmptySpaceItem11 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem23 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem24 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents SimpleLabelItem1 As DevExpress.XtraLayout.SimpleLabelItem
    Friend WithEvents LayoutControlItem25 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem26 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem27 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents LayoutControlItem28 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem12 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents LayoutControlItem29 As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents EmptySpaceItem1 As DevExpress.XtraLayout.EmptySpaceItem
    Friend WithEvents EmptySpaceItem4 As DevExpress.XtraLayout.EmptySpaceItem
#End Region

#Region " Private Declarations "
    ''' <summary>
    ''' Starts False and has no initializer, unlike the embedded-data flags below.
    ''' </summary>
    Private _IsScanning As Boolean
    Private _IsDownloadingBanner As Boolean
    ''' <summary>
    ''' Holds the DateTime default value until something assigns it, so any elapsed-time result is
    ''' only meaningful after an assignment.
    ''' </summary>
    Private _ScanStarted As DateTime
    ''' <summary>
    ''' Auto-property initializers run right after MyBase.New and before InitializeComponent, so
    ''' this value is fixed before any control exists. If ReadInt32 returns 0 the flag is False; 1
    ''' or -1 both give True.
    ''' </summary>
    Private Property IsScanRunning As Boolean = Global.App.EmbeddedData.ReadInt32(6104) <> 0
    ''' <summary>
    ''' Same rule as IsScanRunning, but using the embedded Int32 at 6108. Nonzero gives True.
    ''' </summary>
    Private Property IsBannerLoaded As Boolean = Global.App.EmbeddedData.ReadInt32(6108) <> 0
    ''' <summary>
    ''' Each form instance gets its own empty ImageList at construction.
    ''' </summary>
    Private IconImageList As New ImageList
    ''' <summary>
    ''' Starts as String.Empty rather than Nothing, so string members can be called on it before any
    ''' assignment without a null check.
    ''' </summary>
    Private BannerUrl As String = String.Empty
    ''' <summary>
    ''' Unlike the two flags above, this is a plain field rather than a property. It follows the
    ''' same nonzero rule using the Int32 at 6112, and it too is evaluated before
    ''' InitializeComponent.
    ''' </summary>
    Private IsLanguagesLoaded As Boolean = Global.App.EmbeddedData.ReadInt32(6112) <> 0
#End Region

#Region " Initialization "
    ''' <summary>
    ''' The order here is what makes the form usable: the base form is built, the field initializers
    ''' above run, and then the controls are created.
    ''' </summary>
    Public Sub New()
        ' VB requires this call to be the first statement, and the instance initializers above run
        ' directly after it returns.
        MyBase.New()
        ' Any code that touches the WithEvents fields before this call would see Nothing for each
        ' of them.
        Me.InitializeComponent()
    End Sub
#End Region

    ''' <summary>
    ''' The debugger steps through this method as non-user code, so breakpoints and stepping skip
    ''' over it by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally guarantees the base class still releases its own resources even if disposing
        ' the container throws.
        Try
            ' When disposing is False the call comes from finalization, and other managed objects
            ' must not be touched then, so only the base call runs.
            If disposing Then
                ' Guards the case where no component was ever placed in the container, which
                ' leaves the field Nothing.
                If components IsNot Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            ' Runs last on every path, after this form's own components are released, so the base
            ' class tears down after the derived state.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
