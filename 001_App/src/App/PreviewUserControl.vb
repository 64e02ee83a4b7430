Imports System.IO

Namespace App
''' <summary>
''' Previews one file: an image as a picture, a text file as its text, and for any other file a
''' note that its type has no preview yet.
''' </summary>
Friend Class PreviewUserControl
    Inherits UserControl

    Private Shared ReadOnly ImageExtensions As String() = {".bmp", ".gif", ".jpg", ".jpeg", ".png", ".tif", ".tiff", ".ico"}
    Private Shared ReadOnly TextExtensions As String() = {".txt", ".log", ".csv", ".xml", ".ini"}

    Friend ReadOnly PreviewPicture As New PictureBox With {.Dock = DockStyle.Fill, .SizeMode = PictureBoxSizeMode.Zoom}
    Friend ReadOnly PreviewText As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both}
    Friend ReadOnly MessageLabel As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}

    Public Sub New()
        Me.Controls.AddRange(New Control() {Me.PreviewPicture, Me.PreviewText, Me.MessageLabel})
        ShowOnly(Me.MessageLabel)
    End Sub

    ''' <summary>
    ''' Shows the file, chosen by its extension. A file Windows will not let us read shows the
    ''' access text instead.
    ''' </summary>
    Friend Sub RefreshPreview(ByVal filePath As String)
        Dim extension As String = Path.GetExtension(filePath).ToLowerInvariant()
        Try
            If Array.IndexOf(ImageExtensions, extension) >= 0 Then
                Me.PreviewPicture.Load(filePath)
                ShowOnly(Me.PreviewPicture)
            ElseIf Array.IndexOf(TextExtensions, extension) >= 0 Then
                Me.PreviewText.Text = File.ReadAllText(filePath)
                ShowOnly(Me.PreviewText)
            Else
                Me.MessageLabel.Text = StringResources.PreviewOfThisFileTypeIsNotYetSupported
                ShowOnly(Me.MessageLabel)
            End If
        Catch ex As UnauthorizedAccessException
            Me.MessageLabel.Text = StringResources.WindowsDeniesAccessToThisFilePreviewOfThisFileIsNotPossible
            ShowOnly(Me.MessageLabel)
        End Try
    End Sub

    Private Sub ShowOnly(ByVal shown As Control)
        For Each child As Control In Me.Controls
            child.Visible = child Is shown
        Next
    End Sub

End Class
End Namespace
