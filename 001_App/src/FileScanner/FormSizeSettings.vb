Imports System.Configuration

Namespace FileScanner
''' <summary>
''' The last bounds of each form that BaseForm remembers, one setting per form name. An empty
''' rectangle means none was stored yet.
''' </summary>
Friend NotInheritable Class FormSizeSettings
    Inherits ApplicationSettingsBase

    Private Shared defaultInstance As FormSizeSettings = CType(ApplicationSettingsBase.Synchronized(New FormSizeSettings()), FormSizeSettings)

    Public Shared ReadOnly Property [Default]() As FormSizeSettings
        Get
            Return defaultInstance
        End Get
    End Property

    <UserScopedSetting(), DefaultSettingValue("0, 0, 0, 0")> _
    Public Property MainForm() As Rectangle
        Get
            Return CType(Me("MainForm"), Rectangle)
        End Get
        Set(ByVal value As Rectangle)
            Me("MainForm") = value
        End Set
    End Property

    <UserScopedSetting(), DefaultSettingValue("0, 0, 0, 0")> _
    Public Property PreviewForm() As Rectangle
        Get
            Return CType(Me("PreviewForm"), Rectangle)
        End Get
        Set(ByVal value As Rectangle)
            Me("PreviewForm") = value
        End Set
    End Property
End Class
End Namespace
