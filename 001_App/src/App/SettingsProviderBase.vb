Imports System.Collections.Specialized
Imports System.Configuration
Imports System.IO

Namespace App
''' <summary>
''' Keeps the settings of every property that names a derived provider in one SettingsStore,
''' saved to a file in the app data folder named after GetApplicationName.
''' </summary>
Friend MustInherit Class SettingsProviderBase
    Inherits SettingsProvider

    Private _store As SettingsStore

    Friend MustOverride Function GetApplicationName() As String

    ''' <summary>
    ''' ApplicationSettingsBase initializes the provider without a name.
    ''' </summary>
    Public Overrides Sub Initialize(name As String, config As NameValueCollection)
        If String.IsNullOrEmpty(name) Then name = Me.GetType().Name
        MyBase.Initialize(name, config)
    End Sub

    Public Overrides Property ApplicationName As String
        Get
            Return Me.GetApplicationName()
        End Get
        Set(value As String)
        End Set
    End Property

    Private ReadOnly Property Store As SettingsStore
        Get
            If _store Is Nothing Then
                _store = New SettingsStore(New FileByteStorage(Path.Combine(AppPaths.GetAppDataDirectory(), Me.GetApplicationName() & ".settings")))
                _store.Initialize()
            End If
            Return _store
        End Get
    End Property

    ''' <summary>
    ''' A property with no stored entry keeps its default value.
    ''' </summary>
    Public Overrides Function GetPropertyValues(context As SettingsContext, collection As SettingsPropertyCollection) As SettingsPropertyValueCollection
        Dim values As New SettingsPropertyValueCollection()
        For Each prop As SettingsProperty In collection
            Dim value As New SettingsPropertyValue(prop)
            If Me.Store.Entries.ContainsKey(prop.Name) Then
                value.SerializedValue = Me.Store.Entries(prop.Name)
            End If
            values.Add(value)
        Next
        Return values
    End Function

    Public Overrides Sub SetPropertyValues(context As SettingsContext, collection As SettingsPropertyValueCollection)
        For Each value As SettingsPropertyValue In collection
            Me.Store.Entries(value.Name) = value.SerializedValue
        Next
        Me.Store.Save()
    End Sub
End Class
End Namespace
