Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' A strongly-typed resource class for the images in Resources.resx.
    ''' </summary>
    <Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Runtime.CompilerServices.CompilerGeneratedAttribute(),
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        ''' <summary>
        ''' Returns the cached ResourceManager instance used by this class.
        ''' </summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("DraleDex.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend ReadOnly Property cheveron_left_blue_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cheveron_left_blue_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property cheveron_right_blue_16() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("cheveron_right_blue_16"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property print_preview() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("print_preview"), System.Drawing.Bitmap)
            End Get
        End Property

        Friend ReadOnly Property printer() As System.Drawing.Bitmap
            Get
                Return CType(ResourceManager.GetObject("printer"), System.Drawing.Bitmap)
            End Get
        End Property
    End Module
End Namespace
