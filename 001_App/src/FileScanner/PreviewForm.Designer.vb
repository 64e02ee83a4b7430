Imports DevExpress.XtraEditors

Namespace FileScanner
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class PreviewForm
    Inherits BaseForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PreviewUserControl1 = New Global.App.PreviewUserControl()
        Me.SuspendLayout()
        '
        'PreviewUserControl1
        '
        Me.PreviewUserControl1.BackColor = System.Drawing.Color.Transparent
        Me.PreviewUserControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PreviewUserControl1.Location = New System.Drawing.Point(0, 0)
        Me.PreviewUserControl1.Name = "PreviewUserControl1"
        Me.PreviewUserControl1.Size = New System.Drawing.Size(321, 370)
        Me.PreviewUserControl1.TabIndex = 0
        '
        'PreviewForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(321, 370)
        Me.Controls.Add(Me.PreviewUserControl1)
        Me.Name = "PreviewForm"
        Me.Padding = New System.Windows.Forms.Padding(2)
        Me.Text = "PreviewForm"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PreviewUserControl1 As Global.App.PreviewUserControl
End Class
End Namespace
