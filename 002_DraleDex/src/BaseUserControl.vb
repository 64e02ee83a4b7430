''' <summary>
''' The base class of the library's user controls (GridFilterControl, HelpDocReader).
''' </summary>
Public Class BaseUserControl
    Inherits System.Windows.Forms.UserControl

End Class
