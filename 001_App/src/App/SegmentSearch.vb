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
    Private Shared ReadOnly _seed As BigInteger = BigInteger.ValueOf(EmbeddedData.ReadInt32(17644))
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
        Else : Me._segment = New SegmentInfo(_seed,
                                            segment.Source,
                                            segment.Size,
                                            EmbeddedData.ReadInt32(17616))
        End If
    End Sub

    ''' <summary>
    ''' SetSegment must run first; with _segment still Nothing the first member access throws
    ''' NullReferenceException.
    ''' </summary>
    Friend Function FindBestPair() As ValidatedPair
        Dim lSplitLine As BigInteger
        Dim lTopLeft As BigInteger
        Dim lBotRight As BigInteger
        Dim lSplitRegion As BigInteger
        Dim lOffset As BigInteger
        Dim lOrigin As BigInteger
        Dim tmpX As Integer = (Me._segment.Size + EmbeddedData.ReadInt32(17620)) \ EmbeddedData.ReadInt32(17624)
        ' tmpX + tmpY always equals Size, e.g. Size 100 with tmpX 48 gives tmpY 52, which is what
        ' the BitLength check in the second loop relies on.
        Dim tmpY As Integer = Me._segment.Size - tmpX

        Dim lSnapColumn As BigInteger
        Dim lCurrentPosition As BigInteger

        Dim lDistControl As BigInteger

        lOrigin = Me._segment.Second
        ' There is no retry limit: the loop only ends when a freshly built candidate passes all
        ' three checks.
        Do
            lCurrentPosition = New BigInteger(tmpX, EmbeddedData.ReadInt32(17628), Me._segment.Source)
            If Not Object.Equals(lCurrentPosition.Mod(lOrigin), BigInteger.One) Then
                If lCurrentPosition.IsProbablePrime(Me._segment.Limit) Then
                    If Object.Equals(lOrigin.Gcd(lCurrentPosition.Subtract(BigInteger.One)), BigInteger.One) Then
                        Exit Do
                    End If
                End If
            End If
        Loop
        ' The second candidate must differ from the first. When the combined length misses Size,
        ' the first candidate is replaced by the merge and the search goes on, so lCurrentPosition
        ' can change here.
        Do
            lDistControl = New BigInteger(tmpY, EmbeddedData.ReadInt32(17632), Me._segment.Source)
            If Not Object.Equals(lDistControl, lCurrentPosition) Then
                If Not Object.Equals(lDistControl.Mod(lOrigin), BigInteger.One) Then
                    If lDistControl.IsProbablePrime(Me._segment.Limit) Then
                        If Object.Equals(lOrigin.Gcd(lDistControl.Subtract(BigInteger.One)), BigInteger.One) Then
                            ' lOffset is only assigned on this path, and the loop only exits after
                            ' it, so it is always set below.
                            lOffset = lCurrentPosition.Multiply(lDistControl)
                            If lOffset.BitLength = Me._segment.Size Then
                                Exit Do
                            Else : lCurrentPosition = lCurrentPosition.Max(lDistControl)
                            End If
                        End If
                    End If
                End If
            End If
        Loop

        ' Orders the two candidates by CompareTo; every value built below depends on which one
        ' ends up in lCurrentPosition.
        If lCurrentPosition.CompareTo(lDistControl) < EmbeddedData.ReadInt32(17636) Then
            lSnapColumn = lCurrentPosition
            lCurrentPosition = lDistControl
            lDistControl = lSnapColumn
        End If
        lTopLeft = lCurrentPosition.Subtract(BigInteger.One)
        lBotRight = lDistControl.Subtract(BigInteger.One)
        lSplitLine = lTopLeft.Multiply(lBotRight)
        lSplitRegion = lOrigin.ModInverse(lSplitLine)
        Dim lTopRight As BigInteger = lSplitRegion.Remainder(lTopLeft)
        Dim lBotLeft As BigInteger = lSplitRegion.Remainder(lBotRight)
        Dim lSpan As BigInteger = lDistControl.ModInverse(lCurrentPosition)

        Return New ValidatedPair(New ByteStream(EmbeddedData.ReadInt32(17640) <> 0, lOffset, lOrigin),
                                    New BlobSet(lOffset, lOrigin, lSplitRegion, lCurrentPosition, lDistControl, lTopRight, lBotLeft, lSpan))
    End Function
#End Region
End Class
End Namespace
