' Remembers each form's bounds between runs in FormSizeSettings, keyed by the form's Name. On Load
' it restores the saved bounds, clamped by NormalizeRectangleSize, then calls the overridable
' TranslateCustom hook. On Shown it raises LoadCompleted, and on FormClosing it stores the current
' bounds. In both directions, a SettingsPropertyNotFoundException is caught and ignored.
Imports System.Configuration

Namespace FileScanner
Public Class BaseForm

    Public Delegate Sub LoadCompletedEventHandler()
    ''' <summary>
    ''' Raised from Shown, after the form is first displayed, not from Load.
    ''' </summary>
    Public Event LoadCompleted As LoadCompletedEventHandler

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private Sub BaseForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RestoreWindowState()
        TranslateCustom()
    End Sub

    Private Sub BaseForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' Any exception while saving is swallowed here, so a settings failure never stops the
            ' form from closing.
            StoreWindowState()
        Catch ex As Exception
        End Try
    End Sub

    Private Sub BaseForm_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Pending messages are processed first, so the form has painted before LoadCompleted
        ' handlers run.
        Application.DoEvents()
        RaiseEvent LoadCompleted()
    End Sub

    Public Overridable Sub TranslateCustom()

    End Sub

    Private Sub StoreWindowState()
        Try
            ' A minimized form's bounds are not stored, so the previously saved value stays in
            ' place.
            If Me.WindowState = FormWindowState.Minimized Then
                Exit Sub
            End If

            Dim rect As Rectangle = New Rectangle(Me.Left, Me.Top, Me.Width, Me.Height)
            NormalizeRectangleSize(rect)

            FormSizeSettings.Default(Me.Name) = rect
            FormSizeSettings.Default.Save()
        Catch ex As SettingsPropertyNotFoundException
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    Private Sub RestoreWindowState()
        Try
            Dim winSize As Rectangle? = CType(FormSizeSettings.Default(Me.Name), Rectangle?)
            ' Nothing or an empty rectangle leaves the designer's position and size untouched.
            If winSize IsNot Nothing AndAlso Not (winSize.Value.IsEmpty) Then
                ' Value is a copy, so the normalized bounds are taken back from a variable.
                Dim rect As Rectangle = winSize.Value
                NormalizeRectangleSize(rect)
                winSize = rect
                Me.Left = winSize.Value.Left
                Me.Top = winSize.Value.Top
                Me.Width = winSize.Value.Width
                Me.Height = winSize.Value.Height
            End If
        Catch ex As SettingsPropertyNotFoundException
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Raises the size to at least MinimumSize and keeps at least 100 pixels inside the working
    ''' area of the screen holding the top-left point. For example, with a working-area right edge
    ''' of 1920, a left of 1900 becomes 1820.
    ''' </summary>
    Private Sub NormalizeRectangleSize(ByRef rect As Rectangle)
        Dim height As Integer = rect.Height
        Dim width As Integer = rect.Width
        Dim left As Integer = rect.Left
        Dim top As Integer = rect.Top
        If height < Me.MinimumSize.Height Then
            height = Me.MinimumSize.Height
        End If

        If width < Me.MinimumSize.Width Then
            width = Me.MinimumSize.Width
        End If

        ' The form itself is resized here as a side effect, even when called while storing bounds
        ' on close.
        Me.Height = height
        Me.Width = width
        Dim maxFrmRect As Rectangle = Screen.GetWorkingArea(New Point(left, top))

        If left < maxFrmRect.Left Then
            left = maxFrmRect.Left
        End If

        If left + 100 > maxFrmRect.Right Then
            left = maxFrmRect.Right - 100
        End If

        If top < maxFrmRect.Top Then
            top = maxFrmRect.Top
        End If

        If top + 100 > maxFrmRect.Bottom Then
            top = maxFrmRect.Bottom - 100
        End If

        rect.X = left
        rect.Y = top
        rect.Height = height
        rect.Width = width
    End Sub

End Class
End Namespace
