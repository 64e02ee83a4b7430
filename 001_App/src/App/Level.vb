' Defines three integer-backed levels, numbered consecutively from zero in declared order.
Namespace App

    Friend Enum Level As Integer
        Primary = 0
        Secondary = 1
        Tertiary = 2
    End Enum

End Namespace
