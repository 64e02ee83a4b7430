Namespace FileScanner
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ErrorMessageForm
    Inherits System.Windows.Forms.Form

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ErrorMessageForm))
        Me.LabelText = New System.Windows.Forms.Label()
        Me.SendErrorReportButton = New System.Windows.Forms.Button()
        Me.CloseFormButton = New System.Windows.Forms.Button()
        Me.MessageToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.MessageBoxToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrorMessageTextBox = New System.Windows.Forms.TextBox()
        Me.TitleLabel = New System.Windows.Forms.Label()
        Me.DescriptionLabel = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LabelText
        '
        Me.LabelText.Location = New System.Drawing.Point(6, 6)
        Me.LabelText.Name = "lblText"
        Me.LabelText.Size = New System.Drawing.Size(468, 77)
        Me.LabelText.TabIndex = 0
        Me.LabelText.Text = resources.GetString("lblText.Text")
        '
        'SendErrorReportButton
        '
        Me.SendErrorReportButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.SendErrorReportButton.Location = New System.Drawing.Point(6, 200)
        Me.SendErrorReportButton.Name = "SendErrorReportButton"
        Me.SendErrorReportButton.Size = New System.Drawing.Size(403, 23)
        Me.SendErrorReportButton.TabIndex = 1
        Me.SendErrorReportButton.Text = "&Klik here to send an error report to us."
        Me.MessageBoxToolTip.SetToolTip(Me.SendErrorReportButton, resources.GetString("SendErrorReportButton.ToolTip"))
        Me.SendErrorReportButton.UseVisualStyleBackColor = True
        '
        'CloseFormButton
        '
        Me.CloseFormButton.Location = New System.Drawing.Point(451, 199)
        Me.CloseFormButton.Name = "CloseFormButton"
        Me.CloseFormButton.Size = New System.Drawing.Size(23, 23)
        Me.CloseFormButton.TabIndex = 4
        Me.CloseFormButton.Text = "X"
        Me.CloseFormButton.UseVisualStyleBackColor = True
        '
        'MessageToolTip
        '
        Me.MessageToolTip.ToolTipTitle = "Info"
        '
        'ErrorMessageTextBox
        '
        Me.ErrorMessageTextBox.Location = New System.Drawing.Point(6, 113)
        Me.ErrorMessageTextBox.Multiline = True
        Me.ErrorMessageTextBox.Name = "ErrorMessageTextbox"
        Me.ErrorMessageTextBox.Size = New System.Drawing.Size(468, 80)
        Me.ErrorMessageTextBox.TabIndex = 5
        Me.MessageBoxToolTip.SetToolTip(Me.ErrorMessageTextBox, "This is the message that will be sent, please edit this if you want to include an" & _
                "y information.")
        '
        'TitleLabel
        '
        Me.TitleLabel.AutoSize = True
        Me.TitleLabel.Location = New System.Drawing.Point(3, 86)
        Me.TitleLabel.Name = "Label1"
        Me.TitleLabel.Size = New System.Drawing.Size(217, 13)
        Me.TitleLabel.TabIndex = 6
        Me.TitleLabel.Text = "An error message has been generated for you."
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Location = New System.Drawing.Point(3, 97)
        Me.DescriptionLabel.Name = "Label2"
        Me.DescriptionLabel.Size = New System.Drawing.Size(417, 13)
        Me.DescriptionLabel.TabIndex = 7
        Me.DescriptionLabel.Text = "No private information will be transmitted to us, only the error message below (e" & _
                "dit it to include your own messages)."
        '
        'ErrorMessageForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 231)
        Me.ControlBox = False
        Me.Controls.Add(Me.DescriptionLabel)
        Me.Controls.Add(Me.TitleLabel)
        Me.Controls.Add(Me.ErrorMessageTextBox)
        Me.Controls.Add(Me.CloseFormButton)
        Me.Controls.Add(Me.SendErrorReportButton)
        Me.Controls.Add(Me.LabelText)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(406, 0)
        Me.Name = "ErrorMessageForm"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.Text = "Error..."
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelText As System.Windows.Forms.Label
    Friend WithEvents SendErrorReportButton As System.Windows.Forms.Button
    Friend WithEvents CloseFormButton As System.Windows.Forms.Button
    Friend WithEvents MessageToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents MessageBoxToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ErrorMessageTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TitleLabel As System.Windows.Forms.Label
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
End Class
End Namespace
