Imports System.Runtime.InteropServices
Imports System.Security

Namespace App
''' <summary>
''' Wraps a native timer-queue timer that invokes a handler when it fires.
''' </summary>
<SuppressUnmanagedCodeSecurity()> _
Friend NotInheritable Class FolderWatcher
    Implements IDisposable

    Private _handle As IntPtr
    Private _callback As ThreadPoolWaitCallback
    Private _callbackHandler As EventHandler
    Friend _lastError As Integer

    ''' <summary>
    ''' Creates the timer.
    ''' </summary>
    ''' <param name="dueTime">The time before the timer first fires.</param>
    ''' <param name="period">The interval between later firings.</param>
    ''' <param name="callback">The handler to be invoked when the timer fires.</param>
    Friend Sub New(dueTime As UInt32, period As UInt32, callback As EventHandler)
        Me._callbackHandler = callback
        ' Kept in a field so the delegate stays alive while the native timer can still call it.
        Me._callback = New ThreadPoolWaitCallback(AddressOf Me.OnTimerElapsed)
        ' The new handle is written into _handle. A period of 0 makes the timer fire only once.
        If Not KernelSemaphore.CreateTimerQueueTimer(_handle, KernelSemaphore.TimerQueue, Me._callback, _
            IntPtr.Zero, dueTime, period, 0UI) _
        Then
            Throw New Exception
        Else
            Me._lastError = Marshal.GetLastWin32Error()
        End If
    End Sub

    ''' <summary>
    ''' Runs on a thread-pool thread, so handlers that touch controls must marshal to the UI thread.
    ''' </summary>
    Private Sub OnTimerElapsed(ByVal parameter As IntPtr, ByVal timerOrWaitFired As Integer)
        If (Not _callbackHandler Is Nothing) Then
            Me._callbackHandler.Invoke(Me, EventArgs.Empty)
        End If

    End Sub

    Private Sub Dispose() Implements IDisposable.Dispose
        ReleaseHandle()
    End Sub

    ''' <summary>
    ''' Deletes the timer.
    ''' </summary>
    Friend Sub ReleaseHandle()
        ' Once the handle is cleared, later calls do nothing.
        If _handle <> IntPtr.Zero Then
            ' A null completion event makes this return without waiting, so a callback already
            ' running may finish afterwards.
            KernelSemaphore.DeleteTimerQueueTimer(IntPtr.Zero, _handle, IntPtr.Zero)
            _handle = IntPtr.Zero
        End If
    End Sub


End Class
End Namespace
