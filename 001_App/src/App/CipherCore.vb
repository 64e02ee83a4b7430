' Raises byte blocks to a power modulo a key's modulus, either as one power or split over the
' key's two prime factors. Initialize must run first, because it stores the key, the direction and
' the modulus bit length that every other method reads. A block goes through PrepareBlock, which
' turns bytes into an integer, then MixBlocks, which takes the power, then ExtractBytes, which
' turns the result back into bytes. Block sizes are derived from the modulus bit length and values
' read from EmbeddedData, with a separate formula for each direction.
Namespace App
Friend NotInheritable Class CipherCore

    Private _key As ByteStream
    Private _forEncryption As Boolean
    Private _bitLength As Integer

    Friend Sub Initialize(ByVal forEncryption As Boolean, ByVal transform As ICipherTransform)
        ' The transform must be a ByteStream at runtime or the cast throws; MixBlocks later checks
        ' whether it is the split BlobSet form.
        _key = DirectCast(transform, ByteStream)
        _forEncryption = forEncryption
        ' Cached here so the block-size methods do not re-read the modulus; calling Initialize
        ' again with another key refreshes it.
        _bitLength = _key.Modulus.BitLength
    End Sub

    Friend Function GetOutputBlockSize() As Integer
        If _forEncryption Then
            Return (_bitLength - EmbeddedData.ReadInt32(17968)) \ EmbeddedData.ReadInt32(17972)
        End If
        Return (_bitLength + EmbeddedData.ReadInt32(17976)) \ EmbeddedData.ReadInt32(17980)
    End Function

    Friend Function GetInputBlockSize() As Integer
        If _forEncryption Then
            Return (_bitLength + EmbeddedData.ReadInt32(17984)) \ EmbeddedData.ReadInt32(17988)
        End If
        Return (_bitLength - EmbeddedData.ReadInt32(17992)) \ EmbeddedData.ReadInt32(17996)
    End Function

    Friend Function PrepareBlock(ByVal input As Byte(), ByVal offset As Integer, ByVal length As Integer) As BigInteger
        Dim block As Byte()
        ' The caller's array is used as is only when it is exactly the block; otherwise the slice
        ' is copied so the integer covers just length bytes.
        If offset <> 0 OrElse length <> input.Length Then
            block = New Byte(length - 1) {}
            Array.Copy(input, offset, block, EmbeddedData.ReadInt32(18012), length)
        Else
            block = input
        End If
        ' The block bytes are read as a big-endian magnitude, with the sign argument taken from
        ' EmbeddedData.
        Dim result As New BigInteger(EmbeddedData.ReadInt32(18016), block)
        Return result
    End Function

    Friend Function ExtractBytes(ByVal block As BigInteger) As Byte()
        ' ToByteArrayUnsigned drops leading zero bytes, so a result can be shorter than a full
        ' block.
        Dim bytes As Byte() = block.ToByteArrayUnsigned()
        If _forEncryption Then
            Dim size As Integer = GetInputBlockSize()
            ' When encrypting, short results are left-padded with zeros to a fixed size: a 3-byte
            ' result with size 5 lands in positions 2 to 4.
            If bytes.Length < size Then
                Dim padded As Byte() = New Byte(size - 1) {}
                bytes.CopyTo(padded, padded.Length - bytes.Length)
                bytes = padded
            End If
        End If
        Return bytes
    End Function

    Friend Function MixBlocks(ByVal input As BigInteger) As BigInteger
        ' With the split key, the power is taken modulo p and q separately, then joined by the
        ' Chinese remainder rule ((first - second) * qInv mod p) * q + second.
        ' For example, p 5, q 3, first 2, second 1, qInv 2 give 2 * 3 + 1 = 7.
        If TypeOf _key Is BlobSet Then
            ' The split form replaces one full-size power with two smaller powers modulo p and q.
            Dim blobs As BlobSet = DirectCast(_key, BlobSet)
            Dim p As BigInteger = blobs.P
            Dim q As BigInteger = blobs.Q
            Dim dP As BigInteger = blobs.DP
            Dim dQ As BigInteger = blobs.DQ
            Dim qInv As BigInteger = blobs.QInv
            Dim first As BigInteger = input.Remainder(p).ModPow(dP, p)
            Dim second As BigInteger = input.Remainder(q).ModPow(dQ, q)
            Dim mixed As BigInteger = first.Subtract(second)
            mixed = mixed.Multiply(qInv)
            mixed = mixed.Mod(p)
            Dim result As BigInteger = mixed.Multiply(q)
            result = result.Add(second)
            Return result
        End If
        ' With the plain form, a single power is taken with the key's exponent over the full
        ' modulus.
        Return input.ModPow(_key.Exponent, _key.Modulus)
    End Function

End Class
End Namespace
