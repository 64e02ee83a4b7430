Imports FileScanner

Namespace FileScanner
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "10.0.0.0")> _
Friend NotInheritable Class UserSettings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    Private Shared defaultInstance As UserSettings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New UserSettings), UserSettings)

    Public Sub New()
    End Sub

    Public Shared ReadOnly Property [Default]() As UserSettings
        Get
            Return defaultInstance
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.SettingsManageabilityAttribute(Global.System.Configuration.SettingsManageability.Roaming), _
     Global.System.Configuration.SettingsProviderAttribute(GetType(Global.App.LocalSettingsProvider)), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property ShowPathName() As Boolean
        Get
            Return CType(Me("ShowPathName"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("ShowPathName") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.SettingsManageabilityAttribute(Global.System.Configuration.SettingsManageability.Roaming), _
     Global.System.Configuration.SettingsProviderAttribute(GetType(Global.App.LocalSettingsProvider)), _
     Global.System.Configuration.DefaultSettingValueAttribute("Office 2010 Silver")> _
    Public Property Skin() As String
        Get
            Return CType(Me("Skin"), String)
        End Get
        Set(ByVal value As String)
            Me("Skin") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.SettingsManageabilityAttribute(Global.System.Configuration.SettingsManageability.Roaming), _
     Global.System.Configuration.SettingsProviderAttribute(GetType(Global.App.LocalSettingsProvider)), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property ShowPreview() As Boolean
        Get
            Return CType(Me("ShowPreview"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("ShowPreview") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.SettingsManageabilityAttribute(Global.System.Configuration.SettingsManageability.Roaming), _
     Global.System.Configuration.SettingsProviderAttribute(GetType(Global.App.LocalSettingsProvider)), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property MinimizeOnOpen() As Boolean
        Get
            Return CType(Me("MinimizeOnOpen"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("MinimizeOnOpen") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.SettingsManageabilityAttribute(Global.System.Configuration.SettingsManageability.Roaming), _
     Global.System.Configuration.SettingsProviderAttribute(GetType(Global.App.LocalSettingsProvider)), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property Language() As String
        Get
            Return CType(Me("Language"), String)
        End Get
        Set(ByVal value As String)
            Me("Language") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.DefaultSettingValueAttribute("False"), _
     Global.System.Configuration.SettingsProviderAttribute(GetType(Global.App.LocalSettingsProvider)), _
     Global.System.Configuration.SettingsManageabilityAttribute(Global.System.Configuration.SettingsManageability.Roaming)> _
    Public Property LaunchOnWindowsStartup() As Boolean
        Get
            Return CType(Me("LaunchOnWindowsStartup"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("LaunchOnWindowsStartup") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.SettingsManageabilityAttribute(Global.System.Configuration.SettingsManageability.Roaming), _
     Global.System.Configuration.SettingsProviderAttribute(GetType(Global.App.LocalSettingsProvider)), _
     Global.System.Configuration.DefaultSettingValueAttribute("")> _
    Public Property GlobalHotKey() As String
        Get
            Return CType(Me("GlobalHotKey"), String)
        End Get
        Set(ByVal value As String)
            Me("GlobalHotKey") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.SettingsManageabilityAttribute(Global.System.Configuration.SettingsManageability.Roaming), _
     Global.System.Configuration.SettingsProviderAttribute(GetType(Global.App.LocalSettingsProvider)), _
     Global.System.Configuration.DefaultSettingValueAttribute("False")> _
    Public Property AutoPreview() As Boolean
        Get
            Return CType(Me("AutoPreview"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("AutoPreview") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.SettingsManageabilityAttribute(Global.System.Configuration.SettingsManageability.Roaming), _
     Global.System.Configuration.SettingsProviderAttribute(GetType(Global.App.LocalSettingsProvider)), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property IncludeSubfolders() As Boolean
        Get
            Return CType(Me("IncludeSubfolders"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("IncludeSubfolders") = value
        End Set
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(), _
     Global.System.Configuration.SettingsManageabilityAttribute(Global.System.Configuration.SettingsManageability.Roaming), _
     Global.System.Configuration.SettingsProviderAttribute(GetType(Global.App.LocalSettingsProvider)), _
     Global.System.Configuration.DefaultSettingValueAttribute("True")> _
    Public Property UpgradeRequired() As Boolean
        Get
            Return CType(Me("UpgradeRequired"), Boolean)
        End Get
        Set(ByVal value As Boolean)
            Me("UpgradeRequired") = value
        End Set
    End Property

End Class
End Namespace
