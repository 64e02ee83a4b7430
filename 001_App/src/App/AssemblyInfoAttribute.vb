Imports System.Reflection
Imports System.Runtime.InteropServices

' General Information about an assembly is controlled through the following 
' set of attributes. Change these attribute values to modify the information
' associated with an assembly.

<Assembly: AssemblyTitle("File Scanner")> 
<Assembly: AssemblyDescription("")> 
<Assembly: AssemblyProduct("File Scanner")> 
<Assembly: AssemblyCopyright("Copyright ©  2013")> 
<Assembly: AssemblyTrademark("")> 

' Setting ComVisible to false makes the types in this assembly not visible 
' to COM components.  If you need to access a type in this assembly from 
' COM, set the ComVisible attribute to true on that type.
<Assembly: ComVisible(False)> 

'The following GUID is for the ID of the typelib if this project is exposed to COM
<Assembly: Guid("22ed0471-ffb5-40cb-8086-954bb19d5f40")> 

' Version information for an assembly consists of the following four values:
'
'      Major Version
'      Minor Version 
'      Build Number
'      Revision
'

<Assembly: AssemblyVersion("1.0.21.0")> 
<Assembly: AssemblyFileVersion("1.0.21.0")> 

Namespace App
    Friend Class AssemblyInfoAttribute
        Inherits System.Attribute

        Public Sub New(ByVal str As String)
        End Sub
    End Class
End Namespace
