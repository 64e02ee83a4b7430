Imports System.Runtime.InteropServices

Namespace App
''' <summary>
''' kernel32's timer-queue functions, used by FolderWatcher. TimerQueue stays IntPtr.Zero, which
''' names the process's default timer queue.
''' </summary>
Friend NotInheritable Class KernelSemaphore

    Friend Shared TimerQueue As IntPtr = IntPtr.Zero

    <DllImport("kernel32.dll", SetLastError:=True)>
    Friend Shared Function CreateTimerQueueTimer(ByRef phNewTimer As IntPtr, ByVal timerQueue As IntPtr, ByVal callback As ThreadPoolWaitCallback, ByVal parameter As IntPtr, ByVal dueTime As UInteger, ByVal period As UInteger, ByVal flags As UInteger) As Boolean
    End Function

    <DllImport("kernel32.dll", SetLastError:=True)>
    Friend Shared Function DeleteTimerQueueTimer(ByVal timerQueue As IntPtr, ByVal timer As IntPtr, ByVal completionEvent As IntPtr) As Boolean
    End Function

End Class
End Namespace
