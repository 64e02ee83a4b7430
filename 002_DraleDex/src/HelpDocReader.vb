Public Class HelpDocReader
    Inherits BaseUserControl

    Private _HelpDocument As String

    ''' <summary>
    ''' Navigate returns before the page finishes loading, so printing too early acts on whatever
    ''' document is showing.
    ''' </summary>
    Public Sub LoadHelpDocument(ByVal helpFile As String)
        _HelpDocument = helpFile
        wbHelp.Navigate(helpFile)
    End Sub

    ''' <summary>
    ''' Enables Print and Print preview when a help document was given to load; an empty path
    ''' leaves nothing to print.
    ''' </summary>
    Public Sub UpdateToolBar()
        Dim hasDocument As Boolean = Not String.IsNullOrEmpty(_HelpDocument)
        Me.BarButtonItem1.Enabled = hasDocument
        Me.PrintPreviewBarButton.Enabled = hasDocument
    End Sub

    Private Sub BarButtonItem1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        wbHelp.ShowPrintDialog()
    End Sub

    Private Sub PrintPreviewBarButton_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PrintPreviewBarButton.ItemClick
        wbHelp.ShowPrintPreviewDialog()
    End Sub
End Class
