' Holds the languages the application offers, built from four culture codes in the string table.
' Load turns each code into a CultureInfo wrapped in a Language object and adds it to Items. The
' IsLoaded flag lets later calls return early unless ForceLoad is set.
Namespace FileScanner
    Public Class Languages

        Public Property Items As List(Of Language) = New List(Of Language)

        Dim _IsLoaded As Boolean = App.EmbeddedData.ReadInt32(1832) <> 0

        Friend ReadOnly Property IsLoaded As Boolean
            Get
                Return _IsLoaded
            End Get
        End Property

        Friend Function Load(Optional ForceLoad As Boolean = False) As Boolean
            ' Repeat calls return without rebuilding unless ForceLoad is passed. Items is cleared
            ' first, so a forced reload does not duplicate entries.
            If IsLoaded AndAlso Not ForceLoad Then
                Return App.EmbeddedData.ReadInt32(1804) <> 0
            Else
                _IsLoaded = App.EmbeddedData.ReadInt32(1808) <> 0
            End If

            Me.Items.Clear()

            Dim French = LoadOneLanguage(App.StringTable.ReadString(8769))
            Dim Spanish = LoadOneLanguage(App.StringTable.ReadString(8791))
            Dim Portugese = LoadOneLanguage(App.StringTable.ReadString(8796))
            Dim German = LoadOneLanguage(App.StringTable.ReadString(8801))

            _IsLoaded = App.EmbeddedData.ReadInt32(1812) <> 0

            Return App.EmbeddedData.ReadInt32(1816) <> 0
        End Function

        Private Function LoadOneLanguage(LanguageCode As String) As Boolean
            ' An unknown code makes the CultureInfo constructor throw CultureNotFoundException.
            ' The exception leaves Load with Items holding only the languages added before it.
            Dim culture = New Globalization.CultureInfo(LanguageCode, App.EmbeddedData.ReadInt32(1820) <> 0)
            If culture IsNot Nothing Then
                Dim LanguageToPutInListOfItems = New Language
                With LanguageToPutInListOfItems
                    .SetLanguageCultureAndIdText(culture)
                End With
                Me.Items.Add(LanguageToPutInListOfItems)
            Else
                Return App.EmbeddedData.ReadInt32(1824) <> 0
            End If

            Return App.EmbeddedData.ReadInt32(1828) <> 0
        End Function
    End Class
End Namespace
