Imports System.Text

Namespace App
''' <summary>
''' Writes the fields that SettingsStore.ParseFields reads: each field ends with a mark character
''' (removed again by PathUtil.TrimLast) and a three-character separator starting with U+03C5.
''' </summary>
Friend NotInheritable Class ArchiveWriter
    Friend Const FieldMark As String = " "
    Friend Const Separator As String = ChrW(&H3C5) & vbCrLf
    ''' <summary>
    ''' U+03C5 inside a field: U+03D6 two characters before it makes ParseFields skip it.
    ''' </summary>
    Friend Const EscapedSeparator As String = ChrW(&H3D6) & FieldMark & Separator

    Private ReadOnly _text As New StringBuilder()

    ''' <summary>
    ''' Nothing is written as a bare separator, an empty string as U+03B5 and a lone U+03B5 as
    ''' U+03B6.
    ''' </summary>
    Friend Sub WriteEntry(value As String)
        If value IsNot Nothing Then
            If value.Length = 0 Then
                value = ChrW(&H3B5)
            ElseIf value = ChrW(&H3B5) Then
                value = ChrW(&H3B6)
            End If
            _text.Append(value.Replace(ChrW(&H3C5), EscapedSeparator)).Append(FieldMark)
        End If
        _text.Append(Separator)
    End Sub

    Friend Function GetBytes() As Byte()
        Return Encoding.UTF8.GetBytes(_text.ToString())
    End Function
End Class
End Namespace
