Imports System.Drawing
Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms


Namespace App
''' <summary>
''' Shows SelectedPath in the label and the title bar. The OK and Cancel buttons close the dialog
''' with their own DialogResult.
''' </summary>
Friend NotInheritable Class MainForm2

    ''' <summary>
    ''' The current folder name, to be displayed to the user.
    ''' </summary>
    ''' <remarks></remarks>
    Friend _selectedPath As String = String.Empty

    ''' <summary>
    ''' Loads a bitmap that is embedded as a resource in this assembly.
    ''' </summary>
    ''' <param name="resourceName">Name of the embedded resource</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Shared Function LoadEmbeddedBitmap(ByVal resourceName As String) As Bitmap


        ' This is Nothing when no resource has this exact name. New Bitmap then throws, and the
        ' Finally block still runs.
        Dim st As Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(resourceName)
        Try
            ' GDI+ reads a bitmap's stream while it is in use, so a copy is returned before the
            ' stream is disposed.
            Using streamBitmap As New Bitmap(st)
                Return New Bitmap(streamBitmap)
            End Using
        Finally
            If (Not st Is Nothing) Then


                st.Dispose()
            End If
        End Try


    End Function

    Private Sub MainForm2_Load(sender As Object, e As EventArgs)
        lblFileName.Text = _selectedPath
        Me.Text = _selectedPath
        ' If an image is missing, the buttons stay text-only and the dialog still opens.
        Try
            btnOK.Image = LoadEmbeddedBitmap("Check.png")
            btnCancel.Image = LoadEmbeddedBitmap("Cancel.png")
        Catch
        End Try

    End Sub

    Public Property SelectedPath As String
        Get
            Return _selectedPath
        End Get
        Set(value As String)
            _selectedPath = value
        End Set
    End Property

    Public Function PickFolder(ByVal owner As System.Windows.Forms.IWin32Window) As Boolean
        ' Esc triggers CancelButton, and closing the window also gives Cancel, so only OK returns
        ' True.
        Me.ShowDialog()
        Return Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Function
End Class
End Namespace
