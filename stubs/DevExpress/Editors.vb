' Stand-in for the DevExpress WinForms controls: the editors (DevExpress.XtraEditors and the namespaces
' beside it), built on System.Windows.Forms. Only the members the project uses, written from its callers.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Mask
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.Utils
Public Enum VertAlignment
    [Default]
    Top
    Center
    Bottom
End Enum

Public Enum WordWrap
    [Default]
    Wrap
    NoWrap
End Enum

''' <summary>Colours and images of an editor. Setting a colour applies it to the owning control.</summary>
Public Class AppearanceObject
    Private ReadOnly Owner As Control
    Private _BackColor, _ForeColor As Color

    Public Sub New(ByVal owner As Control)
        Me.Owner = owner
    End Sub

    Public Property BackColor As Color
        Get
            Return _BackColor
        End Get
        Set(ByVal value As Color)
            _BackColor = value
            Me.Options.UseBackColor = True
            Me.Owner.BackColor = value
        End Set
    End Property

    Public Property ForeColor As Color
        Get
            Return _ForeColor
        End Get
        Set(ByVal value As Color)
            _ForeColor = value
            Me.Options.UseForeColor = True
            Me.Owner.ForeColor = value
        End Set
    End Property

    Public Property GradientMode As LinearGradientMode
    Public Property Image As Image
    Public Property DisabledImage As Image
    Public Property HoverImage As Image
    Public Property PressedImage As Image
    Public ReadOnly Property Options As New AppearanceOptions()
    ''' <summary>
    ''' VAlignment and WordWrap are only stored in this stub and nothing reads them, whereas
    ''' DevExpress controls such as LabelControl place and wrap their text by these options.
    ''' </summary>
    Public ReadOnly Property TextOptions As New TextOptions()
End Class

Public Class AppearanceOptions
    Public Property UseBackColor As Boolean
    Public Property UseForeColor As Boolean
End Class

Public Class TextOptions
    Public Property VAlignment As VertAlignment
    Public Property WordWrap As WordWrap
End Class
End Namespace

Namespace DevExpress.XtraRichEdit
''' <summary>Only imported by the project; this type gives the namespace a member.</summary>
Public Class RichEditControl
    Inherits RichTextBox
End Class
End Namespace

Namespace DevExpress.XtraRichEdit.API.Native
''' <summary>Only imported by the project; this type gives the namespace a member.</summary>
Public Interface Document
End Interface
End Namespace

Namespace DevExpress.XtraEditors.Mask
Public Enum MaskType
    None
End Enum

Public Enum AutoCompleteType
    None
End Enum

Public Class MaskProperties
    Public Property AutoComplete As AutoCompleteType
    Public Property BeepOnError As Boolean
    Public Property EditMask As String
    Public Property IgnoreMaskBlank As Boolean = True
    Public Property MaskType As MaskType
    Public Property PlaceHolder As Char = "_"c
    Public Property SaveLiteral As Boolean = True
    Public Property ShowPlaceHolders As Boolean = True
    Public Property UseMaskAsDisplayFormat As Boolean
End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
Public Class RadioGroupItem
    Public Sub New()
    End Sub

    Public Sub New(ByVal value As Object, ByVal description As String)
        Me.Value = value
        Me.Description = description
    End Sub

    Public Property Value As Object
    Public Property Description As String
End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
''' <summary>The settings behind an editor's Properties; it forwards them to the editor control.</summary>
Public Class RepositoryItem
    Inherits Component
    Implements ISupportInitialize

    Protected ReadOnly Owner As Control

    ''' <summary>
    ''' Owner and Appearance stay Nothing here, so the forwarding properties have no control to
    ''' reach, whereas a DevExpress repository item made on its own carries its own Appearance and
    ''' settings.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal owner As Control)
        Me.Owner = owner
        Me.Appearance = New AppearanceObject(owner)
    End Sub

    Public ReadOnly Property Appearance As AppearanceObject

    Public Property AccessibleName As String
        Get
            Return Me.Owner.AccessibleName
        End Get
        Set(ByVal value As String)
            Me.Owner.AccessibleName = value
        End Set
    End Property

    Public Property AccessibleDescription As String
        Get
            Return Me.Owner.AccessibleDescription
        End Get
        Set(ByVal value As String)
            Me.Owner.AccessibleDescription = value
        End Set
    End Property

    Public Property AutoHeight As Boolean = True

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class

Public Class RepositoryItemTextEdit
    Inherits RepositoryItem

    Public Sub New()
    End Sub

    Public Sub New(ByVal owner As TextBox)
        MyBase.New(owner)
    End Sub

    Public ReadOnly Property Mask As New MaskProperties()
    ''' <summary>
    ''' The prompt and its flag are only stored in this stub, whereas a DevExpress TextEdit draws
    ''' NullValuePrompt as grey text while its value is empty.
    ''' </summary>
    Public Property NullValuePrompt As String
    Public Property NullValuePromptShowForEmptyValue As Boolean

    Public Property [ReadOnly] As Boolean
        Get
            Return CType(Me.Owner, TextBox).ReadOnly
        End Get
        Set(ByVal value As Boolean)
            CType(Me.Owner, TextBox).ReadOnly = value
        End Set
    End Property
End Class

Public Class RepositoryItemCheckEdit
    Inherits RepositoryItem

    Public Sub New(ByVal owner As CheckBox)
        MyBase.New(owner)
    End Sub

    ''' <summary>The text beside the box.</summary>
    Public Property Caption As String
        Get
            Return Me.Owner.Text
        End Get
        Set(ByVal value As String)
            Me.Owner.Text = value
        End Set
    End Property

    Public Property DisplayValueChecked As String
    Public Property DisplayValueGrayed As String
    Public Property DisplayValueUnchecked As String
End Class

Public Class RepositoryItemPictureEdit
    Inherits RepositoryItem

    Private _PictureAlignment As ContentAlignment = ContentAlignment.MiddleCenter
    Private _NullText As String = String.Empty

    Public Sub New()
    End Sub

    Public Sub New(ByVal owner As PictureBox)
        MyBase.New(owner)
    End Sub

    Public Property PictureAlignment As ContentAlignment
        Get
            Return _PictureAlignment
        End Get
        Set(ByVal value As ContentAlignment)
            _PictureAlignment = value
            If Me.Owner IsNot Nothing Then Me.Owner.Invalidate()
        End Set
    End Property

    ''' <summary>Text drawn when the editor has no image.</summary>
    Public Property NullText As String
        Get
            Return _NullText
        End Get
        Set(ByVal value As String)
            _NullText = value
            If Me.Owner IsNot Nothing Then Me.Owner.Invalidate()
        End Set
    End Property
End Class

Public Class RepositoryItemRadioGroup
    Inherits RepositoryItem

    Private _Columns As Integer

    Public Sub New(ByVal owner As Control)
        MyBase.New(owner)
    End Sub

    Public ReadOnly Property Items As New ObservableCollection(Of RadioGroupItem)()

    ''' <summary>Number of columns the items are laid out in; 0 puts them all in one row.</summary>
    Public Property Columns As Integer
        Get
            Return _Columns
        End Get
        Set(ByVal value As Integer)
            _Columns = value
            Me.Owner.PerformLayout()
        End Set
    End Property
End Class

Public Class RepositoryItemComboBox
    Inherits RepositoryItem

    Public Sub New(ByVal owner As ComboBox)
        MyBase.New(owner)
    End Sub

    Public ReadOnly Property Items As ComboBox.ObjectCollection
        Get
            Return CType(Me.Owner, ComboBox).Items
        End Get
    End Property

    Public Property Sorted As Boolean
        Get
            Return CType(Me.Owner, ComboBox).Sorted
        End Get
        Set(ByVal value As Boolean)
            CType(Me.Owner, ComboBox).Sorted = value
        End Set
    End Property
End Class

''' <summary>The look-up's list: rows come from DataSource, show DisplayMember and give ValueMember.</summary>
Public Class RepositoryItemGridLookUpEdit
    Inherits RepositoryItem

    Public Sub New(ByVal owner As ComboBox)
        MyBase.New(owner)
    End Sub

    Private ReadOnly Property Box As ComboBox
        Get
            Return CType(Me.Owner, ComboBox)
        End Get
    End Property

    Public Property DataSource As Object
        Get
            Return Me.Box.DataSource
        End Get
        Set(ByVal value As Object)
            Me.Box.DataSource = value
        End Set
    End Property

    Public Property DisplayMember As String
        Get
            Return Me.Box.DisplayMember
        End Get
        Set(ByVal value As String)
            Me.Box.DisplayMember = value
        End Set
    End Property

    Public Property ValueMember As String
        Get
            Return Me.Box.ValueMember
        End Get
        Set(ByVal value As String)
            Me.Box.ValueMember = value
        End Set
    End Property
End Class
End Namespace

Namespace DevExpress.XtraEditors
Public Class XtraForm
    Inherits Form
End Class

Public Class SimpleButton
    Inherits Button
End Class

Public Class PanelControl
    Inherits Panel
End Class

''' <summary>A two-state toggle button.</summary>
Public Class CheckButton
    Inherits CheckBox

    Public Sub New()
        Me.Appearance = System.Windows.Forms.Appearance.Button
    End Sub
End Class

Public Class CheckEdit
    Inherits CheckBox

    Public Sub New()
        Me.Properties = New RepositoryItemCheckEdit(Me)
    End Sub

    Public ReadOnly Property Properties As RepositoryItemCheckEdit
End Class

Public Class LabelControl
    Inherits Label

    Public Sub New()
        Me.AutoSize = True
        Me.Appearance = New AppearanceObject(Me)
    End Sub

    Public ReadOnly Property Appearance As AppearanceObject
End Class

''' <summary>A text box whose EditValue is its text.</summary>
Public Class TextEdit
    Inherits TextBox

    Public Sub New()
        Me.Properties = New RepositoryItemTextEdit(Me)
    End Sub

    Public ReadOnly Property Properties As RepositoryItemTextEdit

    ''' <summary>
    ''' EditValue here is always the box's text: an Integer set in comes back as a String and
    ''' Nothing comes back as an empty string, whereas DevExpress keeps the object given, Nothing
    ''' included.
    ''' </summary>
    Public Property EditValue As Object
        Get
            Return Me.Text
        End Get
        Set(ByVal value As Object)
            Me.Text = If(value Is Nothing, String.Empty, value.ToString())
        End Set
    End Property
End Class

''' <summary>A date box that can be empty: EditValue is Nothing or a Date.</summary>
Public Class DateEdit
    Inherits DateTimePicker

    Public Event EditValueChanged As EventHandler

    Public Sub New()
        Me.Format = DateTimePickerFormat.Short
        ' This stub shows an empty value as an unticked check box beside the date, whereas a
        ' DevExpress DateEdit shows an empty text box with no check box.
        Me.ShowCheckBox = True
        Me.Checked = False
    End Sub

    Public Property EditValue As Object
        Get
            Return If(Me.Checked, CObj(Me.Value), Nothing)
        End Get
        Set(ByVal value As Object)
            If value IsNot Nothing Then Me.Value = CDate(value)
            Me.Checked = value IsNot Nothing
        End Set
    End Property

    Protected Overrides Sub OnValueChanged(ByVal e As EventArgs)
        MyBase.OnValueChanged(e)
        RaiseEvent EditValueChanged(Me, e)
    End Sub
End Class

''' <summary>
''' Radio buttons built from Properties.Items. EditValue is the chosen item's Value; it is kept
''' apart from the items, so refilling them leaves it as it was.
''' </summary>
Public Class RadioGroup
    Inherits Control

    Private _EditValue As Object

    Public Event SelectedIndexChanged As EventHandler

    Public Sub New()
        Me.Properties = New RepositoryItemRadioGroup(Me)
        AddHandler Me.Properties.Items.CollectionChanged, AddressOf Me.OnItemsChanged
    End Sub

    Public ReadOnly Property Properties As RepositoryItemRadioGroup

    Public Property EditValue As Object
        Get
            Return _EditValue
        End Get
        Set(ByVal value As Object)
            If Object.Equals(value, _EditValue) Then Return
            _EditValue = value
            Me.ShowValue()
            RaiseEvent SelectedIndexChanged(Me, EventArgs.Empty)
        End Set
    End Property

    Private Sub OnItemsChanged(ByVal sender As Object, ByVal e As NotifyCollectionChangedEventArgs)
        Me.Controls.Clear()
        For Each item As RadioGroupItem In Me.Properties.Items
            Dim button As New RadioButton() With {.Text = item.Description, .Tag = item, .AutoCheck = False}
            AddHandler button.Click, Sub(s, a) Me.EditValue = CType(CType(s, RadioButton).Tag, RadioGroupItem).Value
            Me.Controls.Add(button)
        Next
        Me.ShowValue()
        Me.PerformLayout()
    End Sub

    Private Sub ShowValue()
        For Each button As RadioButton In Me.Controls
            button.Checked = Object.Equals(CType(button.Tag, RadioGroupItem).Value, _EditValue)
        Next
    End Sub

    Protected Overrides Sub OnLayout(ByVal e As LayoutEventArgs)
        MyBase.OnLayout(e)
        Dim count As Integer = Me.Controls.Count
        If count = 0 Then Return
        Dim columns As Integer = If(Me.Properties.Columns > 0, Math.Min(Me.Properties.Columns, count), count)
        Dim rows As Integer = (count + columns - 1) \ columns
        Dim width As Integer = Me.ClientSize.Width \ columns
        Dim height As Integer = Math.Max(Me.ClientSize.Height \ rows, 20)
        For i As Integer = 0 To count - 1
            Me.Controls(i).SetBounds((i Mod columns) * width, (i \ columns) * height, width, Math.Min(height, 24))
        Next
    End Sub
End Class

Public Class ComboBoxEdit
    Inherits ComboBox

    Public Sub New()
        Me.Properties = New RepositoryItemComboBox(Me)
    End Sub

    Public ReadOnly Property Properties As RepositoryItemComboBox
End Class

''' <summary>A drop-down list of DataSource rows; EditValue is the chosen row's ValueMember value.</summary>
Public Class GridLookUpEdit
    Inherits ComboBox

    Public Event EditValueChanged As EventHandler

    Public Sub New()
        ' This stub shows the rows as a plain drop-down list of DisplayMember texts, whereas a
        ' DevExpress GridLookUpEdit opens a grid of the rows' columns.
        Me.DropDownStyle = ComboBoxStyle.DropDownList
        Me.Properties = New RepositoryItemGridLookUpEdit(Me)
    End Sub

    Public ReadOnly Property Properties As RepositoryItemGridLookUpEdit

    Public Property EditValue As Object
        Get
            Return Me.SelectedValue
        End Get
        Set(ByVal value As Object)
            Me.SelectedValue = value
        End Set
    End Property

    Protected Overrides Sub OnSelectedValueChanged(ByVal e As EventArgs)
        MyBase.OnSelectedValueChanged(e)
        RaiseEvent EditValueChanged(Me, e)
    End Sub
End Class

''' <summary>
''' A picture box that draws its image unscaled at Properties.PictureAlignment, or
''' Properties.NullText when it has no image.
''' </summary>
Public Class PictureEdit
    Inherits PictureBox

    Private ReadOnly Tip As New System.Windows.Forms.ToolTip()
    Private _ToolTip As String = String.Empty

    Public Sub New()
        Me.Properties = New RepositoryItemPictureEdit(Me)
    End Sub

    Public ReadOnly Property Properties As RepositoryItemPictureEdit

    Public Property ToolTip As String
        Get
            Return _ToolTip
        End Get
        Set(ByVal value As String)
            _ToolTip = value
            Me.Tip.SetToolTip(Me, value)
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        Dim area As Rectangle = Me.ClientRectangle
        If Me.Image Is Nothing Then
            TextRenderer.DrawText(e.Graphics, Me.Properties.NullText, Me.Font, area, Me.ForeColor,
                                  TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.WordBreak)
            Return
        End If
        Dim align As Integer = Me.Properties.PictureAlignment
        Dim x As Integer = area.Width - Me.Image.Width
        Dim y As Integer = area.Height - Me.Image.Height
        ' Left, centre and right columns of ContentAlignment are the bits &H111, &H222 and &H444;
        ' top, middle and bottom rows are &H7, &H70 and &H700.
        x = If((align And &H111) <> 0, 0, If((align And &H222) <> 0, x \ 2, x))
        y = If((align And &H7) <> 0, 0, If((align And &H70) <> 0, y \ 2, y))
        e.Graphics.DrawImage(Me.Image, x, y, Me.Image.Width, Me.Image.Height)
    End Sub
End Class

Public Enum SplitPanelVisibility
    Both
    Panel1
    Panel2
End Enum

Public Enum SplitCollapsePanel
    None
    Panel1
    Panel2
End Enum

Public Enum SplitFixedPanel
    None
    Panel1
    Panel2
End Enum

''' <summary>
''' A split container whose SplitterPosition is the size of the fixed panel (Panel2 when FixedPanel
''' is Panel2). A panel is hidden when PanelVisibility leaves it out or when it is the collapsed one.
''' </summary>
Public Class SplitContainerControl
    Inherits SplitContainer
    Implements ISupportInitialize

    Private _PanelVisibility As SplitPanelVisibility
    Private _CollapsePanel As SplitCollapsePanel
    Private _Collapsed As Boolean

    Public Sub New()
        Me.SplitterWidth = 5
    End Sub

    Public Shadows Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Shadows Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub

    Public Shadows Property FixedPanel As SplitFixedPanel
        Get
            Return CType(MyBase.FixedPanel, SplitFixedPanel)
        End Get
        Set(ByVal value As SplitFixedPanel)
            MyBase.FixedPanel = CType(value, FixedPanel)
        End Set
    End Property

    ''' <summary>True puts the panels side by side, False one above the other.</summary>
    Public Property Horizontal As Boolean
        Get
            Return Me.Orientation = Orientation.Vertical
        End Get
        Set(ByVal value As Boolean)
            Me.Orientation = If(value, Orientation.Vertical, Orientation.Horizontal)
        End Set
    End Property

    Public Property SplitterPosition As Integer
        Get
            If Me.FixedPanel <> SplitFixedPanel.Panel2 Then Return Me.SplitterDistance
            Return Me.Length - Me.SplitterDistance - Me.SplitterWidth
        End Get
        Set(ByVal value As Integer)
            Me.SplitterDistance = If(Me.FixedPanel <> SplitFixedPanel.Panel2, value, Me.Length - value - Me.SplitterWidth)
        End Set
    End Property

    Private ReadOnly Property Length As Integer
        Get
            Return If(Me.Horizontal, Me.Width, Me.Height)
        End Get
    End Property

    Public Property PanelVisibility As SplitPanelVisibility
        Get
            Return _PanelVisibility
        End Get
        Set(ByVal value As SplitPanelVisibility)
            _PanelVisibility = value
            Me.ShowPanels()
        End Set
    End Property

    Public Property CollapsePanel As SplitCollapsePanel
        Get
            Return _CollapsePanel
        End Get
        Set(ByVal value As SplitCollapsePanel)
            _CollapsePanel = value
            Me.ShowPanels()
        End Set
    End Property

    Public Property Collapsed As Boolean
        Get
            Return _Collapsed
        End Get
        Set(ByVal value As Boolean)
            _Collapsed = value
            Me.ShowPanels()
        End Set
    End Property

    Private Sub ShowPanels()
        Me.Panel2Collapsed = _PanelVisibility = SplitPanelVisibility.Panel1 OrElse (_Collapsed AndAlso _CollapsePanel = SplitCollapsePanel.Panel2)
        Me.Panel1Collapsed = _PanelVisibility = SplitPanelVisibility.Panel2 OrElse (_Collapsed AndAlso _CollapsePanel = SplitCollapsePanel.Panel1)
    End Sub
End Class
End Namespace

Namespace DevExpress.XtraWaitForm
''' <summary>A "please wait" indicator: a running progress bar.</summary>
Public Class ProgressPanel
    Inherits Panel

    Public Sub New()
        ' This stub shows only a moving progress bar, whereas a DevExpress ProgressPanel draws a
        ' wait animation with a caption and a description.
        Me.Controls.Add(New ProgressBar() With {.Style = ProgressBarStyle.Marquee, .Dock = DockStyle.Fill})
    End Sub
End Class
End Namespace
