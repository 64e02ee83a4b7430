' Stand-in for the DevExpress WinForms controls: layout items, tabs, bars and skins (DevExpress.XtraLayout,
' XtraTab, XtraBars, Skins, LookAndFeel, UserSkins), built on System.Windows.Forms. Only the members the
' project uses, written from its callers.
Imports System.ComponentModel
Imports DevExpress.Skins
Imports DevExpress.XtraLayout.Utils

Namespace DevExpress.XtraLayout.Utils
Public Enum LayoutVisibility
    Always = 0
    Never = 1
    OnlyInCustomization = 2
    OnlyInRuntime = 3
End Enum
End Namespace

Namespace DevExpress.XtraLayout
Public Class LayoutControl
    Inherits Panel
End Class

Public Class BaseLayoutItem
    Inherits Component
End Class

Public Class LayoutControlGroup
    Inherits BaseLayoutItem
End Class

Public Class EmptySpaceItem
    Inherits BaseLayoutItem
End Class

Public Class SplitterItem
    Inherits BaseLayoutItem
End Class

Public Class SimpleLabelItem
    Inherits BaseLayoutItem
End Class

''' <summary>A layout slot holding one control; Visibility shows or hides that control.</summary>
Public Class LayoutControlItem
    Inherits BaseLayoutItem

    Private _Control As Control
    Private _Visibility As LayoutVisibility

    Public Property Control As Control
        Get
            Return _Control
        End Get
        Set(ByVal value As Control)
            _Control = value
            Me.Visibility = _Visibility
        End Set
    End Property

    Public Property Visibility As LayoutVisibility
        Get
            Return _Visibility
        End Get
        Set(ByVal value As LayoutVisibility)
            _Visibility = value
            If _Control IsNot Nothing Then _Control.Visible = value = LayoutVisibility.Always OrElse value = LayoutVisibility.OnlyInRuntime
        End Set
    End Property
End Class
End Namespace

Namespace DevExpress.XtraTab
Public Class TabPageChangedEventArgs
    Inherits EventArgs

    Public Sub New(ByVal page As XtraTabPage)
        Me.Page = page
    End Sub

    Public ReadOnly Property Page As XtraTabPage
End Class

''' <summary>A tab control that raises SelectedPageChanged whenever the selected page changes.</summary>
Public Class XtraTabControl
    Inherits TabControl

    Private Shown As XtraTabPage

    Public Event SelectedPageChanged As EventHandler(Of TabPageChangedEventArgs)

    Public Property SelectedTabPage As XtraTabPage
        Get
            Return TryCast(Me.SelectedTab, XtraTabPage)
        End Get
        Set(ByVal value As XtraTabPage)
            Me.SelectedTab = value
        End Set
    End Property

    Protected Overrides Sub OnSelectedIndexChanged(ByVal e As EventArgs)
        MyBase.OnSelectedIndexChanged(e)
        ' Taking out or putting back a page before the selected one changes only the index.
        Dim page As XtraTabPage = Me.SelectedTabPage
        If page Is Nothing OrElse page Is Me.Shown Then Return
        Me.Shown = page
        RaiseEvent SelectedPageChanged(Me, New TabPageChangedEventArgs(page))
    End Sub
End Class

''' <summary>A tab page that PageVisible takes out of its tab control and puts back in its place.</summary>
Public Class XtraTabPage
    Inherits TabPage

    Private Owner As TabControl
    Private Index As Integer

    Public Property PageVisible As Boolean
        Get
            Return Me.Owner Is Nothing
        End Get
        Set(ByVal value As Boolean)
            If value = Me.PageVisible Then Return
            If value Then
                Me.Owner.TabPages.Insert(Math.Min(Me.Index, Me.Owner.TabPages.Count), Me)
                Me.Owner = Nothing
            ElseIf Me.Parent IsNot Nothing Then
                Me.Owner = CType(Me.Parent, TabControl)
                Me.Index = Me.Owner.TabPages.IndexOf(Me)
                Me.Owner.TabPages.Remove(Me)
            End If
        End Set
    End Property
End Class
End Namespace

Namespace DevExpress.XtraBars
Public Enum BarCanDockStyle
    Top
    Bottom
End Enum

' The values match System.Windows.Forms.DockStyle.
Public Enum BarDockStyle
    None = 0
    Top = 1
    Bottom = 2
    Left = 3
    Right = 4
End Enum

Public Enum BarItemPaintStyle
    Standard
    CaptionGlyph
End Enum

Public Class ItemClickEventArgs
    Inherits EventArgs

    Public Sub New(ByVal item As BarItem)
        Me.Item = item
    End Sub

    Public ReadOnly Property Item As BarItem
End Class

Public Class LinkPersistInfo
    Public Sub New(ByVal item As BarItem)
        Me.Item = item
    End Sub

    Public ReadOnly Property Item As BarItem
End Class

''' <summary>The area at one edge of the form that holds the bars docked there.</summary>
Public Class BarDockControl
    Inherits Panel
End Class

Public Class BarOptions
    Public Property AllowQuickCustomization As Boolean = True
    Public Property DisableClose As Boolean
    Public Property DrawDragBorder As Boolean = True
    Public Property MultiLine As Boolean
    Public Property UseWholeRow As Boolean
End Class

Public Class Bar
    Inherits Component

    Public Property BarName As String
    Public Property Text As String
    Public Property CanDockStyle As BarCanDockStyle
    Public Property DockCol As Integer
    Public Property DockRow As Integer
    Public Property DockStyle As BarDockStyle = BarDockStyle.Top
    Public Property Visible As Boolean = True
    Public ReadOnly Property LinksPersistInfo As New List(Of LinkPersistInfo)()
    Public ReadOnly Property OptionsBar As New BarOptions()
End Class

''' <summary>A bar item, shown as a tool strip item.</summary>
Public MustInherit Class BarItem
    Inherits Component

    Friend ReadOnly StripItem As ToolStripItem

    Public Event ItemClick As EventHandler(Of ItemClickEventArgs)

    Protected Sub New(ByVal stripItem As ToolStripItem)
        Me.StripItem = stripItem
        AddHandler stripItem.Click, Sub(s, e) RaiseEvent ItemClick(Me, New ItemClickEventArgs(Me))
    End Sub

    Public Property Name As String
    Public Property Id As Integer
    Public Property PaintStyle As BarItemPaintStyle

    Public Property Caption As String
        Get
            Return Me.StripItem.Text
        End Get
        Set(ByVal value As String)
            Me.StripItem.Text = value
        End Set
    End Property

    Public Property Enabled As Boolean
        Get
            Return Me.StripItem.Enabled
        End Get
        Set(ByVal value As Boolean)
            Me.StripItem.Enabled = value
        End Set
    End Property

    Public Property Glyph As Image
        Get
            Return Me.StripItem.Image
        End Get
        Set(ByVal value As Image)
            Me.StripItem.Image = value
        End Set
    End Property
End Class

Public Class BarButtonItem
    Inherits BarItem

    Public Sub New()
        MyBase.New(New ToolStripButton())
    End Sub
End Class

Public Class BarStaticItem
    Inherits BarItem

    Public Sub New()
        MyBase.New(New ToolStripStatusLabel())
    End Sub
End Class

''' <summary>
''' Builds its visible bars at EndInit: a status strip for StatusBar, a tool strip for the others,
''' each put in the dock control at the bar's edge (or on Form when there is none).
''' </summary>
Public Class BarManager
    Inherits Component
    Implements ISupportInitialize

    Public Property AllowCustomization As Boolean = True
    Public Property AllowMoveBarOnToolbar As Boolean = True
    Public Property AllowQuickCustomization As Boolean = True
    Public Property AllowShowToolbarsPopup As Boolean = True
    Public Property ShowFullMenus As Boolean
    Public Property MaxItemId As Integer
    Public Property Form As Control
    Public Property MainMenu As Bar
    Public Property StatusBar As Bar
    Public ReadOnly Property Bars As New List(Of Bar)()
    Public ReadOnly Property DockControls As New List(Of BarDockControl)()
    Public ReadOnly Property Items As New List(Of BarItem)()

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
        For Each bar As Bar In Me.Bars
            If Not bar.Visible Then Continue For
            Dim strip As ToolStrip = If(bar Is Me.StatusBar, New StatusStrip(), New ToolStrip() With {.GripStyle = ToolStripGripStyle.Hidden})
            For Each link As LinkPersistInfo In bar.LinksPersistInfo
                strip.Items.Add(link.Item.StripItem)
            Next
            strip.Dock = CType(bar.DockStyle, DockStyle)
            Dim host As Control = Me.DockControls.Find(Function(d) d.Dock = strip.Dock)
            If host Is Nothing Then host = Me.Form
            host.Controls.Add(strip)
            If host IsNot Me.Form Then host.Height = host.Controls.Count * strip.PreferredSize.Height
        Next
    End Sub
End Class
End Namespace

Namespace DevExpress.Skins
Public Class SkinContainer
    Public Sub New(ByVal skinName As String)
        Me.SkinName = skinName
    End Sub

    Public ReadOnly Property SkinName As String
End Class

''' <summary>The registered skins, "Standard" being built in.</summary>
Public Class SkinManager
    Public Shared ReadOnly Property [Default] As New SkinManager()

    Public ReadOnly Property Skins As New List(Of SkinContainer) From {New SkinContainer("Standard")}

    ''' <summary>Forms keep the system look; there are no skinned form frames to turn on.</summary>
    Public Shared Sub EnableFormSkins()
    End Sub

    Friend Sub Register(ByVal skinName As String)
        If Not Me.Skins.Exists(Function(s) s.SkinName = skinName) Then Me.Skins.Add(New SkinContainer(skinName))
    End Sub
End Class
End Namespace

Namespace DevExpress.UserSkins
Public NotInheritable Class BonusSkins
    ''' <summary>Adds the extra skins to SkinManager.Default.</summary>
    Public Shared Sub Register()
        SkinManager.Default.Register("Light")
        SkinManager.Default.Register("Dark")
    End Sub
End Class
End Namespace

Namespace DevExpress.LookAndFeel
''' <summary>The chosen skin: SetSkinStyle takes a registered skin's name; other names are ignored.</summary>
Public Class UserLookAndFeel
    Private _SkinName As String = SkinManager.Default.Skins(0).SkinName

    Public Shared ReadOnly Property [Default] As New UserLookAndFeel()

    Public ReadOnly Property SkinName As String
        Get
            Return _SkinName
        End Get
    End Property

    Public Sub SetSkinStyle(ByVal skinName As String)
        If SkinManager.Default.Skins.Exists(Function(s) s.SkinName = skinName) Then _SkinName = skinName
    End Sub
End Class
End Namespace
