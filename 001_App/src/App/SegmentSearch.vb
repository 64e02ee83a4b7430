Namespace App
''' <summary>
''' Finds two BigInteger candidates drawn from the segment source and packs them, with values
''' derived from them, into a ValidatedPair.
''' </summary>
Friend NotInheritable Class SegmentSearch
#Region "Privates"
    Private Const BlockCount As Integer = 12
    Private _segment As SegmentInfo
    ''' <summary>
    ''' Created once per type and shared by every instance, so all wrapped segments use the same
    ''' seed.
    ''' </summary>
    Private Shared ReadOnly _defaultPublicExponent As BigInteger = BigInteger.ValueOf(EmbeddedData.ReadInt32(17644))
#End Region

#Region "Publics"
    Public Sub New()

    End Sub
#End Region

#Region "Funcs"
    ''' <summary>
    ''' A SegmentInfo is used as given; any other source is wrapped with the shared seed, keeping
    ''' its Source and Size.
    ''' </summary>
    Friend Sub SetSegment(segment As SegmentSource)
        If TypeOf segment Is SegmentInfo Then
            Me._segment = DirectCast(segment, SegmentInfo)
        Else : Me._segment = New SegmentInfo(_defaultPublicExponent,
                                            segment.Source,
                                            segment.Size,
                                            EmbeddedData.ReadInt32(17616))
        End If
    End Sub

    ''' <summary>
    ''' SetSegment must run first; with _segment still Nothing the first member access throws
    ''' NullReferenceException.
    ''' </summary>
    Friend Function GenerateKeyPair() As ValidatedPair
        Dim phi As BigInteger
        Dim pMinusOne As BigInteger
        Dim qMinusOne As BigInteger
        Dim privateExponent As BigInteger
        Dim modulus As BigInteger
        Dim publicExponent As BigInteger
        Dim pBitLength As Integer = (Me._segment.Size + EmbeddedData.ReadInt32(17620)) \ EmbeddedData.ReadInt32(17624)
        ' pBitLength + qBitLength always equals Size, e.g. Size 100 with pBitLength 48 gives
        ' qBitLength 52, which is what the BitLength check in the second loop relies on.
        Dim qBitLength As Integer = Me._segment.Size - pBitLength

        Dim swap As BigInteger
        Dim p As BigInteger

        Dim q As BigInteger

        publicExponent = Me._segment.PublicExponent
        ' There is no retry limit: the loop only ends when a freshly built candidate passes all
        ' three checks.
        Do
            p = New BigInteger(pBitLength, EmbeddedData.ReadInt32(17628), Me._segment.Source)
            If Not Object.Equals(p.Mod(publicExponent), BigInteger.One) Then
                If p.IsProbablePrime(Me._segment.Certainty) Then
                    If Object.Equals(publicExponent.Gcd(p.Subtract(BigInteger.One)), BigInteger.One) Then
                        Exit Do
                    End If
                End If
            End If
        Loop
        ' The second candidate must differ from the first. When the combined length misses Size,
        ' the first candidate is replaced by the merge and the search goes on, so p can
        ' change here.
        Do
            q = New BigInteger(qBitLength, EmbeddedData.ReadInt32(17632), Me._segment.Source)
            If Not Object.Equals(q, p) Then
                If Not Object.Equals(q.Mod(publicExponent), BigInteger.One) Then
                    If q.IsProbablePrime(Me._segment.Certainty) Then
                        If Object.Equals(publicExponent.Gcd(q.Subtract(BigInteger.One)), BigInteger.One) Then
                            ' modulus is only assigned on this path, and the loop only exits after
                            ' it, so it is always set below.
                            modulus = p.Multiply(q)
                            If modulus.BitLength = Me._segment.Size Then
                                Exit Do
                            Else : p = p.Max(q)
                            End If
                        End If
                    End If
                End If
            End If
        Loop

        ' Orders the two candidates by CompareTo; every value built below depends on which one
        ' ends up in p.
        If p.CompareTo(q) < EmbeddedData.ReadInt32(17636) Then
            swap = p
            p = q
            q = swap
        End If
        pMinusOne = p.Subtract(BigInteger.One)
        qMinusOne = q.Subtract(BigInteger.One)
        phi = pMinusOne.Multiply(qMinusOne)
        privateExponent = publicExponent.ModInverse(phi)
        Dim dP As BigInteger = privateExponent.Remainder(pMinusOne)
        Dim dQ As BigInteger = privateExponent.Remainder(qMinusOne)
        Dim qInv As BigInteger = q.ModInverse(p)

        Return New ValidatedPair(New ByteStream(EmbeddedData.ReadInt32(17640) <> 0, modulus, publicExponent),
                                    New BlobSet(modulus, publicExponent, privateExponent, p, q, dP, dQ, qInv))
    End Function
#End Region
End Class
End Namespace
