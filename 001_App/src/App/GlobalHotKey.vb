' Wraps one system-wide hotkey for a given window handle. Ctrl, Alt, Shift and Key start from
' embedded defaults, and can then be set by constructor arguments or by LoadSettings. Register
' passes them to RegisterHotKey under an id computed from them, and Unregister recomputes that id,
' so they must not change between the two calls. The display helpers turn the key into text
' through ToAscii and a string table. SaveSettings writes the modifier names and the numeric key
' code back to the user settings.
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms
Namespace App
Friend NotInheritable Class GlobalHotKey

#Region "Privates"
    Private _LastErrorMessage As String
    Friend Const WM_HOTKEY As Integer = 786
    ''' <summary>
    ''' The window that owns the registration; it is also mixed into KeyId, so the same combination
    ''' on different windows gives different ids.
    ''' </summary>
    Private Handle As IntPtr

    <DllImport("user32.dll", EntryPoint:="RegisterHotKey")>
    Private Shared Function RegisterHotKey(ByVal hWnd As System.IntPtr, ByVal id As Int32, ByVal fsModifiers As Int32, ByVal vk As Int32) As Boolean
    End Function
    <DllImport("user32.dll", EntryPoint:="UnregisterHotKey")>
    Private Shared Function UnregisterHotKey(ByVal hWnd As System.IntPtr, ByVal id As Int32) As Boolean
    End Function
    ''' <summary>
    ''' CharacterBuffer receives the translated character, which CharFromKey returns; flags takes a
    ''' MenuState value.
    ''' </summary>
    Private Declare Function ToAscii Lib "user32" Alias "ToAscii" (ByVal VirtualKey As Integer, ByVal ScanCode As Integer, ByVal KeyboardState() As Byte, ByRef CharacterBuffer As Integer, ByVal flags As GlobalHotKey.MenuState) As Integer
    Private Enum ModifierKeys As Int32
        NoMod = 0
        Alt = 1
        Ctrl = 2
        Shift = 4
        Win = 8
    End Enum
    Private Enum MenuState
        MENU_IS_ACTIVE = 1
        MENU_IS_INACTIVE = 0
    End Enum
#End Region

#Region "Publics"
    ''' <summary>
    ''' Loads the embedded default modifiers and key, and starts with no error message.
    ''' </summary>
    Public Sub New(ByVal windowHandle As IntPtr)
        Ctrl = EmbeddedData.ReadInt32(1692) <> 0
        Alt = EmbeddedData.ReadInt32(1696) <> 0
        Shift = EmbeddedData.ReadInt32(1700) <> 0
        Key = CType(EmbeddedData.ReadInt32(1704), Keys)
        _LastErrorMessage = String.Empty
        Me.Handle = windowHandle
    End Sub
    Public Sub New(ByVal windowHandle As IntPtr, ByVal useCtrl As Boolean, ByVal useAlt As Boolean, ByVal useShift As Boolean, ByVal hotKey As Keys)
        ' Runs the first constructor so every field is initialised, then the arguments overwrite
        ' the defaults.
        Me.New(windowHandle)
        Me.Ctrl = useCtrl
        Me.Alt = useAlt
        Me.Shift = useShift
        Me.Key = hotKey
    End Sub

    Friend Property Ctrl As Boolean
    Friend Property Alt As Boolean
    Friend Property Shift As Boolean
    Friend Property Key As Keys

    Friend ReadOnly Property LastErrorMessage As String
        Get
            Return _LastErrorMessage
        End Get
    End Property

    ''' <summary>
    ''' Derived from the modifiers, key and window handle. Changing Ctrl, Alt, Shift or Key after
    ''' Register makes Unregister pass a different id, so unregister before changing them.
    ''' </summary>
    Friend ReadOnly Property KeyId As Integer
        Get
            Return Me.GetHashCode()
        End Get
    End Property

    Friend ReadOnly Property KeyName As String
        Get
            ' The shift state comes from an embedded flag, not from the Shift property, so the
            ' name does not follow this hotkey's Shift setting.
            Return KeyToText(CInt(Me.Key), EmbeddedData.ReadInt32(1572) <> 0)
        End Get
    End Property

    Friend ReadOnly Property ModifierNames As String
        Get
            ' Appends the set modifiers in Ctrl, Alt, Shift order and adds no separators of its
            ' own; with no modifier set, the result is empty.
            Dim lNames As New StringBuilder("")
            If Me.Ctrl Then
                lNames.Append(StringTable.ReadString(4872))
            End If
            If Me.Alt Then
                lNames.Append(StringTable.ReadString(4883))
            End If
            If Me.Shift Then
                lNames.Append(StringTable.ReadString(4892))
            End If
            Return lNames.ToString()
        End Get
    End Property

    Friend ReadOnly Property DisplayText As String
        Get
            ' Uses the same format string as SaveSettings, so the saved text differs only in
            ' holding the numeric key code instead of its name.
            Return String.Format(StringTable.ReadString(4905), Me.ModifierNames, Me.KeyName)
        End Get
    End Property
#End Region

    Private ReadOnly Property ModifierValue As Integer
        Get
            ' Starts from an embedded base and adds one embedded amount per set modifier; the sum
            ' is the fsModifiers argument to RegisterHotKey and is also mixed into GetHashCode.
            Dim lValue As Integer = EmbeddedData.ReadInt32(1576)
            If Me.Ctrl Then
                lValue = lValue + EmbeddedData.ReadInt32(1580)
            End If
            If Me.Shift Then
                lValue = lValue + EmbeddedData.ReadInt32(1584)
            End If
            If Me.Alt Then
                lValue = lValue + EmbeddedData.ReadInt32(1588)
            End If
            Return lValue
        End Get
    End Property

#Region "Funcs"
    Friend Sub LoadSettings()
        Dim lFromSettings As String = FileScanner.UserSettings.Default.GlobalHotKey.Trim()

        ' An empty or whitespace setting leaves the current modifiers and key untouched.
        If Not String.IsNullOrEmpty(lFromSettings) Then
            ' Each modifier is a plain substring test on the whole setting, independent of where
            ' it appears.
            Me.Ctrl = lFromSettings.Contains(StringTable.ReadString(4918))
            Me.Shift = lFromSettings.Contains(StringTable.ReadString(4927))
            Me.Alt = lFromSettings.Contains(StringTable.ReadString(4938))

            ' Key is reset first, so it keeps this default when the key text is too short to
            ' parse.
            Me.Key = CType(EmbeddedData.ReadInt32(1592), Keys)
            Dim lKeyText As String = ""
            ' When the marker is present and the separator character is not too close to the end,
            ' only the text after the separator is parsed; otherwise the whole setting is.
            If lFromSettings.Contains(StringTable.ReadString(4945)) Then
                If lFromSettings.IndexOf(ChrW(EmbeddedData.ReadInt32(1596))) < (lFromSettings.Length - EmbeddedData.ReadInt32(1600)) Then
                    lKeyText = lFromSettings.Substring(lFromSettings.IndexOf(ChrW(EmbeddedData.ReadInt32(1604))) + EmbeddedData.ReadInt32(1608))
                Else : lKeyText = lFromSettings
                End If
            Else : lKeyText = lFromSettings
            End If

            If lKeyText.Length > EmbeddedData.ReadInt32(1612) Then
                ' Enum.TryParse accepts numeric strings as well as names, so the numeric code
                ' written by SaveSettings parses back; on failure Key falls back to another
                ' embedded default.
                If [Enum].TryParse(Of Keys)(lKeyText, Me.Key) Then
                Else
                    Me.Key = CType(EmbeddedData.ReadInt32(1616), Keys)
                End If
            End If

        End If

    End Sub

    Friend Sub SaveSettings()
        Dim lKeyCode As Integer = CInt(Me.Key)
        FileScanner.UserSettings.Default.GlobalHotKey = String.Format(StringTable.ReadString(4905), Me.ModifierNames, lKeyCode.ToString())
        ' Persists the settings at once; this is not deferred until exit.
        FileScanner.UserSettings.Default.Save()
    End Sub

    Friend Function Register() As Boolean
        Me._LastErrorMessage = String.Empty
        ' Two key codes are rejected before any system call, with a message explaining why.
        Select Case CInt(Me.Key)
            Case EmbeddedData.ReadInt32(1620), EmbeddedData.ReadInt32(1624)
                _LastErrorMessage = StringResources.CanNotRegisterHotkeyNoValidKeySupplied
                Return EmbeddedData.ReadInt32(1636) <> 0
        End Select

        If Me.TryRegister() Then
            Return EmbeddedData.ReadInt32(1628) <> 0
        Else
            ' RegisterHotKey fails when the combination is already registered, so the message asks
            ' for another combination.
            _LastErrorMessage = StringResources.Can_not_register_hotkey__Please_try_a_different_key_combination
            Return EmbeddedData.ReadInt32(1632) <> 0
        End If
    End Function

    Friend Function Unregister() As Boolean
        Me._LastErrorMessage = String.Empty
        ' Clears the message but never sets one, so callers have only the return value to check.
        Return Me.TryUnregister()
    End Function

    Friend Shared Function KeyToText(ByVal keyCode As Int32, ByVal shiftPressed As Boolean) As String
        Dim lText As String
        ' lKey starts at an embedded default and is then parsed from the decimal text of keyCode.
        Dim lKey As Keys = CType(EmbeddedData.ReadInt32(1640), Keys) : Dim lKeyParsedOK As Boolean = [Enum].TryParse(Of Keys)(keyCode.ToString(), lKey)
        If CInt(lKey) = EmbeddedData.ReadInt32(1644) OrElse CInt(lKey) = EmbeddedData.ReadInt32(1648) Then
            Return String.Empty
        End If

        ' The translated character is the fallback result, and it also fills the format string of
        ' the first range below.
        lText = CharFromKey(keyCode, EmbeddedData.ReadInt32(1652) <> 0)

        ' Cases are taken against the key code minus an embedded offset. Single codes map to fixed
        ' string-table entries, one group returns the enum member name, and one range formats a
        ' number derived from the key code.
        Select Case CInt(lKey) - EmbeddedData.ReadInt32(1656)
            Case 69 To 78
                Return String.Format(StringTable.ReadString(4948), lText)
            Case 85 To 96
                Dim lFormat As String = StringTable.ReadString(4963)
                Dim lNumber As Integer = CInt(lKey) - EmbeddedData.ReadInt32(1660)
                Return String.Format(lFormat, lNumber.ToString())
            Case 9
                Return StringTable.ReadString(4972)
            Case 8
                Return StringTable.ReadString(4981)
            Case 18
                Return StringTable.ReadString(4988)
            Case 0
                Return StringTable.ReadString(5001)
            Case 84
                Return StringTable.ReadString(5008)
            Case 79
                Return StringTable.ReadString(5019)
            Case 83
                Return StringTable.ReadString(5030)
            Case 82
                Return StringTable.ReadString(5041)
            Case 80
                Return StringTable.ReadString(5052)
            Case 6, 7, 10, 11, 12, 13
                Return lKey.ToString()
            Case Else
                Return lText
        End Select
    End Function

    Friend Shared Function CharFromKey(ByVal keyCode As Int32, ByVal shiftPressed As Boolean) As String
        ' The keyboard state stays all zero, except that one entry is set when shiftPressed, so
        ' ToAscii sees at most that one key as held down.
        Dim lKeysBuffer(EmbeddedData.ReadInt32(1664) - 1) As Byte
        Dim lCharCount As Int32
        Dim lBuffer As Int32
        Dim lKeyBufferStartOffset As Int32 = EmbeddedData.ReadInt32(1668)
        If shiftPressed Then
            lKeysBuffer(lKeyBufferStartOffset) = CByte(EmbeddedData.ReadInt32(1672))
        End If

        lCharCount = ToAscii(keyCode, EmbeddedData.ReadInt32(1676), lKeysBuffer, lBuffer, CType(EmbeddedData.ReadInt32(1680), MenuState))

        ' Only the two accepted character counts return a character; any other result, including
        ' failure, gives an empty string.
        If lCharCount = EmbeddedData.ReadInt32(1684) OrElse lCharCount = EmbeddedData.ReadInt32(1688) Then
            Return ChrW(lBuffer).ToString()
        End If

        Return String.Empty

    End Function

    Public Overrides Function GetHashCode() As Integer
        ' XOR of the modifier value, key code and handle, so the id changes whenever any of them
        ' changes; different combinations can still produce equal values.
        Return Me.ModifierValue Xor CInt(Me.Key) Xor Me.Handle.ToInt32()
    End Function

    Private Function TryRegister() As Boolean
        ' The id, modifiers and key are read from the current properties at the moment of the
        ' call.
        Return RegisterHotKey(Me.Handle, Me.KeyId, Me.ModifierValue, CInt(Me.Key))
    End Function

    Private Function TryUnregister() As Boolean
        Return UnregisterHotKey(Me.Handle, Me.KeyId)
    End Function
#End Region


End Class
End Namespace
