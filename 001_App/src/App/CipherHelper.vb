' Wraps CipherCore so that whole byte arrays can be processed in fixed-size chunks, and creates
' new key pairs. EncryptBytes and DecryptBytes pick the key format from one byte of the serialized
' key and initialize a fresh helper. They then walk the data in steps of the output block size,
' send each slice through ProcessChunk and join the results. ProcessChunk chains the core's
' PrepareBlock, MixBlocks and ExtractBytes, so Initialize must run before any chunk is processed.
' The direction flag and the start offset come from EmbeddedData, not from the method names.
Namespace App
Friend NotInheritable Class CipherHelper

    Private _core As CipherCore

    Friend ReadOnly Property ResourceText() As String
        Get
            Return StringTable.ReadString(29933)
        End Get
    End Property

    Friend Sub Initialize(ByVal forEncryption As Boolean, ByVal transform As ICipherTransform)
        ' The core is created once and reused, so initializing the helper again only swaps the key
        ' and the direction.
        If _core Is Nothing Then
            _core = New CipherCore()
        End If
        _core.Initialize(forEncryption, transform)
    End Sub

    ''' <summary>
    ''' Unlike ProcessChunk, these size getters do not check for a missing core and fail if
    ''' Initialize was never called.
    ''' </summary>
    Friend Function GetOutputBlockSize() As Integer
        Return _core.GetOutputBlockSize()
    End Function

    Friend Function GetInputBlockSize() As Integer
        Return _core.GetInputBlockSize()
    End Function

    Friend Function ProcessChunk(ByVal input As Byte(), ByVal offset As Integer, ByVal length As Integer) As Byte()
        If _core Is Nothing Then
            Throw New InvalidOperationException(StringTable.ReadString(29940))
        End If
        Return _core.ExtractBytes(_core.MixBlocks(_core.PrepareBlock(input, offset, length)))
    End Function

    Friend Shared Function CreateTransform(ByVal size As Integer) As ValidatedPair
        Dim search As New SegmentSearch()
        ' The pair is generated from a Bouncy Castle SecureRandom, with the requested size passed
        ' in SegmentInfo.
        search.SetSegment(New SegmentInfo(New Org.BouncyCastle.Security.SecureRandom(), size))
        Return search.GenerateKeyPair()
    End Function

    Friend Shared Function EncryptBytes(ByVal data As Byte(), ByVal key As Byte()) As Byte()
        Dim helper As New CipherHelper()
        Dim transform As ICipherTransform
        ' One key byte, at an index read from EmbeddedData, selects the format: zero parses the
        ' plain modulus-and-exponent form, and any other value parses the split BlobSet form.
        If key(EmbeddedData.ReadInt32(17944)) = 0 Then
            transform = ByteStream.Parse(key)
        Else
            transform = BlobSet.Parse(key)
        End If
        helper.Initialize(EmbeddedData.ReadInt32(17948) <> 0, transform)
        ' The last chunk may be shorter than the step: 10 bytes with a step of 4 give chunks of 4,
        ' 4 and 2 bytes.
        Dim blockSize As Integer = helper.GetOutputBlockSize()
        Dim chunks As New ArrayList()
        Dim offset As Integer = EmbeddedData.ReadInt32(17952)
        While offset < data.Length
            Dim length As Integer = Math.Min(blockSize, data.Length - offset)
            chunks.AddRange(helper.ProcessChunk(data, offset, length))
            offset += blockSize
        End While
        ' The bytes are collected in an ArrayList and converted back to a byte array; empty data
        ' gives an empty array.
        Return DirectCast(chunks.ToArray(GetType(Byte)), Byte())
    End Function

    Friend Shared Function DecryptBytes(ByVal data As Byte(), ByVal key As Byte()) As Byte()
        Dim helper As New CipherHelper()
        Dim transform As ICipherTransform
        ' Follows the same steps as EncryptBytes, but reads its own EmbeddedData values for the
        ' key byte index, the direction and the start offset.
        If key(EmbeddedData.ReadInt32(17956)) = 0 Then
            transform = ByteStream.Parse(key)
        Else
            transform = BlobSet.Parse(key)
        End If
        helper.Initialize(EmbeddedData.ReadInt32(17960) <> 0, transform)
        Dim blockSize As Integer = helper.GetOutputBlockSize()
        Dim chunks As New ArrayList()
        Dim offset As Integer = EmbeddedData.ReadInt32(17964)
        While offset < data.Length
            Dim length As Integer = Math.Min(blockSize, data.Length - offset)
            chunks.AddRange(helper.ProcessChunk(data, offset, length))
            offset += blockSize
        End While
        Return DirectCast(chunks.ToArray(GetType(Byte)), Byte())
    End Function

End Class
End Namespace
