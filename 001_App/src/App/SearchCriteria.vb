' Holds one search request: a path and date range set at construction, an optional caption, and a
' lazily created table of extra properties. Read-only properties expose the fields, which stay
' writable within the assembly; Caption remains Nothing until assigned.
Namespace App

Friend NotInheritable Class SearchCriteria

    Friend Caption As String
    Friend StartDate As Date
    Friend EndDate As Date
    Friend Path As String
    Friend PropertyTable As Hashtable

    Friend Sub New(ByVal strPath As String, ByVal dtStart As Date, ByVal dtEnd As Date)
        MyClass.Path = strPath
        MyClass.StartDate = dtStart
        MyClass.EndDate = dtEnd
    End Sub


    Public ReadOnly Property Label() As String
        Get
            Return Me.Caption
        End Get
    End Property

    Public ReadOnly Property [From]() As Date
        Get
            Return Me.StartDate
        End Get
    End Property

    Public ReadOnly Property [To]() As Date
        Get
            Return Me.EndDate
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return Me.Path
        End Get
    End Property

    Public ReadOnly Property Properties() As IDictionary
        Get
            ' Creating the table on first read lets callers add entries without a null check.
            If Me.PropertyTable Is Nothing Then
                Me.PropertyTable = New Hashtable
            End If
            Return Me.PropertyTable
        End Get
    End Property

    Friend ReadOnly Property HasProperties() As Boolean
        Get
            ' Reads the field rather than Properties so that checking never allocates the table.
            If Not Me.PropertyTable Is Nothing Then
                Return Me.PropertyTable.Count > 0
            Else
                Return False
            End If
        End Get
    End Property

End Class

End Namespace
