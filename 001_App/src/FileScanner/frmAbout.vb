Namespace FileScanner
''' <summary>
''' The About box: the program's logo, name, version and copyright, closed with OK.
''' </summary>
Friend NotInheritable Class frmAbout
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The controls are built in code. AddRange puts info at the front of the z-order, and docking
    ''' is laid out from the back, so logo takes the top and okButton the bottom before info fills
    ''' the space left between them.
    ''' </summary>
    Public Sub New()
        Dim logo As New PictureBox With {.Dock = DockStyle.Top, .SizeMode = PictureBoxSizeMode.CenterImage, .Height = 100, .Image = App.ImageResources.About_fs_logo}
        Dim info As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleCenter}
        info.Text = String.Join(Environment.NewLine, My.Application.Info.ProductName, My.Application.Info.Version.ToString(), My.Application.Info.Copyright)
        ' Setting DialogResult to OK makes a click close the form when it is shown with
        ' ShowDialog, and AcceptButton lets Enter do the same.
        Dim okButton As New Button With {.Dock = DockStyle.Bottom, .Text = "OK", .DialogResult = DialogResult.OK}
        Me.Controls.AddRange(New Control() {info, logo, okButton})
        Me.AcceptButton = okButton
        Me.Text = My.Application.Info.Title
        Me.ClientSize = New Size(320, 200)
        ' The fixed border and the missing minimize and maximize boxes keep the 320 by 200 client
        ' size.
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
    End Sub

End Class
End Namespace
