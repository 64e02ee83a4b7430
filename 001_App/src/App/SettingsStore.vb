' Keeps a table of string keys and values in memory and moves it to and from an IByteStorage as
' one byte array. Nothing is read until Initialize runs EnsureLoaded, which calls Load once. Load
' passes the stored bytes to SetBytes, which decodes them as UTF-8 and pairs up the fields that
' ParseFields splits out. Save, Flush and Commit all go through WriteData, which stores what
' GetBytes builds with an ArchiveWriter, a key and then its value for each entry.
Imports System.Text
Imports System.Security
Imports System.Security.Cryptography
Namespace App
Friend NotInheritable Class SettingsStore
    ''' <summary>
    ''' The table starts empty and unloaded, and the storage is not touched until Initialize or Load
    ''' is called.
    ''' </summary>
    Public Sub New(byteStorage As IByteStorage)
        Entries = New Hashtable()
        initialized = False
        Storage = byteStorage
    End Sub
    ''' <summary>
    ''' The flag is set only after Load returns, so if Load throws, the next call tries again.
    ''' </summary>
    Private Sub EnsureLoaded()
        If initialized = False Then
            Load()
            initialized = True
        End If
    End Sub
    ''' <summary>
    ''' Save, Flush and Commit never call EnsureLoaded, so a write before loading stores only the
    ''' entries already in memory.
    ''' </summary>
    Public Sub Save()
        WriteData()
    End Sub
    ''' <summary>
    ''' A null from GetBytes becomes a one-byte array, so storage always receives an array, and the
    ''' result is True whenever Storage.WriteData does not throw.
    ''' </summary>
    Friend Function WriteData() As Boolean
        Dim res As Byte() = GetBytes()
        If res Is Nothing Then
            res = New Byte(0) {}
        End If

        If res IsNot Nothing Then
            Storage.WriteData(res)
        End If

        Return True
    End Function
    Friend Sub Load()
        ' A direct call leaves the flag False, so a later EnsureLoaded reads storage again.
        initialized = False
        Dim res As Byte() = Storage.Load()
        ' Null or empty bytes leave the existing Entries unchanged rather than clearing them.
        If Not res Is Nothing Then
            If res.Length > 0 Then
                SetBytes(res)
            End If
        End If
    End Sub
    Friend Sub Flush()
        WriteData()
    End Sub
    Friend Sub Initialize()
        EnsureLoaded()
    End Sub
    Friend Sub Commit()
        WriteData()
    End Sub

    ''' <summary>
    ''' Keys and values alternate in Hashtable enumeration order, and values are flattened with
    ''' ToString, so after a reload every value is a String and any other type is lost.
    ''' </summary>
    Private Function GetBytes() As Byte()
        Dim helper As ArchiveWriter = New ArchiveWriter()
        For Each key As String In Entries.Keys
            helper.WriteEntry(key)
            Dim value = Entries.Item(key)
            Dim valueText As String
            If Not value Is Nothing Then
                valueText = value.ToString()
            Else
                valueText = Nothing
            End If
            helper.WriteEntry(valueText)
        Next key


        Return helper.GetBytes()

    End Function

    Friend Storage As IByteStorage
    Friend Entries As Hashtable
    Private initialized As Boolean

    ''' <summary>
    ''' The field list must have an even count, a key at each even index and its value after it. An
    ''' odd count makes array(i + 1) go out of range, and a repeated key makes Hashtable.Add throw.
    ''' </summary>
    Private Sub SetBytes(data As Byte())

        Entries.Clear()
        If Not data Is Nothing Then
            Dim str = Encoding.UTF8.GetString(data, 0, data.Length)
            Dim array = ParseFields(str)
            Dim i = 0
            While i < array.Count
                Entries.Add(array(i), array(i + 1))
                i += 2
            End While
        End If
    End Sub
    ''' <summary>
    ''' Fields are split on U+03C5, and the scan steps three characters past each one. A U+03C5
    ''' whose character two places earlier is U+03D6 is not a split point; this is checked only when
    ''' it is found past index 3. The scan moves on from it, but the field start stays where it was.
    ''' </summary>
    Friend Shared Function ParseFields(text As String) As ArrayList
        Dim arr As ArrayList = New ArrayList()
        If text Is Nothing OrElse
           text.Length = 0 _
             Then
            Return arr
        End If

        Dim i As Integer = 0
        Dim start As Integer = i
        While i < text.Length
            Dim findChar As Integer = text.IndexOf(ChrW(&H3C5), i)
            ' Text after the last split point becomes the final field. If the text ends right
            ' after a split point, no empty trailing field is added.
            If findChar = -1 Then
                Dim lastStr As String = text.Substring(i, text.Length - i)
                lastStr = PathUtil.TrimLast(lastStr)
                arr.Add(lastStr)
                Exit While
            Else
                If findChar > 3 Then
                    If text.Chars(findChar - 2) = ChrW(&H3D6) Then
                        i = findChar + 3
                        Continue While
                    End If
                End If
                ' A split point right at the field start yields Nothing, so a text that begins
                ' with U+03C5 gives Nothing as its first field.
                If findChar = start Then
                    arr.Add(Nothing)
                Else
                    Dim tmpStr As String = text.Substring(start, findChar - start)
                    tmpStr = PathUtil.TrimLast(tmpStr)
                    ' Skipped separators are turned back into the U+03C5 they stand for.
                    tmpStr = tmpStr.Replace(ArchiveWriter.EscapedSeparator, ChrW(&H3C5))
                    ' A field that is only U+03B5 stands for an empty string, and one that is only
                    ' U+03B6 stands for a literal U+03B5. This keeps empty strings apart from
                    ' Nothing.
                    If tmpStr = ChrW(&H3B5) Then
                        tmpStr = String.Empty
                    ElseIf tmpStr = ChrW(&H3B6) Then
                        tmpStr = ChrW(&H3B5)
                    End If

                    arr.Add(tmpStr)

                End If
                i = findChar + 3
                start = i
            End If
        End While

        Return arr
    End Function

End Class
End Namespace
