' Dialog form whose two button click handlers both end by closing the form.
Namespace FileScanner
Friend NotInheritable Class ErrorMessageForm

    Private Sub SendErrorReportButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SendErrorReportButton.Click
        ' Closing here is the handler's only action.
        Me.Close()
    End Sub

    Private Sub CloseFormButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseFormButton.Click
        Me.Close()
    End Sub
End Class
End Namespace
