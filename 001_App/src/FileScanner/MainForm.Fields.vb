' Holds part of MainForm's fields: DevExpress layout and grid controls, a scanner and banner
' downloader whose events the form can handle, and a last-run timestamp.
Namespace FileScanner
Partial Friend NotInheritable Class MainForm
    Inherits BaseForm

    Friend WithEvents ExtensionsLayoutItem As DevExpress.XtraLayout.LayoutControlItem
    Friend WithEvents CategoriesGrid As DevExpress.XtraGrid.GridControl
    Friend WithEvents FileCategoryColumn As DevExpress.XtraGrid.Columns.GridColumn
    Friend WithEvents IdColumn As DevExpress.XtraGrid.Columns.GridColumn

    ''' <summary>
    ''' Because the field is WithEvents, assigning a new object moves any Handles-clause handlers to
    ''' it.
    ''' </summary>
    Private WithEvents Scanner As App.DirectoryScanner
    Private WithEvents BannerDownload As App.BannerDownloader
    Private Property LastRunTime As Date

End Class
End Namespace
