Namespace App
''' <summary>
''' A key of two BigInteger parts, the modulus and the exponent. BlobSet adds the parts of the
''' split form. Key bytes hold each part as a field: its byte count as a little-endian Int32,
''' then the bytes themselves.
''' </summary>
Friend Class ByteStream
    Inherits FlagWrapper

    Private ReadOnly _modulus As BigInteger
    Private ReadOnly _exponent As BigInteger

    Friend Sub New(ByVal isSet As Boolean, ByVal modulus As BigInteger, ByVal exponent As BigInteger)
        MyBase.New(isSet)
        Me._modulus = modulus
        Me._exponent = exponent
    End Sub

    Friend ReadOnly Property Modulus As BigInteger
        Get
            Return Me._modulus
        End Get
    End Property

    Friend ReadOnly Property Exponent As BigInteger
        Get
            Return Me._exponent
        End Get
    End Property

    ''' <summary>
    ''' Reads the two parts from where BlobSet.SerializeHeader writes them, in the same order.
    ''' </summary>
    Friend Shared Function Parse(ByVal data As Byte()) As ByteStream
        Dim position As Integer = EmbeddedData.ReadInt32(17720)
        Dim modulusBytes() As Byte = ReadField(data, position)
        Dim exponentBytes() As Byte = ReadField(data, position)
        Return New ByteStream(EmbeddedData.ReadInt32(17640) <> 0, New BigInteger(1, modulusBytes), New BigInteger(1, exponentBytes))
    End Function

    ''' <summary>
    ''' Writes field into buffer at position and returns the position right after it.
    ''' </summary>
    Friend Shared Function WriteField(ByVal field As Byte(), ByVal buffer As Byte(), ByVal position As Integer) As Integer
        BitConverter.GetBytes(field.Length).CopyTo(buffer, position)
        position += 4
        field.CopyTo(buffer, position)
        Return position + field.Length
    End Function

    ''' <summary>
    ''' Reads the field at position and moves position past it.
    ''' </summary>
    Friend Shared Function ReadField(ByVal data As Byte(), ByRef position As Integer) As Byte()
        Dim length As Integer = BitConverter.ToInt32(data, position)
        position += 4
        Dim field(length - 1) As Byte
        Array.Copy(data, position, field, 0, length)
        position += length
        Return field
    End Function

End Class

''' <summary>
''' Marks a key that CipherCore can run: ByteStream and BlobSet, through FlagWrapper.
''' </summary>
Friend Interface ICipherTransform
End Interface

''' <summary>
''' The key found by SegmentSearch, as its two-part form and its split form.
''' </summary>
Friend NotInheritable Class ValidatedPair

    Private ReadOnly _publicKey As ByteStream
    Private ReadOnly _privateKey As BlobSet

    Friend Sub New(ByVal publicKey As ByteStream, ByVal privateKey As BlobSet)
        Me._publicKey = publicKey
        Me._privateKey = privateKey
    End Sub

End Class

''' <summary>
''' The random source and the key size in bits that SegmentSearch draws its candidates with.
''' </summary>
Friend Class SegmentSource

    Private ReadOnly _source As Org.BouncyCastle.Security.SecureRandom
    Private ReadOnly _size As Integer

    Friend Sub New(ByVal source As Org.BouncyCastle.Security.SecureRandom, ByVal size As Integer)
        Me._source = source
        Me._size = size
    End Sub

    Friend ReadOnly Property Source As Org.BouncyCastle.Security.SecureRandom
        Get
            Return Me._source
        End Get
    End Property

    Friend ReadOnly Property Size As Integer
        Get
            Return Me._size
        End Get
    End Property

End Class

''' <summary>
''' A SegmentSource with the public exponent and the certainty of the prime test.
''' Built from a source and size alone, it has neither.
''' </summary>
Friend NotInheritable Class SegmentInfo
    Inherits SegmentSource

    Private ReadOnly _publicExponent As BigInteger
    Private ReadOnly _certainty As Integer

    Friend Sub New(ByVal source As Org.BouncyCastle.Security.SecureRandom, ByVal size As Integer)
        MyBase.New(source, size)
    End Sub

    Friend Sub New(ByVal publicExponent As BigInteger, ByVal source As Org.BouncyCastle.Security.SecureRandom, ByVal size As Integer, ByVal certainty As Integer)
        MyBase.New(source, size)
        Me._publicExponent = publicExponent
        Me._certainty = certainty
    End Sub

    Friend ReadOnly Property PublicExponent As BigInteger
        Get
            Return Me._publicExponent
        End Get
    End Property

    Friend ReadOnly Property Certainty As Integer
        Get
            Return Me._certainty
        End Get
    End Property

End Class
End Namespace
