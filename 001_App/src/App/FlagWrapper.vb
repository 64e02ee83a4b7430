' Holds one Boolean, fixed at construction, and exposes it through the read-only Flag property.
Namespace App
Friend Class FlagWrapper
    Implements ICipherTransform

    Private ReadOnly _flag As Boolean

    Friend Sub New(ByVal isSet As Boolean)
        Me._flag = isSet
    End Sub

    Friend ReadOnly Property Flag As Boolean
        Get
            Return _flag
        End Get
    End Property
End Class
End Namespace
