' Finds and creates the application's folders, rescales images, opens a per-user registry key, and
' defines an exception that carries only a message. Each folder getter builds a path from a system
' special folder, or from the executable's folder, plus the assembly's company and product names.
' If the folder is missing, the getter creates it, then returns the path. The subfolder getters
' call their parent getter first, so the parent path already exists.
Imports System.IO

Namespace App
Friend Module AppPaths

    Friend Function GetAppDirectory() As String
        Return My.Application.Info.DirectoryPath
    End Function

    Friend Function GetAppDataDirectory() As String
        ' The result is ApplicationData\Company\Product\Data, and CreateDirectory also creates any
        ' missing intermediate folders.
        Dim folder As String = Path.Combine(Path.Combine(Path.Combine(System.Environment.GetFolderPath( _
            System.Environment.SpecialFolder.ApplicationData) _
            , My.Application.Info.CompanyName), My.Application.Info.ProductName), "Data")
        If Not Directory.Exists(folder) Then
            Directory.CreateDirectory(folder)
        End If
        Return folder
    End Function

    Friend Function GetAppSubdirectory() As String
        ' The Log folder sits beside the executable, so creating it needs write access to the
        ' install directory.
        Dim folder As String = Path.Combine(GetAppDirectory(), "Log")
        If Not Directory.Exists(folder) Then
            Directory.CreateDirectory(folder)
        End If
        Return folder
    End Function

    Friend Function GetCommonAppDataDirectory() As String
        Dim folder As String = Path.Combine(Path.Combine(System.Environment.GetFolderPath( _
            System.Environment.SpecialFolder.CommonApplicationData) _
            , My.Application.Info.CompanyName), My.Application.Info.ProductName)
        If Not Directory.Exists(folder) Then
            Directory.CreateDirectory(folder)
        End If
        Return folder
    End Function

    Friend Function GetCommonAppSubdirectory() As String
        Dim folder As String = Path.Combine(GetCommonAppDataDirectory(), "Config")
        If Not Directory.Exists(folder) Then
            Directory.CreateDirectory(folder)
        End If
        Return folder
    End Function

    ''' <summary>
    ''' When FixedSize is True, one scale factor keeps the aspect ratio and fits the image inside
    ''' ImgSize. Otherwise the image is stretched to exactly ImgSize.
    ''' </summary>
    Friend Function ResizeImage(ByVal Img As Image, ByVal ImgSize As Size, Optional ByVal FixedSize As Boolean = True) As Image
        Dim newWidth As Integer
        Dim newHeight As Integer
        If FixedSize Then
            Dim imgHeight As Integer = Img.Height
            Dim imgWidth As Integer = Img.Width
            Dim thumbHeight As Single = ImgSize.Height
            Dim thumbWidth As Single = ImgSize.Width
            Dim scaleWidth As Single = (thumbWidth / imgWidth)
            Dim scaleHeight As Single = (thumbHeight / imgHeight)
            ' The smaller ratio wins: 800x400 into 200x200 gives 0.25 and 0.5, so the result is
            ' 200x100.
            Dim scale As Single = If((scaleHeight < scaleWidth), scaleHeight, scaleWidth)
            newWidth = CInt((imgWidth * scale))
            newHeight = CInt((imgHeight * scale))
        Else
            newWidth = ImgSize.Width
            newHeight = ImgSize.Height
        End If
        ' The caller owns the new bitmap and should dispose it, and Img is left unchanged.
        Dim newImg As Image = New Bitmap(newWidth, newHeight)
        Using graph As Graphics = System.Drawing.Graphics.FromImage(newImg)
            graph.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            graph.DrawImage(Img, 0, 0, newWidth, newHeight)
        End Using
        Return newImg
    End Function

    Friend Function GetCurrentUserRegistryKey() As Microsoft.Win32.RegistryKey
        ' The key is first opened read-only only to test that it exists. After that handle is
        ' closed, the key is reopened writable, and the caller must close the returned key.
        Dim existingKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\FileScanner")
        If existingKey Is Nothing Then
            Dim skey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\FileScanner")
            skey.Close()
        Else
            existingKey.Close()
        End If
        Return Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\FileScanner", True)
    End Function

End Module
Friend NotInheritable Class ScannerException
    Inherits Exception

    Public Sub New( _
       ByVal msg As String)
        MyBase.New(msg)
    End Sub

End Class
End Namespace
