''' <summary>
''' The file preview inside PreviewForm, and the error dialog that ErrorReporter shows.
''' </summary>
Public Class PreviewAndErrorTests

    Private Shared Function TempFile(extension As String) As String
        ' The "N" format gives 32 hex digits with no hyphens, so each call gets a new name; the
        ' extension decides which kind of preview the test expects.
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & extension)
    End Function

    ''' <summary>
    ''' Shows a PreviewForm (child controls report Visible only on a shown form) and previews the
    ''' file in its PreviewUserControl.
    ''' </summary>
    Private Shared Function ShowPreview(filePath As String) As Global.FileScanner.PreviewForm
        Dim form As New Global.FileScanner.PreviewForm()
        ' The form is shown before previewing, because child controls report Visible only on a
        ' shown form.
        form.Show()
        form.PreviewUserControl1.RefreshPreview(filePath)
        Return form
    End Function

    <Fact>
    Public Sub ImageFileIsShownAsPicture()
        Dim filePath As String = TempFile(".png")
        ' A blank 40 by 30 bitmap; the test checks that the preview's image has the same size.
        Using bmp As New Drawing.Bitmap(40, 30)
            bmp.Save(filePath, Drawing.Imaging.ImageFormat.Png)
        End Using
        Dim form = ShowPreview(filePath)
        Try
            Dim preview = form.PreviewUserControl1
            Assert.True(preview.PreviewPicture.Visible)
            Assert.False(preview.PreviewText.Visible)
            Assert.False(preview.MessageLabel.Visible)
            Assert.Equal(New Drawing.Size(40, 30), preview.PreviewPicture.Image.Size)
        Finally
            form.Close()
            ' Closing the form before deleting the file lets the preview release anything it still
            ' holds on the file.
            File.Delete(filePath)
        End Try
    End Sub

    <Fact>
    Public Sub TextFileIsShownAsText()
        Dim filePath As String = TempFile(".txt")
        ' The CRLF line break is expected back unchanged in the text box.
        File.WriteAllText(filePath, "first line" & vbCrLf & "second line")
        Dim form = ShowPreview(filePath)
        Try
            Dim preview = form.PreviewUserControl1
            Assert.True(preview.PreviewText.Visible)
            Assert.False(preview.PreviewPicture.Visible)
            Assert.Equal("first line" & vbCrLf & "second line", preview.PreviewText.Text)
        Finally
            form.Close()
            File.Delete(filePath)
        End Try
    End Sub

    <Fact>
    Public Sub OtherFileTypeShowsNotYetSupported()
        Dim filePath As String = TempFile(".zip")
        File.WriteAllBytes(filePath, New Byte() {80, 75, 5, 6})
        Dim form = ShowPreview(filePath)
        Try
            Dim preview = form.PreviewUserControl1
            Assert.True(preview.MessageLabel.Visible)
            Assert.False(preview.PreviewPicture.Visible)
            Assert.False(preview.PreviewText.Visible)
            ' The message shown is the app's resource string for unsupported file types.
            Assert.Equal(Global.App.StringResources.PreviewOfThisFileTypeIsNotYetSupported, preview.MessageLabel.Text)
        Finally
            form.Close()
            File.Delete(filePath)
        End Try
    End Sub

    ''' <summary>
    ''' ReportException blocks in ShowDialog, so a timer on the same thread reads the open dialog
    ''' and closes it.
    ''' </summary>
    <Fact>
    Public Sub ReportExceptionShowsItsTextInErrorMessageForm()
        Dim shownText As String = Nothing
        ' A Windows Forms timer ticks on this thread's message loop, and the modal loop of
        ' ShowDialog pumps those messages while ReportException is blocked.
        Dim closer As New Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each openForm As Form In Application.OpenForms
                                        Dim dialog = TryCast(openForm, Global.FileScanner.ErrorMessageForm)
                                        If dialog IsNot Nothing Then
                                            ' The timer is stopped first so a later tick can't run
                                            ' while the dialog is closing.
                                            closer.Stop()
                                            shownText = dialog.ErrorMessageTextBox.Text
                                            dialog.Close()
                                            ' The loop exits right after Close, since closing the
                                            ' form changes Application.OpenForms while it is being
                                            ' enumerated.
                                            Exit For
                                        End If
                                    Next
                                End Sub
        closer.Start()
        Global.App.ErrorReporter.ReportException(New InvalidOperationException("the disk went away"))
        ' Once ReportException returns, the dialog has been read and closed, so the timer is no
        ' longer needed.
        closer.Dispose()

        ' The dialog text includes the exception's type name as well as its message.
        Assert.Contains("InvalidOperationException", shownText)
        Assert.Contains("the disk went away", shownText)
    End Sub

End Class
