' Adapts a LicenseClient to the System.ComponentModel License type for
' RuntimeLicenseProvider.GetLicense. LicenseKey reads through to the client, InnerLicense returns
' it, and disposing the license disposes the client too.
Imports System.ComponentModel

Namespace App
    <System.Runtime.InteropServices.ComVisible(False)> _
    Friend NotInheritable Class RuntimeLicense
        Inherits License

        Private _client As LicenseClient

        Public Sub New(ByVal client As LicenseClient)
            Me._client = client
        End Sub

        Public Overrides ReadOnly Property LicenseKey As String
            Get
                Return _client.LicenseKey
            End Get
        End Property

        Public Overrides Sub Dispose()
            _client.Dispose()
        End Sub

        Public ReadOnly Property InnerLicense As LicenseClient
            Get
                Return Me._client
            End Get
        End Property
    End Class
End Namespace
