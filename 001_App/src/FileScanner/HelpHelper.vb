' Finds and shows help content. The one-argument loader picks a help folder for the UI language
' and hands it to the two-argument loader, which hosts a HelpDocReader in the parent control,
' creating it only when the parent is empty and reusing its first child afterwards.
Option Explicit On
Option Strict On

Imports System.IO
Imports App

Namespace FileScanner
Public Class HelpHelper
	Public Shared Function GetHelpPathName() As String
		Return Path.Combine(AppPaths.GetAppDirectory(), System.Configuration.ConfigurationManager.AppSettings("HelpFileName"))
	End Function

	Public Shared Function LoadHelpDocReader(parentControl As Control) As Boolean
		Dim helpDocumentFilePath As String = GetHelpDocumentPathName()

		Return LoadHelpDocReader(parentControl, helpDocumentFilePath)
	End Function

	Public Shared Function LoadHelpDocReader(parentControl As Control, helpDocumentFilePath As String) As Boolean
		Try
			Cursor.Current = Cursors.WaitCursor

			' A parent holding other controls gets no reader; the check below then skips loading
			' yet still returns True.
			If parentControl.Controls.Count = 0 Then
				Dim docReader As DraleDex.HelpDocReader = New DraleDex.HelpDocReader()
				docReader.Dock = DockStyle.Fill
				parentControl.Controls.Add(docReader)
			End If

			If TypeOf (parentControl.Controls(0)) Is DraleDex.HelpDocReader Then
				Dim docReader As DraleDex.HelpDocReader = DirectCast(parentControl.Controls(0), DraleDex.HelpDocReader)
				docReader.LoadHelpDocument(helpDocumentFilePath)
				docReader.UpdateToolBar()
				docReader = Nothing
			End If

			Return True

		Catch ex As System.Exception
			ErrorReporter.ReportException(ex)
			Return False
		Finally
			Cursor.Current = Cursors.Default
		End Try
	End Function

	Public Shared Function GetHelpDocumentPathName() As String
		Dim lang As String = My.Application.UICulture.ThreeLetterISOLanguageName
		Dim langsVersion As String = "Langs"
		Dim langPathName = Path.Combine(AppPaths.GetAppDirectory(), String.Format(clsResources.cHelpLangFolderFormat, langsVersion, lang))

		' Falls back from the UI language folder to ENG, then to the language-free folder,
		' returning an empty string if none exists.
		If Not Directory.Exists(langPathName) Then
			langPathName = Path.Combine(AppPaths.GetAppDirectory(), String.Format(clsResources.cHelpLangFolderFormat, langsVersion, "ENG"))

			If Not Directory.Exists(langPathName) Then
				langPathName = Path.Combine(AppPaths.GetAppDirectory(), String.Format(clsResources.cHelpFolderFormat, langsVersion))

				If Not Directory.Exists(langPathName) Then
					Return String.Empty
				End If
			End If
		End If

		Return langPathName
	End Function
End Class
End Namespace
