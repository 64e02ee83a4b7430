' Edits the shared global hotkey in AppState.HotKey, creating it on load against the main form's
' handle if it is missing, so MainForm must be set first. Load fills the controls from the hotkey,
' and key presses record a pending key code. OK writes the choices back, unregisters, then saves
' or registers, and stays open while an error message remains.
Imports App

Namespace FileScanner
Friend NotInheritable Class GlobalHotkeySettingsForm
	Inherits BaseForm

	Friend MainForm As MainForm

	Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

#Region "Privates"

	Private NewKeyValue As Integer

#End Region

#Region "Event Handlers"

	Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

		If AppState.HotKey Is Nothing Then AppState.HotKey = New GlobalHotKey(Me.MainForm.Handle)
		With AppState.HotKey
			CtrlCheckEdit.Checked = .Ctrl
			AltCheckEdit.Checked = .Alt
			ShiftCheckEdit.Checked = .Shift
			KeyTextEdit.Text = .KeyName
			' OK without a key press keeps the current key.
			NewKeyValue = .Key
			ErrorMessageLabel.Text = .LastErrorMessage
		End With

	End Sub

	Private Sub OnKeyTextEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KeyTextEdit.KeyDown

		' Tab or Enter both store Keys.Tab, which OK treats as no hotkey; the key is not
		' suppressed, so it still acts normally.
		If e.KeyValue = Keys.Tab OrElse e.KeyValue = Keys.Enter Then

			' Pass through
			KeyTextEdit.Text = String.Empty
			NewKeyValue = Keys.Tab
			Return
		End If

		' Modifier boxes change only when a modifier is held, so a plain key keeps the user's
		' ticks.
		If e.Control OrElse e.Shift OrElse e.Alt Then

			CtrlCheckEdit.Checked = e.Control
			AltCheckEdit.Checked = e.Alt
			ShiftCheckEdit.Checked = e.Shift
		End If

		NewKeyValue = e.KeyValue
		KeyTextEdit.Text = GlobalHotKey.KeyToText(e.KeyValue, False)

		ErrorMessageLabel.Text = String.Empty ' Cannot have an error message if the hotkey composition has changed...

		' Suppressing stops the text box from inserting the typed character over the KeyToText
		' name.
		e.SuppressKeyPress = True
		e.Handled = True
	End Sub

	Private Sub OnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OkButton.Click

		With AppState.HotKey
			.Ctrl = CtrlCheckEdit.Checked
			.Alt = AltCheckEdit.Checked
			.Shift = ShiftCheckEdit.Checked

			.Key = NewKeyValue

			' Releases the old combination before a new one is registered.
			.Unregister()
			If NewKeyValue = Keys.Tab Then
				.Ctrl = False
				.Alt = False
				.Shift = False
				.SaveSettings()

			ElseIf .Register() Then
				.SaveSettings()

			Else
				ErrorMessageLabel.Text = .LastErrorMessage
			End If
		End With

		' A failed Register leaves its message set, so the dialog stays open to show it.
		If AppState.HotKey.LastErrorMessage = String.Empty Then
			Me.Close()
		End If

	End Sub

	Private Sub OnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CancelFormButton.Click
		Me.Close()
	End Sub

#End Region

End Class
End Namespace
