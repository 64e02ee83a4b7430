Namespace FileScanner
Public Class FoundFiles
    Implements IDisposable

    Public Property Items As List(Of FoundFile) = New List(Of FoundFile)

    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' This guard makes repeated Dispose calls do nothing.
        If Not Me.disposedValue Then
            If disposing Then
                ' Cleanup only empties the list; Items stays non-null, so reads after disposal see
                ' zero items.
                Me.Items.Clear()
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
End Namespace
