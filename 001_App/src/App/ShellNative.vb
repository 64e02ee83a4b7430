Imports System.Runtime.InteropServices

Namespace App
    Friend NotInheritable Class ShellNative

        'Structure and API function needed to get the System Icon of a particular file
        Private Declare Ansi Function SHGetFileInfo Lib "shell32.dll" (ByVal pszPath As String, ByVal dwFileAttributes As Integer, ByRef psfi As ShellFileInfo, ByVal cbFileInfo As Integer, ByVal uFlags As Integer) As IntPtr

        ''' <summary>
        ''' Sequential layout keeps the fields in the native SHFILEINFO order. The 260 and 80 sizes
        ''' match its display-name and type-name buffers, and Marshal.SizeOf passes the resulting
        ''' size as cbFileInfo.
        ''' </summary>
        <StructLayout(LayoutKind.Sequential)> _
        Private Structure ShellFileInfo
            Friend hIcon As System.IntPtr
            Friend iIcon As Integer
            Friend dwAttributes As Integer
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=NativeMethods.MAX_PATH)> _
            Friend szDisplayName As String
            <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)> _
            Friend szTypeName As String
        End Structure

        Const SHGFI_ICON As Integer = &H100
        Const SHGFI_SMALLICON As Integer = &H1
        Const SHGFI_LARGEICON As Integer = &H0
        Const SHGFI_TYPENAME As Integer = &H400
        Const SHGFI_USEFILEATTRIBUTES As Integer = &H10

        'This method will return the Icon of a file
        Friend Shared Function GetFileIcon(ByVal filePath As String, ByVal useFileAttributes As Boolean) As System.Drawing.Icon
            Dim fileInfo As New ShellFileInfo()

            Try

                'Load file info to psfi reference
                fileInfo.szDisplayName = New String(ChrW(0), NativeMethods.MAX_PATH)
                fileInfo.szTypeName = New String(ChrW(0), 80)

                'check if file should not be accessed by user directly
                If useFileAttributes Then
                    SHGetFileInfo(
                        filePath, 0, fileInfo,
                        Marshal.SizeOf(fileInfo), SHGFI_ICON Or SHGFI_SMALLICON Or SHGFI_USEFILEATTRIBUTES)
                Else
                    SHGetFileInfo(
                        filePath, 0, fileInfo,
                        Marshal.SizeOf(fileInfo), SHGFI_ICON Or SHGFI_SMALLICON)
                End If

                'hIcon will contain the handle to the icon stored in the SHFILEINFO structure.
                'Icon.FromHandle does not own it, so the clone is returned and the handle destroyed.
                Dim icon As System.Drawing.Icon = DirectCast(System.Drawing.Icon.FromHandle(fileInfo.hIcon).Clone(), System.Drawing.Icon)
                ShellIconHelper.DestroyIcon(fileInfo.hIcon)
                Return icon
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        'Returns the Type of a file
        Friend Shared Function GetFileTypeName(ByVal filePath As String) As String
            Try
                Dim typeName As String
                Dim fileInfo As New ShellFileInfo()
                fileInfo.szDisplayName = New String(ChrW(0), NativeMethods.MAX_PATH)
                fileInfo.szTypeName = New String(ChrW(0), 80)
                ' &H80 is FILE_ATTRIBUTE_NORMAL. Together with SHGFI_USEFILEATTRIBUTES, the shell
                ' treats the path as an ordinary file that does not have to exist.
                SHGetFileInfo(
                    filePath, &H80, fileInfo, Marshal.SizeOf(fileInfo),
                    SHGFI_TYPENAME Or SHGFI_USEFILEATTRIBUTES)
                ' Keeps only the text before the first "-". The appended "-" guarantees a match:
                ' "Text Document" gives InStr 14 and keeps all 13 characters, while "A-B" keeps
                ' "A".
                typeName = Left(fileInfo.szTypeName, InStr(fileInfo.szTypeName & "-", "-") - 1)
                Return typeName
            Catch ex As Exception
                Return String.Empty
            End Try
        End Function

    End Class
End Namespace
