Namespace FileScanner
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GlobalHotkeySettingsForm
	Inherits BaseForm

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing Then
				If components IsNot Nothing Then
					components.Dispose()
				End If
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
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GlobalHotkeySettingsForm))
		Me.CtrlCheckEdit = New DevExpress.XtraEditors.CheckEdit()
		Me.AltCheckEdit = New DevExpress.XtraEditors.CheckEdit()
		Me.ShiftCheckEdit = New DevExpress.XtraEditors.CheckEdit()
		Me.KeyTextEdit = New DevExpress.XtraEditors.TextEdit()
		Me.KeyLabel = New DevExpress.XtraEditors.LabelControl()
		Me.OkButton = New DevExpress.XtraEditors.SimpleButton()
		Me.CancelFormButton = New DevExpress.XtraEditors.SimpleButton()
		Me.HintLabel = New DevExpress.XtraEditors.LabelControl()
		Me.ErrorMessageLabel = New DevExpress.XtraEditors.LabelControl()
		CType(Me.CtrlCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.AltCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ShiftCheckEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.KeyTextEdit.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'CtrlCheckEdit
		'
		resources.ApplyResources(Me.CtrlCheckEdit, "CtrlCheckEdit")
		Me.CtrlCheckEdit.Name = "CtrlCheckEdit"
		Me.CtrlCheckEdit.Properties.AccessibleDescription = resources.GetString("CtrlCheckEdit.Properties.AccessibleDescription")
		Me.CtrlCheckEdit.Properties.AccessibleName = resources.GetString("CtrlCheckEdit.Properties.AccessibleName")
		Me.CtrlCheckEdit.Properties.AutoHeight = CType(resources.GetObject("CtrlCheckEdit.Properties.AutoHeight"), Boolean)
		Me.CtrlCheckEdit.Properties.Caption = resources.GetString("CtrlCheckEdit.Properties.Caption")
		Me.CtrlCheckEdit.Properties.DisplayValueChecked = resources.GetString("CtrlCheckEdit.Properties.DisplayValueChecked")
		Me.CtrlCheckEdit.Properties.DisplayValueGrayed = resources.GetString("CtrlCheckEdit.Properties.DisplayValueGrayed")
		Me.CtrlCheckEdit.Properties.DisplayValueUnchecked = resources.GetString("CtrlCheckEdit.Properties.DisplayValueUnchecked")
		'
		'AltCheckEdit
		'
		resources.ApplyResources(Me.AltCheckEdit, "AltCheckEdit")
		Me.AltCheckEdit.Name = "AltCheckEdit"
		Me.AltCheckEdit.Properties.AccessibleDescription = resources.GetString("AltCheckEdit.Properties.AccessibleDescription")
		Me.AltCheckEdit.Properties.AccessibleName = resources.GetString("AltCheckEdit.Properties.AccessibleName")
		Me.AltCheckEdit.Properties.AutoHeight = CType(resources.GetObject("AltCheckEdit.Properties.AutoHeight"), Boolean)
		Me.AltCheckEdit.Properties.Caption = resources.GetString("AltCheckEdit.Properties.Caption")
		Me.AltCheckEdit.Properties.DisplayValueChecked = resources.GetString("AltCheckEdit.Properties.DisplayValueChecked")
		Me.AltCheckEdit.Properties.DisplayValueGrayed = resources.GetString("AltCheckEdit.Properties.DisplayValueGrayed")
		Me.AltCheckEdit.Properties.DisplayValueUnchecked = resources.GetString("AltCheckEdit.Properties.DisplayValueUnchecked")
		'
		'ShiftCheckEdit
		'
		resources.ApplyResources(Me.ShiftCheckEdit, "ShiftCheckEdit")
		Me.ShiftCheckEdit.Name = "ShiftCheckEdit"
		Me.ShiftCheckEdit.Properties.AccessibleDescription = resources.GetString("ShiftCheckEdit.Properties.AccessibleDescription")
		Me.ShiftCheckEdit.Properties.AccessibleName = resources.GetString("ShiftCheckEdit.Properties.AccessibleName")
		Me.ShiftCheckEdit.Properties.AutoHeight = CType(resources.GetObject("ShiftCheckEdit.Properties.AutoHeight"), Boolean)
		Me.ShiftCheckEdit.Properties.Caption = resources.GetString("ShiftCheckEdit.Properties.Caption")
		Me.ShiftCheckEdit.Properties.DisplayValueChecked = resources.GetString("ShiftCheckEdit.Properties.DisplayValueChecked")
		Me.ShiftCheckEdit.Properties.DisplayValueGrayed = resources.GetString("ShiftCheckEdit.Properties.DisplayValueGrayed")
		Me.ShiftCheckEdit.Properties.DisplayValueUnchecked = resources.GetString("ShiftCheckEdit.Properties.DisplayValueUnchecked")
		'
		'KeyTextEdit
		'
		resources.ApplyResources(Me.KeyTextEdit, "KeyTextEdit")
		Me.KeyTextEdit.Name = "KeyTextEdit"
		Me.KeyTextEdit.Properties.AccessibleDescription = resources.GetString("KeyTextEdit.Properties.AccessibleDescription")
		Me.KeyTextEdit.Properties.AccessibleName = resources.GetString("KeyTextEdit.Properties.AccessibleName")
		Me.KeyTextEdit.Properties.AutoHeight = CType(resources.GetObject("KeyTextEdit.Properties.AutoHeight"), Boolean)
		Me.KeyTextEdit.Properties.Mask.AutoComplete = CType(resources.GetObject("KeyTextEdit.Properties.Mask.AutoComplete"), DevExpress.XtraEditors.Mask.AutoCompleteType)
		Me.KeyTextEdit.Properties.Mask.BeepOnError = CType(resources.GetObject("KeyTextEdit.Properties.Mask.BeepOnError"), Boolean)
		Me.KeyTextEdit.Properties.Mask.EditMask = resources.GetString("KeyTextEdit.Properties.Mask.EditMask")
		Me.KeyTextEdit.Properties.Mask.IgnoreMaskBlank = CType(resources.GetObject("KeyTextEdit.Properties.Mask.IgnoreMaskBlank"), Boolean)
		Me.KeyTextEdit.Properties.Mask.MaskType = CType(resources.GetObject("KeyTextEdit.Properties.Mask.MaskType"), DevExpress.XtraEditors.Mask.MaskType)
		Me.KeyTextEdit.Properties.Mask.PlaceHolder = CType(resources.GetObject("KeyTextEdit.Properties.Mask.PlaceHolder"), Char)
		Me.KeyTextEdit.Properties.Mask.SaveLiteral = CType(resources.GetObject("KeyTextEdit.Properties.Mask.SaveLiteral"), Boolean)
		Me.KeyTextEdit.Properties.Mask.ShowPlaceHolders = CType(resources.GetObject("KeyTextEdit.Properties.Mask.ShowPlaceHolders"), Boolean)
		Me.KeyTextEdit.Properties.Mask.UseMaskAsDisplayFormat = CType(resources.GetObject("KeyTextEdit.Properties.Mask.UseMaskAsDisplayFormat"), Boolean)
		Me.KeyTextEdit.Properties.NullValuePrompt = resources.GetString("KeyTextEdit.Properties.NullValuePrompt")
		Me.KeyTextEdit.Properties.NullValuePromptShowForEmptyValue = CType(resources.GetObject("KeyTextEdit.Properties.NullValuePromptShowForEmptyValue"), Boolean)
		'
		'KeyLabel
		'
		resources.ApplyResources(Me.KeyLabel, "KeyLabel")
		Me.KeyLabel.Name = "KeyLabel"
		'
		'OkButton
		'
		resources.ApplyResources(Me.OkButton, "OkButton")
		Me.OkButton.Name = "OkButton"
		'
		'CancelFormButton
		'
		resources.ApplyResources(Me.CancelFormButton, "CancelFormButton")
		Me.CancelFormButton.Name = "CancelFormButton"
		'
		'HintLabel
		'
		resources.ApplyResources(Me.HintLabel, "LabelControl1")
		Me.HintLabel.Name = "LabelControl1"
		'
		'ErrorMessageLabel
		'
		resources.ApplyResources(Me.ErrorMessageLabel, "ErrorMessageLabel")
		Me.ErrorMessageLabel.Appearance.DisabledImage = CType(resources.GetObject("ErrorMessageLabel.Appearance.DisabledImage"), System.Drawing.Image)
		Me.ErrorMessageLabel.Appearance.ForeColor = CType(resources.GetObject("ErrorMessageLabel.Appearance.ForeColor"), System.Drawing.Color)
		Me.ErrorMessageLabel.Appearance.GradientMode = CType(resources.GetObject("ErrorMessageLabel.Appearance.GradientMode"), System.Drawing.Drawing2D.LinearGradientMode)
		Me.ErrorMessageLabel.Appearance.HoverImage = CType(resources.GetObject("ErrorMessageLabel.Appearance.HoverImage"), System.Drawing.Image)
		Me.ErrorMessageLabel.Appearance.Image = CType(resources.GetObject("ErrorMessageLabel.Appearance.Image"), System.Drawing.Image)
		Me.ErrorMessageLabel.Appearance.PressedImage = CType(resources.GetObject("ErrorMessageLabel.Appearance.PressedImage"), System.Drawing.Image)
		Me.ErrorMessageLabel.Appearance.TextOptions.VAlignment = DevExpress.Utils.VertAlignment.Top
		Me.ErrorMessageLabel.Appearance.TextOptions.WordWrap = DevExpress.Utils.WordWrap.Wrap
		Me.ErrorMessageLabel.Name = "ErrorMessageLabel"
		'
		'GlobalHotkeySettingsForm
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Controls.Add(Me.ErrorMessageLabel)
		Me.Controls.Add(Me.HintLabel)
		Me.Controls.Add(Me.CancelFormButton)
		Me.Controls.Add(Me.OkButton)
		Me.Controls.Add(Me.KeyLabel)
		Me.Controls.Add(Me.KeyTextEdit)
		Me.Controls.Add(Me.ShiftCheckEdit)
		Me.Controls.Add(Me.AltCheckEdit)
		Me.Controls.Add(Me.CtrlCheckEdit)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "GlobalHotkeySettingsForm"
		Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
		CType(Me.CtrlCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.AltCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ShiftCheckEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.KeyTextEdit.Properties, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents CtrlCheckEdit As DevExpress.XtraEditors.CheckEdit
	Friend WithEvents AltCheckEdit As DevExpress.XtraEditors.CheckEdit
	Friend WithEvents ShiftCheckEdit As DevExpress.XtraEditors.CheckEdit
	Friend WithEvents KeyTextEdit As DevExpress.XtraEditors.TextEdit
	Friend WithEvents KeyLabel As DevExpress.XtraEditors.LabelControl
	Friend WithEvents OkButton As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents CancelFormButton As DevExpress.XtraEditors.SimpleButton
	Friend WithEvents HintLabel As DevExpress.XtraEditors.LabelControl
	Friend WithEvents ErrorMessageLabel As DevExpress.XtraEditors.LabelControl

End Class
End Namespace
