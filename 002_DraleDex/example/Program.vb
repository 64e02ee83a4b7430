''' <summary>
''' A row of the example grid.
''' </summary>
Public Class ExampleRow
    Public Property Name As String
    Public Property Extension As String
    Public Property Size As Integer
End Class

''' <summary>
''' Shows a GridFilterControl with a few rows bound to its grid, above a HelpDocReader that loads a
''' small HTML page written to the temp folder.
''' </summary>
Module Program

    Sub Main()
        Application.EnableVisualStyles()
        Dim exampleForm As New Form()
        exampleForm.Text = "DraleDex example"
        exampleForm.Size = New Size(900, 700)

        Dim gridFilter As New DraleDex.GridFilterControl()
        gridFilter.Dock = DockStyle.Fill
        gridFilter.GridControl.DataSource = New List(Of ExampleRow) From {
            New ExampleRow With {.Name = "report", .Extension = ".docx", .Size = 48213},
            New ExampleRow With {.Name = "budget", .Extension = ".xlsx", .Size = 20377},
            New ExampleRow With {.Name = "holiday", .Extension = ".jpg", .Size = 1583020},
            New ExampleRow With {.Name = "notes", .Extension = ".txt", .Size = 912}}

        Dim helpPage As String = Path.Combine(Path.GetTempPath(), "DraleDexExample.html")
        File.WriteAllText(helpPage, "<html><body><h1>DraleDex example</h1><p>This page was loaded by the HelpDocReader.</p></body></html>")
        Dim docReader As New DraleDex.HelpDocReader()
        docReader.Dock = DockStyle.Bottom
        docReader.Height = 260

        exampleForm.Controls.Add(gridFilter)
        exampleForm.Controls.Add(docReader)
        AddHandler exampleForm.Shown, Sub()
                                          docReader.LoadHelpDocument(helpPage)
                                          docReader.UpdateToolBar()
                                      End Sub
        Application.Run(exampleForm)
    End Sub

End Module
