Namespace App
''' <summary>
''' Finds two CipherBlock candidates drawn from the segment source and packs them, with values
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
    Private Shared ReadOnly _seed As CipherBlock = CipherBlock.FromValue(EmbeddedData.ReadInt32(17644))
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
        Dim lSplitLine As CipherBlock
        Dim lTopLeft As CipherBlock
        Dim lBotRight As CipherBlock
        Dim lSplitRegion As CipherBlock
        Dim lOffset As CipherBlock
        Dim lOrigin As CipherBlock
        Dim tmpX As Integer = (Me._segment.Size + EmbeddedData.ReadInt32(17620)) \ EmbeddedData.ReadInt32(17624)
        ' tmpX + tmpY always equals Size, e.g. Size 100 with tmpX 48 gives tmpY 52, which is what
        ' the Length check in the second loop relies on.
        Dim tmpY As Integer = Me._segment.Size - tmpX

        Dim lSnapColumn As CipherBlock
        Dim lCurrentPosition As CipherBlock

        Dim lDistControl As CipherBlock

        lOrigin = Me._segment.Second
        ' There is no retry limit: the loop only ends when a freshly built candidate passes all
        ' three checks.
        Do
            lCurrentPosition = New CipherBlock(tmpX, EmbeddedData.ReadInt32(17628), Me._segment.Source)
            If Not Object.Equals(lCurrentPosition.Mix(lOrigin), CipherBlock.Unit) Then
                If lCurrentPosition.IsWithin(Me._segment.Limit) Then
                    If Object.Equals(lOrigin.Apply(lCurrentPosition.Shift(CipherBlock.Unit)), CipherBlock.Unit) Then
                        Exit Do
                    End If
                End If
            End If
        Loop
        ' The second candidate must differ from the first. When the combined length misses Size,
        ' the first candidate is replaced by the merge and the search goes on, so lCurrentPosition
        ' can change here.
        Do
            lDistControl = New CipherBlock(tmpY, EmbeddedData.ReadInt32(17632), Me._segment.Source)
            If Not Object.Equals(lDistControl, lCurrentPosition) Then
                If Not Object.Equals(lDistControl.Mix(lOrigin), CipherBlock.Unit) Then
                    If lDistControl.IsWithin(Me._segment.Limit) Then
                        If Object.Equals(lOrigin.Apply(lDistControl.Shift(CipherBlock.Unit)), CipherBlock.Unit) Then
                            ' lOffset is only assigned on this path, and the loop only exits after
                            ' it, so it is always set below.
                            lOffset = lCurrentPosition.Combine(lDistControl)
                            If lOffset.Length = Me._segment.Size Then
                                Exit Do
                            Else : lCurrentPosition = lCurrentPosition.Merge(lDistControl)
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
        lTopLeft = lCurrentPosition.Shift(CipherBlock.Unit)
        lBotRight = lDistControl.Shift(CipherBlock.Unit)
        lSplitLine = lTopLeft.Combine(lBotRight)
        lSplitRegion = lOrigin.Split(lSplitLine)
        Dim lTopRight As CipherBlock = lSplitRegion.Project(lTopLeft)
        Dim lBotLeft As CipherBlock = lSplitRegion.Project(lBotRight)
        Dim lSpan As CipherBlock = lDistControl.Split(lCurrentPosition)

        Return New ValidatedPair(New ByteStream(EmbeddedData.ReadInt32(17640) <> 0, lOffset, lOrigin),
                                    New BlobSet(lOffset, lOrigin, lSplitRegion, lCurrentPosition, lDistControl, lTopRight, lBotLeft, lSpan))
    End Function
#End Region
End Class
End Namespace
