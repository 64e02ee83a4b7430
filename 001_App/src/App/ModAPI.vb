' Interop declarations: a sequentially laid-out pair of a file name and an icon index, and a
' callback delegate taking a pointer and an integer flag.
Imports System.Runtime.InteropServices

Namespace App

    <StructLayout(LayoutKind.Sequential)> _
    Friend Structure ShellFileInfo
        Friend FileName As String
        Friend IconIndex As Integer
    End Structure

    Friend Delegate Sub ThreadPoolWaitCallback(ByVal lpParameter As IntPtr, ByVal TimerOrWaitFired As Integer)

End Namespace
