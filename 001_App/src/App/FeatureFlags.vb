' Declares a 32-bit unsigned flag set: each FlagN member is one bit, values combine with Or and
' test with And, and the Mask members name fixed unions of those bits.
Imports System.Xml.XPath
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraRichEdit
Imports DevExpress.XtraRichEdit.API.Native

Namespace App
    <Flags()>
    Friend Enum FeatureFlags As UInteger

        None = 0UI
        Flag1 = 1UI
        Flag2 = 2UI
        Flag4 = 4UI
        ''' <summary>
        ''' Equals Flag2 Or Flag4, not a separate bit.
        ''' </summary>
        Mask6 = 6UI
        Flag8 = 8UI
        Flag16 = 16UI
        Flag32 = 32UI
        Flag64 = 64UI
        Flag128 = 128UI
        Flag256 = 256UI
        Flag512 = 512UI
        Flag1024 = 1024UI
        Flag2048 = 2048UI
        Flag4096 = 4096UI
        Flag8192 = 8192UI
        Flag16384 = 16384UI
        Flag32768 = 32768UI
        Flag65536 = 65536UI
        Flag131072 = 131072UI
        Flag262144 = 262144UI
        Flag524288 = 524288UI
        Flag1048576 = 1048576UI
        Flag2097152 = 2097152UI
        Flag4194304 = 4194304UI
        Flag8388608 = 8388608UI
        Flag16777216 = 16777216UI
        Flag33554432 = 33554432UI
        Flag67108864 = 67108864UI
        Flag134217728 = 134217728UI
        Flag268435456 = 268435456UI
        Flag536870912 = 536870912UI
        Flag1073741824 = 1073741824UI
        ''' <summary>
        ''' Needs the UInteger base; Integer could not hold this bit.
        ''' </summary>
        Flag2147483648 = 2147483648UI

        ''' <summary>
        ''' Equals Flag32768 Or Flag2048 Or Flag1024 Or Flag512.
        ''' </summary>
        Mask36352 = 36352UI
        ''' <summary>
        ''' Adds Flag262144 to Mask36352.
        ''' </summary>
        Mask298496 = 298496UI
        Mask302182720 = 302182720UI
        Mask641728512 = 641728512UI
        ''' <summary>
        ''' Equals Flag33554432 Or Flag131072 Or Flag256.
        ''' </summary>
        Mask33685760 = 33685760UI
    End Enum
End Namespace
