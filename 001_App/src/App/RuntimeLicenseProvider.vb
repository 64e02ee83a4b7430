' Supplies component licenses from a shared per-type cache of LicenseClient objects. CacheLicense
' must fill the cache before licensed components are created. GetLicense then wraps the cached
' client in a RuntimeLicense. In Runtime mode it records the client's key in the license context.
' In other modes it restores a key saved in the context or embedded in registered assemblies. Any
' exception yields Nothing.
Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Formatters.Binary

Namespace App
    <System.Runtime.InteropServices.ComVisible(False)> _
    Friend NotInheritable Class RuntimeLicenseProvider
        Inherits LicenseProvider

        ''' <summary>
        ''' Keyed by the licensed component's Type; caching again for the same type replaces the
        ''' earlier client.
        ''' </summary>
        Friend Shared _licenseCache As New Hashtable
        ''' <summary>
        ''' Assemblies whose manifest resources GetLicense searches when the context has no saved
        ''' key.
        ''' </summary>
        Friend Shared _licensedAssemblies As New ArrayList

        Public Shared Sub RegisterAssembly(ByVal licensedAssembly As Assembly)
            Dim i As Integer = _licensedAssemblies.IndexOf(licensedAssembly)
        End Sub

        Public Shared Sub CacheLicense(ByVal licenseType As Type, ByVal client As LicenseClient)
            _licenseCache(licenseType) = client
        End Sub

        Public Shared Function GetCachedLicense(ByVal licenseType As Type) As LicenseClient
            Return TryCast(_licenseCache(licenseType), LicenseClient)
        End Function

        Public Overrides Function GetLicense(ByVal context As LicenseContext, ByVal type As Type, ByVal instance As Object, ByVal allowExceptions As Boolean) As License
            Try
                Dim client As LicenseClient = Nothing
                client = TryCast(_licenseCache(type), LicenseClient)
                ' Runtime mode returns Nothing if no client is cached; every other mode loads a
                ' key into the cached client.
                Select Case context.UsageMode
                    Case LicenseUsageMode.Runtime
                        If client Is Nothing Then
                            Return Nothing
                        Else
                            If String.IsNullOrEmpty(client.LicenseKey) Then
                                Dim isValid As Boolean = client.Validate()
                            End If
                            ' A trial client records its trial key in the context instead of
                            ' LicenseKey.
                            Dim runtimeKey As String = If(client.IsTrial, client.GetTrialKey(), client.LicenseKey)
                            context.SetSavedLicenseKey(type, runtimeKey)
                            Return New RuntimeLicense(client)
                        End If
                    Case Else
                        ' A key saved in the context wins; embedded resources are searched only
                        ' when it is missing or empty.
                        Dim savedKey As String = context.GetSavedLicenseKey(type, Nothing)
                        If Not String.IsNullOrEmpty(savedKey) Then
                            client.LicenseKey = savedKey
                        Else
                            Dim licensedAssembly As Assembly
                            Dim resourceName As String
                            Dim resourceStream As Stream
                            Dim formatter As IFormatter
                            Dim licenseData As Object()
                            Dim licenseKeys As Hashtable
                            For Each licensedAssembly In _licensedAssemblies
                                For Each resourceName In licensedAssembly.GetManifestResourceNames()
                                    If resourceName.Trim().StartsWith("LicenseProvider:") Then
                                        resourceStream = licensedAssembly.GetManifestResourceStream(resourceName)
                                        If Not resourceStream Is Nothing Then
                                            formatter = New BinaryFormatter()
                                            licenseData = TryCast(formatter.Deserialize(resourceStream), Object())
                                            resourceStream.Close()
                                            If Not licenseData Is Nothing Then
                                                ' Index 1 of the deserialized array must be a
                                                ' Hashtable mapping type full names to keys;
                                                ' anything else throws, and the method returns
                                                ' Nothing.
                                                licenseKeys = CType(licenseData(1), Hashtable)
                                                savedKey = TryCast(licenseKeys(type.FullName), String)
                                                If Not String.IsNullOrEmpty(savedKey) Then
                                                    ' The loops never exit early, so the last matching
                                                    ' resource with a key for this type wins.
                                                    client.LicenseKey = savedKey
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            Next
                        End If
                        Return New RuntimeLicense(client)
                End Select
            Catch
            End Try
            ' Reached only after a caught exception, since every Select branch returns.
            Return Nothing
        End Function

    End Class
End Namespace
