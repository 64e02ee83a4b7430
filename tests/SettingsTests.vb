Imports System.Drawing

' The forms of these tests (and of the other test classes) share WinForms and FormSizeSettings,
' which do not take tests running side by side.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The settings store over its file, and BaseForm keeping a form's bounds in FormSizeSettings.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub SettingsStoreGivesBackTheEntriesItSaved()
        Dim file As String = Path.GetTempFileName()
        Try
            Dim store As New App.SettingsStore(New App.FileByteStorage(file))
            store.Entries("Skin") = "Office 2010 Silver"
            store.Entries("NoValue") = Nothing
            store.Entries("Empty") = String.Empty
            store.Entries("Greek") = "a" & ChrW(&H3C5) & "b"
            store.Save()

            Dim loaded As New App.SettingsStore(New App.FileByteStorage(file))
            loaded.Initialize()
            Assert.Equal(4, loaded.Entries.Count)
            For Each key As String In store.Entries.Keys
                Assert.True(loaded.Entries.ContainsKey(key), key)
                Assert.Equal(store.Entries(key), loaded.Entries(key))
            Next
        Finally
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub FormReopensWithTheBoundsItWasClosedWith()
        Dim closedAt As New Rectangle(150, 120, 420, 330)
        Using form As New FileScanner.PreviewForm()
            form.StartPosition = FormStartPosition.Manual
            form.Show()
            form.Bounds = closedAt
            form.Close()
        End Using
        Using form As New FileScanner.PreviewForm()
            form.StartPosition = FormStartPosition.Manual
            form.Show()
            Assert.Equal(closedAt, form.Bounds)
            form.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Stored bounds below the minimum size or off the screen reopen at the minimum size, inside
    ''' the working area and at least 100 pixels from its right and bottom edges.
    ''' </summary>
    <Theory>
    <InlineData(5000, 5000)>
    <InlineData(-5000, -5000)>
    Public Sub RestoredBoundsKeepTheMinimumSizeAndStayOnScreen(left As Integer, top As Integer)
        Dim area As Rectangle = Screen.GetWorkingArea(New Point(left, top))
        FileScanner.FormSizeSettings.Default("PreviewForm") = New Rectangle(left, top, 50, 40)
        Using form As New FileScanner.PreviewForm()
            form.StartPosition = FormStartPosition.Manual
            form.MinimumSize = New Size(200, 150)
            form.Show()
            Dim expectedLeft As Integer = If(left > 0, area.Right - 100, area.Left)
            Dim expectedTop As Integer = If(top > 0, area.Bottom - 100, area.Top)
            Assert.Equal(New Rectangle(expectedLeft, expectedTop, 200, 150), form.Bounds)
            form.Close()
        End Using
    End Sub
End Class
