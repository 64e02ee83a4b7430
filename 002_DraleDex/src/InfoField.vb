''' <summary>
''' The help text field under GridFilterControl's grid: a text editor whose look and read-only
''' state are set through its Properties. It fills its panel, so it takes several lines.
''' </summary>
Public Class InfoField
    Inherits DevExpress.XtraEditors.TextEdit

    Public Sub New()
        Me.Multiline = True
    End Sub

End Class
