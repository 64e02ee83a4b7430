' Reads file type data from the registry and loads Windows icons through the shell32 and user32
' native calls declared here. GetExtensionIconMap maps each single-dot extension key to the
' default value of the class key that the extension names. The icon loaders first split a location
' string into a file name and an index with ParseIconLocation. They then extract native icon
' handles, clone them into managed Icon objects and destroy the handles, so the returned icons do
' not depend on native memory the caller must free. Errors are written to Trace before they are
' rethrown or wrapped.
Imports System.IO
Imports System.Runtime.InteropServices
Imports Microsoft.WindowsAPICodePack.Shell
Imports Microsoft.WindowsAPICodePack.Taskbar
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports System.Drawing.Drawing2D
Namespace App
Friend NotInheritable Class ShellIconHelper
    ''' <summary>
    ''' Fills up to nIcons handles into the large and small arrays and returns how many icons it
    ''' extracted. Each handle it returns must later be freed with DestroyIcon.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("shell32.dll", EntryPoint:="ExtractIconEx", CharSet:=System.Runtime.InteropServices.CharSet.Auto)>
    Private Shared Function ExtractIconEx(lpszFile As String,
                                          nIconIndex As Integer,
                                          phiconLarge As IntPtr(),
                                          phiconSmall As IntPtr(),
                                          nIcons As UInteger) As UInteger
    End Function
    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="DestroyIcon", SetLastError:=True)>
    Friend Shared Function DestroyIcon(hIcon As IntPtr) As Integer
    End Function
    <System.Runtime.InteropServices.DllImport("shell32.dll", EntryPoint:="ExtractIcon", CharSet:=System.Runtime.InteropServices.CharSet.Auto)>
    Private Shared Function ExtractIcon(hInst As Integer,
                                        lpszExeFileName As String,
                                        nIconIndex As Integer) As IntPtr
    End Function
    ''' <summary>
    ''' Scans every top-level key under HKEY_CLASSES_ROOT and keeps only the extension keys. Each
    ''' kept key is followed to the class key named by its default value.
    ''' </summary>
    Friend Shared Function GetExtensionIconMap() As Hashtable
        Try

            Dim root As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.ClassesRoot
            Dim subKeyNames As String() = root.GetSubKeyNames()
            Dim hashTable As Hashtable = New Hashtable()
            Dim i As Integer
            For i = 0 To subKeyNames.Length - 1
                Dim subKeyName As String = subKeyNames(i)
                If Not String.IsNullOrEmpty(subKeyName) Then
                    Dim dotIndex As Integer = subKeyName.LastIndexOf(".")
                    ' LastIndexOf returning 0 means the only dot is the first character, so ".txt"
                    ' is kept while ".tar.gz" (last dot at 4) and "txtfile" (-1) are skipped.
                    If dotIndex = 0 Then
                        Using r As Microsoft.Win32.RegistryKey = root.OpenSubKey(subKeyName)
                        If Not r Is Nothing Then
                            Dim defaultString As Object = r.GetValue("")
                            If Not defaultString Is Nothing Then
                                Dim defaultName As String = defaultString.ToString()

                                ' For ".txt" with default "txtfile", the stored value is the
                                ' default value of the "txtfile" key. Extensions whose class key
                                ' or default value is missing get no entry in the map.
                                Dim iconPart As Microsoft.Win32.RegistryKey = root.OpenSubKey(defaultName)
                                If Not iconPart Is Nothing Then

                                    Dim iconString As Object = iconPart.GetValue("")
                                    If Not iconString Is Nothing Then
                                        Dim s As String = Replace(iconString.ToString(), "", "")
                                        hashTable(subKeyName) = s
                                    End If
                                    ' This key is opened outside the Using block, so it is closed
                                    ' here by hand.
                                    iconPart.Close()
                                End If
                            End If
                        End If
                        End Using
                    End If
                End If
            Next i
            root.Close()
            Return hashTable
        Catch ex As Exception
            Trace.WriteLine(ex)
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Passes the parsed file name and index to ExtractIcon with an instance handle of 0, then
    ''' destroys the native handle once the clone has been made.
    ''' </summary>
    Friend Shared Function LoadIcon(file As String) As Icon
        Try
            Dim iconLocation = ParseIconLocation(file)
            Dim iconHandle = ExtractIcon(0, iconLocation.FileName, iconLocation.IconIndex)

            ' The clone keeps the icon usable once the handle it was made from is destroyed.
            Dim resultIcon = DirectCast(Icon.FromHandle(iconHandle).Clone(), Icon)
            DestroyIcon(iconHandle)
            Return resultIcon
        Catch ex As Exception
            Trace.WriteLine(ex)
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Always extracts the icon at index 0 of the file, whatever index ParseIconLocation read. Each
    ''' one-element array receives at most one handle.
    ''' </summary>
    Friend Shared Function LoadIcon(file As String, getSmallIcon As Boolean) As Icon

        Dim extractedCount As UInteger = 0UI
        Dim otherIcons As IntPtr() = New IntPtr(0) {}
        Dim requestedIcons As IntPtr() = New IntPtr(0) {}
        Try
            Dim iconLocation As ShellFileInfo = ParseIconLocation(file)
            ' The flag decides whether requestedIcons sits in the large or the small position. The
            ' other size goes into otherIcons, so that it can be freed as well.
            If getSmallIcon Then

                extractedCount = ExtractIconEx(iconLocation.FileName, 0, otherIcons, requestedIcons, 1UI)

            Else
                extractedCount = ExtractIconEx(iconLocation.FileName, 0, requestedIcons, otherIcons, 1UI)

            End If
            ' Nothing is returned when no icon was extracted or when the requested size came back
            ' as a zero handle.
            If extractedCount > 0UI Then
                If requestedIcons(0) <> IntPtr.Zero Then
                    Dim resultIcon As System.Drawing.Icon = DirectCast(Icon.FromHandle(requestedIcons(0)).Clone(), System.Drawing.Icon)
                    Return resultIcon
                End If
            End If
            Return Nothing
        Catch ex As Exception
            Trace.WriteLine(ex)
            Throw New Exception("getSmallIcon error", ex)
        Finally
            'release buffer
            Dim iconHandle As IntPtr
            ' Both arrays are freed on every path, including after a successful return, which is
            ' safe because only the clone is handed out.
            For Each iconHandle In requestedIcons
                If iconHandle <> IntPtr.Zero Then
                    DestroyIcon(iconHandle)
                End If
            Next iconHandle
            For Each iconHandle In otherIcons
                If iconHandle <> IntPtr.Zero Then
                    DestroyIcon(iconHandle)
                End If
            Next iconHandle
        End Try
    End Function
    ''' <summary>
    ''' Splits "path index" at the last space, so "C:\app.exe 3" gives "C:\app.exe" and 3. For a
    ''' null or empty input, the new ShellFileInfo is returned with neither field set here.
    ''' </summary>
    Protected Shared Function ParseIconLocation(file As String) As ShellFileInfo
        Dim fileAndIconIndex As New ShellFileInfo()
        If String.IsNullOrEmpty(file) Then
            Return fileAndIconIndex
        End If
        Dim fileName As String = String.Empty
        Dim iconIndex As Integer = 0
        Dim iconStr As String = String.Empty

        '(空格)下标(空格)图像文件
        Dim charPos As Integer = file.LastIndexOf(" ")
        ' The test is greater than zero, so a string whose only space is at position 0 is taken
        ' whole as the file name.
        If charPos > 0 Then
            fileName = file.Substring(0, charPos)
            iconStr = file.Substring(charPos + 1)
        Else
            fileName = file
        End If
        If Not String.IsNullOrEmpty(iconStr) Then
            ' Text after the last space that is not a number, such as in
            ' "C:\Program Files\app.exe", is part of the file name.
            If Not Integer.TryParse(iconStr, iconIndex) Then
                fileName = file
            End If

            ' Negative indexes are clamped, so "C:\app.exe -2" gives index 0. A failed TryParse
            ' also leaves the index at 0.
            If iconIndex < 1 Then
                iconIndex = 0
            End If
        End If
        fileAndIconIndex.FileName = fileName
        fileAndIconIndex.IconIndex = iconIndex
        Return fileAndIconIndex
    End Function
End Class
End Namespace
