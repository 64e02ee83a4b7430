Public Class HelpControl
    Inherits BaseUserControl

    ''' <summary>
    ''' Navigate returns before the page finishes loading, so printing too early acts on whatever
    ''' document is showing.
    ''' </summary>
    Public Sub LoadHelpFile(ByVal helpFile As String)
        wbHelp.Navigate(helpFile)
    End Sub

    Private Sub BarButtonItem1_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles BarButtonItem1.ItemClick
        wbHelp.ShowPrintDialog()
    End Sub

    Private Sub PrintPreviewBarButton_ItemClick(ByVal sender As System.Object, ByVal e As DevExpress.XtraBars.ItemClickEventArgs) Handles PrintPreviewBarButton.ItemClick
        wbHelp.ShowPrintPreviewDialog()
    End Sub
End Class
