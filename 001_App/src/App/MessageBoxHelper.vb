' Wraps MessageBox.Show so every dialog carries the application title as its caption, and the two
' question helpers turn the clicked button into a Boolean so callers never handle DialogResult.
Namespace App
Friend Module MessageBoxHelper


    Friend Sub ShowError(ByVal strMessage As String)
        MessageBox.Show(strMessage, My.Application.Info.Title, _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Friend Sub ShowInfo(ByVal strMessage As String)
        MessageBox.Show(strMessage, My.Application.Info.Title, _
                        MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Friend Function AskYesNo(ByVal strMessage As String) As Boolean
        Dim dr As DialogResult = MessageBox.Show(strMessage, My.Application.Info.Title, _
                                  MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
        ' Any result other than Yes, such as closing the box, gives False.
        If dr = System.Windows.Forms.DialogResult.Yes Then
            Return True
        Else
            Return False
        End If
    End Function

    Friend Function AskConfirmation(ByVal strMessage As String) As Boolean
        Dim dr As DialogResult = MessageBox.Show(strMessage, My.Application.Info.Title, _
                                  MessageBoxButtons.RetryCancel, MessageBoxIcon.Error)
        If dr = System.Windows.Forms.DialogResult.Retry Then
            Return True
        Else
            Return False
        End If
    End Function


End Module
End Namespace
