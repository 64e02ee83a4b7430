Namespace App
Friend Module ErrorReporter

    ''' <summary>
    ''' Shows the exception's full text in ErrorMessageForm and waits until the user closes it.
    ''' </summary>
    Friend Sub ReportException(ByVal ex As Exception)
        Using form As New FileScanner.ErrorMessageForm()
            form.ErrorMessageTextBox.Text = ex.ToString()
            form.ShowDialog()
        End Using
    End Sub

End Module
End Namespace
