' Stand-in for the Windows API Code Pack dialogs (Microsoft.WindowsAPICodePack.Dialogs), which no
' registry reached here serves. Only the members that FileScanner/MainForm.BannerAndFolders.vb
' uses; the dialog is shown with the Windows Forms folder and file dialogs.
Namespace Microsoft.WindowsAPICodePack.Dialogs

    ''' <summary>
    ''' How a common file dialog was closed; the numbers are those of DialogResult.
    ''' </summary>
    Public Enum CommonFileDialogResult
        None = 0
        Ok = 1
        Cancel = 2
    End Enum

    ''' <summary>
    ''' Base of the common file dialogs.
    ''' </summary>
    Public MustInherit Class CommonFileDialog
        Implements IDisposable

        ''' <summary>
        ''' True only on Windows NT 6 (Vista) or later, where the common item dialogs exist.
        ''' </summary>
        Public Shared ReadOnly Property IsPlatformSupported As Boolean
            Get
                Return Environment.OSVersion.Platform = PlatformID.Win32NT AndAlso Environment.OSVersion.Version.Major >= 6
            End Get
        End Property

        Public Property AddToMostRecentlyUsedList As Boolean = True
        Public Property EnsurePathExists As Boolean
        ''' <summary>
        ''' The folder or file chosen in the last ShowDialog that ended with Ok.
        ''' </summary>
        Public Property FileName As String = String.Empty

        Public MustOverride Function ShowDialog() As CommonFileDialogResult

        ''' <summary>
        ''' Nothing to release: each ShowDialog disposes the Windows Forms dialog it showed.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    ''' <summary>
    ''' Lets the user pick a folder (IsFolderPicker) or a file to open.
    ''' </summary>
    Public Class CommonOpenFileDialog
        Inherits CommonFileDialog

        Public Property IsFolderPicker As Boolean

        Public Overrides Function ShowDialog() As CommonFileDialogResult
            Dim result As DialogResult
            If Me.IsFolderPicker Then
                Using dialog As New FolderBrowserDialog()
                    result = dialog.ShowDialog()
                    If result = DialogResult.OK Then Me.FileName = dialog.SelectedPath
                End Using
            Else
                Using dialog As New OpenFileDialog()
                    dialog.CheckPathExists = Me.EnsurePathExists
                    result = dialog.ShowDialog()
                    If result = DialogResult.OK Then Me.FileName = dialog.FileName
                End Using
            End If
            If result = DialogResult.OK Then Return CommonFileDialogResult.Ok
            Return CommonFileDialogResult.Cancel
        End Function

    End Class

End Namespace
