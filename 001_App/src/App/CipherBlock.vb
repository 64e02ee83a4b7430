Namespace App
''' <summary>
''' An arbitrary-precision integer for the cipher code. The arithmetic, the probable-prime search
''' and the modular inverse are BouncyCastle's BigInteger; several members are the same operation
''' under the name each caller uses.
''' </summary>
Friend NotInheritable Class CipherBlock

    Private ReadOnly _value As Org.BouncyCastle.Math.BigInteger

    Friend Shared ReadOnly Unit As New CipherBlock(Org.BouncyCastle.Math.BigInteger.One)

    Private Sub New(ByVal value As Org.BouncyCastle.Math.BigInteger)
        Me._value = value
    End Sub

    ''' <summary>
    ''' Builds the value from a sign (-1, 0 or 1) and a big-endian magnitude.
    ''' </summary>
    Friend Sub New(ByVal sign As Integer, ByVal magnitude As Byte())
        Me.New(New Org.BouncyCastle.Math.BigInteger(sign, magnitude))
    End Sub

    ''' <summary>
    ''' A random probable prime of bitLength bits, prime with a certainty of 1 - 2^-certainty.
    ''' </summary>
    Friend Sub New(ByVal bitLength As Integer, ByVal certainty As Integer, ByVal source As Org.BouncyCastle.Security.SecureRandom)
        Me.New(New Org.BouncyCastle.Math.BigInteger(bitLength, certainty, source))
    End Sub

    Friend Shared Function FromValue(ByVal value As Integer) As CipherBlock
        Return New CipherBlock(Org.BouncyCastle.Math.BigInteger.ValueOf(value))
    End Function

    Friend ReadOnly Property BitLength As Integer
        Get
            Return Me._value.BitLength
        End Get
    End Property

    Friend ReadOnly Property Length As Integer
        Get
            Return Me.BitLength
        End Get
    End Property

    ''' <summary>
    ''' The number of bytes that GetBytes returns.
    ''' </summary>
    Friend ReadOnly Property Size As Integer
        Get
            Return Me._value.GetLengthofByteArrayUnsigned()
        End Get
    End Property

    ''' <summary>
    ''' The magnitude as unsigned big-endian bytes, without leading zeros.
    ''' </summary>
    Friend Function GetBytes() As Byte()
        Return Me._value.ToByteArrayUnsigned()
    End Function

    Friend Function Add(ByVal v As CipherBlock) As CipherBlock
        Return New CipherBlock(Me._value.Add(v._value))
    End Function

    Friend Function Subtract(ByVal v As CipherBlock) As CipherBlock
        Return New CipherBlock(Me._value.Subtract(v._value))
    End Function

    Friend Function Shift(ByVal v As CipherBlock) As CipherBlock
        Return Me.Subtract(v)
    End Function

    Friend Function Multiply(ByVal v As CipherBlock) As CipherBlock
        Return New CipherBlock(Me._value.Multiply(v._value))
    End Function

    Friend Function Combine(ByVal v As CipherBlock) As CipherBlock
        Return Me.Multiply(v)
    End Function

    ''' <summary>
    ''' The least non-negative residue modulo v.
    ''' </summary>
    Friend Function Modulo(ByVal v As CipherBlock) As CipherBlock
        Return New CipherBlock(Me._value.Mod(v._value))
    End Function

    Friend Function Mix(ByVal m As CipherBlock) As CipherBlock
        Return Me.Modulo(m)
    End Function

    ''' <summary>
    ''' The remainder of truncated division; it takes the sign of this value.
    ''' </summary>
    Friend Function Remainder(ByVal v As CipherBlock) As CipherBlock
        Return New CipherBlock(Me._value.Remainder(v._value))
    End Function

    Friend Function Project(ByVal v As CipherBlock) As CipherBlock
        Return Me.Remainder(v)
    End Function

    Friend Function ModPow(ByVal exponent As CipherBlock, ByVal modulus As CipherBlock) As CipherBlock
        Return New CipherBlock(Me._value.ModPow(exponent._value, modulus._value))
    End Function

    ''' <summary>
    ''' The inverse of this value modulo v.
    ''' </summary>
    Friend Function Split(ByVal v As CipherBlock) As CipherBlock
        Return New CipherBlock(Me._value.ModInverse(v._value))
    End Function

    ''' <summary>
    ''' The greatest common divisor.
    ''' </summary>
    Friend Function Apply(ByVal v As CipherBlock) As CipherBlock
        Return New CipherBlock(Me._value.Gcd(v._value))
    End Function

    ''' <summary>
    ''' The larger of the two values.
    ''' </summary>
    Friend Function Merge(ByVal v As CipherBlock) As CipherBlock
        Return New CipherBlock(Me._value.Max(v._value))
    End Function

    ''' <summary>
    ''' True when the value is a probable prime with a certainty of 1 - 2^-certainty.
    ''' </summary>
    Friend Function IsWithin(ByVal certainty As Integer) As Boolean
        Return Me._value.IsProbablePrime(certainty)
    End Function

    Friend Function CompareTo(ByVal v As CipherBlock) As Integer
        Return Me._value.CompareTo(v._value)
    End Function

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim other As CipherBlock = TryCast(obj, CipherBlock)
        Return other IsNot Nothing AndAlso Me._value.Equals(other._value)
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return Me._value.GetHashCode()
    End Function

End Class
End Namespace
