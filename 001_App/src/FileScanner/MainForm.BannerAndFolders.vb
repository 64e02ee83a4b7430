' Backs the main form's banner area and its two folder grids. UpdateBanner copies the settings
' that AppState.Banner loads onto BannerPicture. EnsureBannerLoaded starts a BannerDownloader at
' most once, and its DownloadCompleted handler calls UpdateBanner again. Folder buttons get a path
' from a folder dialog or from the focused grid row and pass it to list methods. AddScanFolder and
' AddFolder edit AppState.FoldersToScan.Items, save it, then call RefreshGrids to rebind
' FoldersGrid and FilesGrid.
Imports System.IO
Imports Microsoft.WindowsAPICodePack.Dialogs
Imports App

Namespace FileScanner
    Partial Friend NotInheritable Class MainForm
        Inherits BaseForm

        ''' <summary>
        ''' Everything except the final Else depends on b.Load(showBanner) returning True; otherwise
        ''' only BannerLayoutItem visibility changes and earlier picture settings are left as they
        ''' were.
        ''' </summary>
        Public Sub UpdateBanner(ByVal showBanner As Boolean)
            Dim b As Banner = AppState.Banner

            If b.Load(showBanner) Then

                ' The path must pass a length check and exist on disk before LoadAsync runs;
                ' otherwise Image is cleared so an earlier banner does not stay on screen.
                If Len(b.ImagePathName) > EmbeddedData.ReadInt32(5700) AndAlso File.Exists(b.ImagePathName) Then
                    BannerPicture.LoadAsync(b.ImagePathName)
                Else
                    BannerPicture.Image = Nothing
                End If

                If Len(b.ImageAlignment) > EmbeddedData.ReadInt32(5704) Then
                    Dim Align As String = b.ImageAlignment
                    ' The third String.Compare argument is ignoreCase; three StringTable entries
                    ' are tried in turn, and any other text falls to the last Else.
                    If String.Compare(Align, StringTable.ReadString(305), EmbeddedData.ReadInt32(5708) <> 0) = EmbeddedData.ReadInt32(5712) Then
                        BannerPicture.Properties.PictureAlignment = CType(EmbeddedData.ReadInt32(5716), ContentAlignment)
                    ElseIf String.Compare(Align, StringTable.ReadString(327), EmbeddedData.ReadInt32(5720) <> 0) = EmbeddedData.ReadInt32(5724) Then
                        BannerPicture.Properties.PictureAlignment = CType(EmbeddedData.ReadInt32(5728), ContentAlignment)
                    ElseIf String.Compare(Align, StringTable.ReadString(314), EmbeddedData.ReadInt32(5732) <> 0) = EmbeddedData.ReadInt32(5736) Then
                        BannerPicture.Properties.PictureAlignment = CType(EmbeddedData.ReadInt32(5740), ContentAlignment)
                    Else
                        BannerPicture.Properties.PictureAlignment = CType(EmbeddedData.ReadInt32(5744), ContentAlignment)
                    End If
                Else
                    ' Alignment text that fails the length check gets its own stored alignment,
                    ' separate from the unmatched-text case above.
                    BannerPicture.Properties.PictureAlignment = CType(EmbeddedData.ReadInt32(5748), ContentAlignment)
                End If

                ' This flag is changed only when a gradient image loads, and it decides below
                ' whether b.BackgroundColor is applied or the colour is reset.
                Dim IsEmpty As Boolean = EmbeddedData.ReadInt32(5752) <> 0
                If Len(b.BackgroundImagePathName) > EmbeddedData.ReadInt32(5756) AndAlso File.Exists(b.BackgroundImagePathName) Then
                    Dim Gradient As Image = Nothing
                    ' Image.FromFile raises an exception for an unreadable or non-image file, and
                    ' there is no Try here, so that exception leaves UpdateBanner.
                    Gradient = Image.FromFile(b.BackgroundImagePathName)
                    If Gradient IsNot Nothing Then
                        BannerPicture.BackgroundImageLayout = CType(EmbeddedData.ReadInt32(5760), ImageLayout)
                        BannerPicture.BackgroundImage = Gradient
                        ' A transparent BackColor lets the background image show behind the banner
                        ' picture.
                        BannerPicture.BackColor = Color.Transparent
                        IsEmpty = EmbeddedData.ReadInt32(5764) <> 0
                    Else
                        BannerPicture.BackgroundImage = Nothing
                    End If
                End If

                If IsEmpty = False AndAlso Len(b.BackgroundColor) > EmbeddedData.ReadInt32(5768) Then
                    ' c starts as Color.Empty; if FromHtml throws on malformed colour text, the
                    ' exception is swallowed, c stays empty and BackColor is left unchanged.
                    Dim c As Color = New Color()
                    Try
                        c = ColorTranslator.FromHtml(b.BackgroundColor)
                    Catch ex As Exception
                    End Try
                    If Not c.IsEmpty Then
                        BannerPicture.BackColor = c
                    End If
                Else
                    BannerPicture.BackColor = SystemColors.Control
                End If

                If Len(b.ImageText) > EmbeddedData.ReadInt32(5772) Then
                    ' NullText is displayed while no Image is set; its text first goes through
                    ' ReplaceStrVars with the values from GetAddInfo.
                    BannerPicture.Properties.NullText = TextConverter.ReplaceStrVars(TextConverter.GetAddInfo(), b.ImageText)
                Else
                    BannerPicture.Properties.NullText = String.Empty
                End If

                ' BannerUrl is only ever overwritten here, never cleared, so when the new URL
                ' fails the check, OnBannerClicked can still open the previous one.
                If Len(b.Url) > EmbeddedData.ReadInt32(5776) Then
                    BannerUrl = b.Url
                    BannerPicture.ToolTip = b.Url
                Else
                    BannerPicture.ToolTip = String.Empty
                End If
            Else
                BannerLayoutItem.Visibility = CType(EmbeddedData.ReadInt32(5780), DevExpress.XtraLayout.Utils.LayoutVisibility)
            End If

        End Sub

        ''' <summary>
        ''' IsBannerLoaded is set before StartDownload, so repeat calls made while a download is
        ''' running do not create a second downloader.
        ''' </summary>
        Private Sub EnsureBannerLoaded()
            If IsBannerLoaded Then Exit Sub
            ' The sponsor text is trimmed first; when its length equals the stored value, no
            ' download starts.
            If Len(SponsorInfo.LoadSponsorText().Trim()) = EmbeddedData.ReadInt32(5784) Then Exit Sub
            BannerDownload = New BannerDownloader()
            IsBannerLoaded = EmbeddedData.ReadInt32(5788) <> 0
            BannerDownload.StartDownload()
        End Sub

        Private Sub OnBannerClicked(ByVal sender As Object, ByVal e As System.EventArgs)
            If Len(BannerUrl) > EmbeddedData.ReadInt32(5792) Then
                Dim target As Uri = Nothing
                ' Only absolute http or https URLs reach Process.Start; any other scheme, or a
                ' relative string, makes the click do nothing.
                If Uri.TryCreate(BannerUrl, UriKind.Absolute, target) AndAlso (target.Scheme = Uri.UriSchemeHttp OrElse target.Scheme = Uri.UriSchemeHttps) Then
                    Process.Start(BannerUrl)
                End If
            End If
        End Sub

        ''' <summary>
        ''' The success argument is not read, so UpdateBanner runs whether or not the download
        ''' succeeded.
        ''' </summary>
        Private Sub BannerDownload_DownloadCompleted(ByVal success As Boolean) Handles BannerDownload.DownloadCompleted
            UpdateBanner(EmbeddedData.ReadInt32(5796) <> 0)
            IsBannerLoaded = EmbeddedData.ReadInt32(5800) <> 0
        End Sub

        Private Sub AddFolderButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim FilePath As String = String.Empty
            ' CommonOpenFileDialog depends on the newer shell; where IsPlatformSupported is False,
            ' FolderBrowserDialog is used instead. Both dialogs are disposed after use, and their
            ' results are compared as Integers with stored values.
            If CommonFileDialog.IsPlatformSupported Then
                Dim FileDialog As CommonOpenFileDialog = New CommonOpenFileDialog()
                FileDialog.IsFolderPicker = EmbeddedData.ReadInt32(5804) <> 0
                FileDialog.AddToMostRecentlyUsedList = EmbeddedData.ReadInt32(5808) <> 0
                FileDialog.EnsurePathExists = EmbeddedData.ReadInt32(5812) <> 0

                If CInt(FileDialog.ShowDialog()) = EmbeddedData.ReadInt32(5816) Then
                    FilePath = FileDialog.FileName
                End If
                FileDialog.Dispose()
            Else
                Dim FolderDialog As FolderBrowserDialog = New FolderBrowserDialog()

                If CInt(FolderDialog.ShowDialog()) = EmbeddedData.ReadInt32(5820) Then
                    FilePath = FolderDialog.SelectedPath
                End If
                FolderDialog.Dispose()
            End If

            ' A cancelled dialog leaves FilePath as String.Empty, so this length check decides
            ' whether AddScanFolder is called.
            If Len(FilePath) > EmbeddedData.ReadInt32(5824) Then
                AddScanFolder(FilePath)
            End If
        End Sub

        Private Sub DeleteFolderButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            ' The row handle is checked against a stored bound before being read, because
            ' DevExpress uses negative handles for rows that are not data rows.
            Dim rc As Integer = FoldersToScanGridView.FocusedRowHandle
            If rc >= EmbeddedData.ReadInt32(5828) Then
                Dim FilePath As String = CStr(FoldersToScanGridView.GetRowCellValue(rc, FolderPathColumn))
                If Len(FilePath) > EmbeddedData.ReadInt32(5832) Then
                    ' AddFolder removes the matching entry from FoldersToScan.Items; it does not
                    ' add one.
                    AddFolder(FilePath)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Same dialog flow as AddFolderButton_Click, but the chosen path goes to AddFolderToScan.
        ''' </summary>
        Private Sub AddFolderToExcludeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            Dim FilePath As String = String.Empty
            If CommonFileDialog.IsPlatformSupported Then
                Dim FileDialog As CommonOpenFileDialog = New CommonOpenFileDialog()
                FileDialog.IsFolderPicker = EmbeddedData.ReadInt32(5836) <> 0
                FileDialog.AddToMostRecentlyUsedList = EmbeddedData.ReadInt32(5840) <> 0
                FileDialog.EnsurePathExists = EmbeddedData.ReadInt32(5844) <> 0

                If CInt(FileDialog.ShowDialog()) = EmbeddedData.ReadInt32(5848) Then
                    FilePath = FileDialog.FileName
                End If
                FileDialog.Dispose()
            Else
                Dim FolderDialog As FolderBrowserDialog = New FolderBrowserDialog()

                If CInt(FolderDialog.ShowDialog()) = EmbeddedData.ReadInt32(5852) Then
                    FilePath = FolderDialog.SelectedPath
                End If
                FolderDialog.Dispose()
            End If

            If Len(FilePath) > EmbeddedData.ReadInt32(5856) Then
                AddFolderToScan(FilePath)
            End If
        End Sub

        Private Sub DeleteFolderToExcludeButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
            ' FilesView shows the grid that RefreshGrids binds to
            ' AppState.FoldersToScan.ExcludedFolders, and the path is read from FilePathColumn.
            Dim rc As Integer = FilesView.FocusedRowHandle
            If rc >= EmbeddedData.ReadInt32(5860) Then
                Dim FilePath As String = CStr(FilesView.GetRowCellValue(rc, FilePathColumn))
                If Len(FilePath) > EmbeddedData.ReadInt32(5864) Then
                    RemoveFolderToScan(FilePath)
                End If
            End If
        End Sub

        ''' <summary>
        ''' There is no duplicate check, so adding the same path twice creates two entries. The list
        ''' is saved before RefreshGrids reloads it.
        ''' </summary>
        Public Sub AddScanFolder(ByVal folderName As String)
            If Len(folderName) > EmbeddedData.ReadInt32(5868) Then
                Dim item As FolderToScan = New FolderToScan()
                item.FolderName = folderName
                AppState.FoldersToScan.Items.Add(item)
                AppState.FoldersToScan.Save()
                RefreshGrids(EmbeddedData.ReadInt32(5872) <> 0)
            End If
        End Sub

        Public Sub AddFolder(ByVal folderName As String)
            ' Find returns only the first entry whose FolderName matches exactly, so only one
            ' duplicate is removed per call.
            AppState.FoldersToScan.Items.Remove(AppState.FoldersToScan.Items.Find(Function(fs) fs.FolderName = folderName))
            AppState.FoldersToScan.Save()
            RefreshGrids(EmbeddedData.ReadInt32(5876) <> 0)
        End Sub

        ''' <summary>
        ''' Load(reload) runs first so Items and ExcludedFolders are current before binding. Each
        ''' DataSource is set once while it is Nothing, and set again with RefreshData when reload
        ''' is True, so a replaced list object reaches the grid.
        ''' </summary>
        Public Sub RefreshGrids(ByVal reload As Boolean)
            AppState.FoldersToScan.Load(reload)
            If FoldersGrid.DataSource Is Nothing Then
                FoldersGrid.DataSource = AppState.FoldersToScan.Items
            End If
            If reload Then
                FoldersGrid.DataSource = AppState.FoldersToScan.Items
                FoldersToScanGridView.RefreshData()
            End If
            If FilesGrid.DataSource Is Nothing Then
                FilesGrid.DataSource = AppState.FoldersToScan.ExcludedFolders
            End If
            If reload Then
                FilesGrid.DataSource = AppState.FoldersToScan.ExcludedFolders
                FilesView.RefreshData()
            End If
        End Sub

    End Class
End Namespace
