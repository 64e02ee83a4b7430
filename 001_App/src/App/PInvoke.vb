' Declares the Win32 calls for listing files and for a named semaphore that can be used as a
' WaitHandle. A search starts with FindFirstFile, which fills a FindData record and returns a
' SafeFindHandle. That handle is passed to FindNextFile for each further entry, and releasing it
' calls FindClose. NamedSemaphore creates the kernel semaphore in its constructor, so inherited
' waits and Release act on one object.
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Runtime.ConstrainedExecution
Imports System.Threading

Namespace App
    Friend NotInheritable Class NativeMethods
        ''' <summary>
        ''' Sizes the inline cFileName buffer that FindData marshals.
        ''' </summary>
        Friend Const MAX_PATH As Integer = 260

        ' FindFirstFile
        <DllImport("kernel32", EntryPoint:="FindFirstFile", CharSet:=CharSet.Auto, SetLastError:=True)> _
        Friend Shared Function FindFirstFile(ByVal lpFileName As String, _
            ByRef lpFindFileData As FindData) _
                As SafeFindHandle
        End Function

        ' FindNextFile
        <DllImport("kernel32", EntryPoint:="FindNextFile", CharSet:=CharSet.Auto, SetLastError:=True)> _
        Friend Shared Function FindNextFile(ByVal hFindFile As SafeFindHandle, _
            ByRef lpFindFileData As FindData) As Boolean
        End Function

        ' FindClose
        <DllImport("kernel32", EntryPoint:="FindClose", SetLastError:=True)> _
        Friend Shared Function FindClose(ByVal hFindFile As IntPtr) As Boolean
        End Function

        Private Sub New()
        End Sub

        ' FindFirstFile callers must use this.
        Friend NotInheritable Class SafeFindHandle
            Inherits Microsoft.Win32.SafeHandles.SafeHandleZeroOrMinusOneIsInvalid

            ''' <summary>
            ''' True marks the handle as owned, so ReleaseHandle closes the search when the handle
            ''' is disposed or finalized.
            ''' </summary>
            Friend Sub New()
                MyBase.New(True)
            End Sub

            ''' <summary>
            ''' Handles that are zero or -1 count as invalid and never reach here, so a failed
            ''' FindFirstFile is not closed; check IsInvalid before calling FindNextFile.
            ''' </summary>
            Protected Overrides Function ReleaseHandle() As Boolean
                Return NativeMethods.FindClose(handle)
            End Function
        End Class

        <StructLayout(LayoutKind.Sequential)> _
        Friend Structure FileTime
            ''' <summary>
            ''' These are the two halves of a 64-bit count of 100-nanosecond intervals; combine them
            ''' as (high &lt;&lt; 32) Or low before converting.
            ''' </summary>
            Friend dwLowDateTime As UInteger
            Friend dwHighDateTime As UInteger
        End Structure

        ''' <summary>
        ''' The field order and CharSet.Auto must match the native layout and the Find declarations,
        ''' or fields are read at wrong offsets.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)> _
        Friend Structure FindData
            Friend dwFileAttributes As FileAttributes
            Friend ftCreationTime As FileTime
            Friend ftLastAccessTime As FileTime
            Friend ftLastWriteTime As FileTime
            ''' <summary>
            ''' The size is nFileSizeHigh * 2^32 + nFileSizeLow; for example, high 1 and low 5 give
            ''' 4294967301 bytes.
            ''' </summary>
            Friend nFileSizeHigh As UInteger
            Friend nFileSizeLow As UInteger
            Friend dwReserved0 As UInteger
            Friend dwReserved1 As UInteger
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=NativeMethods.MAX_PATH)> _
            Friend cFileName As String
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=14)> _
            Friend cAlternateFileName As String
        End Structure
    End Class

End Namespace


Namespace App
    Friend NotInheritable Class NamedSemaphore
        Inherits WaitHandle
        Friend Sub New(ByVal initialCount As Integer, ByVal maximumCount As Integer, ByVal name As String)
            MyBase.New()
            ' The name lets other processes open the same semaphore, and WaitOne on this object
            ' takes one count.
            Me.Handle = CreateSemaphore(IntPtr.Zero, initialCount, maximumCount, name)
        End Sub

        Friend Function Release() As Integer
            Return Release(1)
        End Function
        ''' <summary>
        ''' Returns the count before release; for example, count 2 released by 1 returns 2. Failure,
        ''' such as exceeding maximumCount, throws with the recorded error.
        ''' </summary>
        Friend Function Release(ByVal releaseCount As Integer) As Integer
            Dim previousCount As Integer = 0
            If ReleaseSemaphore(Me.Handle, releaseCount, previousCount) Then
                Return previousCount
            Else
                Throw New System.ComponentModel.Win32Exception()
            End If
        End Function

        <DllImport("kernel32.dll", CharSet:=CharSet.Auto, SetLastError:=True)> _
        Private Shared Function CreateSemaphore( _
            ByVal lpSemaphoreAttributes As IntPtr, _
            ByVal lInitialCount As Integer, _
            ByVal lMaximumCount As Integer, _
            ByVal lpName As String) As IntPtr
        End Function

        <DllImport("kernel32.dll", SetLastError:=True)> _
        Private Shared Function ReleaseSemaphore( _
            ByVal hSemaphore As IntPtr, _
            ByVal lReleaseCount As Integer, _
            ByRef lpPreviousCount As Integer) As Boolean
        End Function

    End Class

End Namespace
