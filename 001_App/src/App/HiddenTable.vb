Namespace App
''' <summary>
''' Stands for the table in which the program keeps its own constants. The table is not part of
''' the sources, so every read throws.
''' </summary>
Friend Module EmbeddedData

    Friend Function ReadInt32(ByVal offset As Integer) As Integer
        Throw New NotSupportedException(HiddenTableMessage)
    End Function

    Friend Function ReadDouble(ByVal offset As Integer) As Double
        Throw New NotSupportedException(HiddenTableMessage)
    End Function

    Friend Const HiddenTableMessage As String = "The program's hidden table of constants and strings is not part of its sources."

End Module

''' <summary>
''' Stands for the table in which the program keeps its own strings. The table is not part of the
''' sources, so every read throws.
''' </summary>
Friend Module StringTable

    Friend Function ReadString(ByVal offset As Integer) As String
        Throw New NotSupportedException(EmbeddedData.HiddenTableMessage)
    End Function

End Module
End Namespace
