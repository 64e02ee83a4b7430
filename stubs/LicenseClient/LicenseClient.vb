' Stand-in for the licensing client library that App/LicenseManager.vb, App/RuntimeLicense.vb,
' App/RuntimeLicenseProvider.vb and App/AppState.vb use, which no registry reached here serves.
' There is no licensing service behind it: it holds what the program sets, knows no valid key,
' refuses every activation and validation, and has no licence date, owner or seats.
Namespace App

    ''' <summary>
    ''' How the client stores its licence. The program casts its values from integers; the
    ''' stand-in gives none of them a meaning.
    ''' </summary>
    Public Enum OptionSet1
        None = 0
    End Enum

    ''' <summary>
    ''' The kind of licence a token asks about. The program casts its values from integers; the
    ''' stand-in gives none of them a meaning.
    ''' </summary>
    Public Enum Kind01
        None = 0
    End Enum

    ''' <summary>
    ''' A request to validate one kind of licence for a product on a machine.
    ''' </summary>
    Public Class LicenseToken

        ''' <summary>
        ''' The client is not kept: with no licensing service, no token is checked against it.
        ''' </summary>
        Public Sub New(ByVal client As LicenseClient)
        End Sub

        Public Property ProductName As String = String.Empty
        Public Property MachineName As String = String.Empty
        Public Property LicenseKind As Kind01

    End Class

    ''' <summary>
    ''' The licence of this installation. With no licensing service to ask, no key is ever valid:
    ''' every check answers False and activation is always refused.
    ''' </summary>
    Public Class LicenseClient
        Implements IDisposable

        Public Sub New(ByVal mode As OptionSet1, ByVal validationKey As String)
            Me.LicenseMode = mode
        End Sub

        Public ReadOnly Property LicenseMode As OptionSet1
        ''' <summary>
        ''' Zero: no licence type was ever granted.
        ''' </summary>
        Public ReadOnly Property LicenseType As Integer
        ''' <summary>
        ''' Zero: no seats or days were ever granted.
        ''' </summary>
        Public ReadOnly Property LicenseQty As Integer
        ''' <summary>
        ''' Date.MinValue: no licence was ever issued.
        ''' </summary>
        Public ReadOnly Property LicenseDate As Date
        Public ReadOnly Property LicenseOwner As String = String.Empty
        Public Property LicenseKey As String = String.Empty
        Public Property RegistrationCode As String = String.Empty
        Public Property RegistryKey As String = String.Empty
        Public Property ActivationServiceUrl As String = String.Empty

        ''' <summary>
        ''' No trial is ever granted.
        ''' </summary>
        Public ReadOnly Property IsTrial As Boolean

        Public Function GetTrialKey() As String
            Return String.Empty
        End Function

        Public Function Validate() As Boolean
            Return False
        End Function

        Public Function IsLicenseValid() As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Would send RegistrationCode to ActivationServiceUrl; there is no service, so the
        ''' activation is refused and nothing changes.
        ''' </summary>
        Public Function ValidateLicenseWebMethod() As Boolean
            Return False
        End Function

        Public Function UseActivationServer() As Boolean
            Return False
        End Function

        Public Function HasActivationKey() As Boolean
            Return False
        End Function

        Public Function CryptoLicenseIsValid(ByVal token As LicenseToken) As Boolean
            Return False
        End Function

        ''' <summary>
        ''' Holds no resources; here for the callers that dispose it.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

End Namespace
