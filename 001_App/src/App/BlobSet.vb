Namespace App
	''' <summary>
	''' Holds eight BigInteger fields: PartOne and PartTwo go to the ByteStream base, the other six
	''' are kept here.
	''' </summary>
	Friend NotInheritable Class BlobSet
		Inherits ByteStream

		Private ReadOnly _second As BigInteger
		Private ReadOnly _third As BigInteger
		Private ReadOnly _fourth As BigInteger
		Private ReadOnly _fifth As BigInteger
		Private ReadOnly _sixth As BigInteger
		Private ReadOnly _seventh As BigInteger

		Friend Sub New(
			ByVal partOne As BigInteger,
			ByVal second As BigInteger,
			ByVal partTwo As BigInteger,
			ByVal third As BigInteger,
			ByVal fourth As BigInteger,
			ByVal fifth As BigInteger,
			ByVal sixth As BigInteger,
			ByVal seventh As BigInteger)

			' The base receives a flag read from EmbeddedData, true when nonzero, plus the two
			' parts it stores itself.
			MyBase.New(EmbeddedData.ReadInt32(17940) <> 0, partOne, partTwo)
			Me._second = second
			Me._third = third
			Me._fourth = fourth
			Me._fifth = fifth
			Me._sixth = sixth
			Me._seventh = seventh
		End Sub

		Friend Function Serialize() As Byte()
			Dim partOneBytes() As Byte = Me.PartOne.ToByteArrayUnsigned()
			Dim partTwoBytes() As Byte = Me.PartTwo.ToByteArrayUnsigned()
			Dim secondBytes() As Byte = Me._second.ToByteArrayUnsigned()
			Dim thirdBytes() As Byte = Me._third.ToByteArrayUnsigned()
			Dim fourthBytes() As Byte = Me._fourth.ToByteArrayUnsigned()
			Dim fifthBytes() As Byte = Me._fifth.ToByteArrayUnsigned()
			Dim sixthBytes() As Byte = Me._sixth.ToByteArrayUnsigned()
			Dim seventhBytes() As Byte = Me._seventh.ToByteArrayUnsigned()
			' The buffer is sized as a fixed header length plus the sum of all eight field byte
			' lengths.
			Dim result(EmbeddedData.ReadInt32(17684) + partOneBytes.Length + partTwoBytes.Length + secondBytes.Length + thirdBytes.Length + fourthBytes.Length + fifthBytes.Length + sixthBytes.Length + seventhBytes.Length - 1) As Byte
			result(EmbeddedData.ReadInt32(17688)) = CByte(EmbeddedData.ReadInt32(17692))
			' The header stores the size of _fourth, converted to Short, even though it sits ahead
			' of every field.
			Dim sizeBytes() As Byte = BitConverter.GetBytes(CShort(Me._fourth.GetLengthofByteArrayUnsigned()))
			sizeBytes.CopyTo(result, EmbeddedData.ReadInt32(17696))
			Dim position As Integer = EmbeddedData.ReadInt32(17700)
			position = ByteStream.WriteField(partOneBytes, result, position)
			position = ByteStream.WriteField(partTwoBytes, result, position)
			position = ByteStream.WriteField(secondBytes, result, position)
			position = ByteStream.WriteField(thirdBytes, result, position)
			position = ByteStream.WriteField(fourthBytes, result, position)
			position = ByteStream.WriteField(fifthBytes, result, position)
			position = ByteStream.WriteField(sixthBytes, result, position)
			position = ByteStream.WriteField(seventhBytes, result, position)
			Return result
		End Function

		''' <summary>
		''' Writes the same header as Serialize but only PartOne and PartTwo, so its output is
		''' shorter than a full record.
		''' </summary>
		Friend Function SerializeHeader() As Byte()
			Dim partOneBytes() As Byte = Me.PartOne.ToByteArrayUnsigned()
			Dim partTwoBytes() As Byte = Me.PartTwo.ToByteArrayUnsigned()
			Dim result(partOneBytes.Length + partTwoBytes.Length + EmbeddedData.ReadInt32(17704) - 1) As Byte
			result(EmbeddedData.ReadInt32(17708)) = CByte(EmbeddedData.ReadInt32(17712))
			Dim sizeBytes() As Byte = BitConverter.GetBytes(CShort(Me._fourth.GetLengthofByteArrayUnsigned()))
			sizeBytes.CopyTo(result, EmbeddedData.ReadInt32(17716))
			Dim position As Integer = EmbeddedData.ReadInt32(17720)
			position = ByteStream.WriteField(partOneBytes, result, position)
			position = ByteStream.WriteField(partTwoBytes, result, position)
			Return result
		End Function

		Friend Shared Function Parse(ByVal data As Byte()) As BlobSet
			Dim position As Integer = EmbeddedData.ReadInt32(17724)
			Dim partOneBytes() As Byte = ByteStream.ReadField(data, position)
			' Fields are read in the order Serialize writes them (partOne, partTwo, then second to
			' seventh). Unlike ReadRecord, errors here are not wrapped.
			Dim partTwoBytes() As Byte = ByteStream.ReadField(data, position)
			Dim secondBytes() As Byte = ByteStream.ReadField(data, position)
			Dim thirdBytes() As Byte = ByteStream.ReadField(data, position)
			Dim fourthBytes() As Byte = ByteStream.ReadField(data, position)
			Dim fifthBytes() As Byte = ByteStream.ReadField(data, position)
			Dim sixthBytes() As Byte = ByteStream.ReadField(data, position)
			Dim seventhBytes() As Byte = ByteStream.ReadField(data, position)
			Return New BlobSet(
				New BigInteger(EmbeddedData.ReadInt32(17728), partOneBytes),
				New BigInteger(EmbeddedData.ReadInt32(17732), secondBytes),
				New BigInteger(EmbeddedData.ReadInt32(17736), partTwoBytes),
				New BigInteger(EmbeddedData.ReadInt32(17740), thirdBytes),
				New BigInteger(EmbeddedData.ReadInt32(17744), fourthBytes),
				New BigInteger(EmbeddedData.ReadInt32(17748), fifthBytes),
				New BigInteger(EmbeddedData.ReadInt32(17752), sixthBytes),
				New BigInteger(EmbeddedData.ReadInt32(17756), seventhBytes))
		End Function

		Private Shared Function ReadInt(ByVal data As Byte(), ByVal offset As Integer) As Integer
			' data(offset) is ORed in unshifted, so the first byte supplies the lowest bits of the
			' result.
			Return CInt(data(offset + EmbeddedData.ReadInt32(17760))) << EmbeddedData.ReadInt32(17764) Or CInt(data(offset + EmbeddedData.ReadInt32(17768))) << EmbeddedData.ReadInt32(17772) Or CInt(data(offset + EmbeddedData.ReadInt32(17776))) << EmbeddedData.ReadInt32(17780) Or data(offset)
		End Function

		Private Shared Function ReadUInt(ByVal data As Byte(), ByVal offset As Integer) As UInteger
			Return CUInt(data(offset + EmbeddedData.ReadInt32(17784))) << EmbeddedData.ReadInt32(17788) Or CUInt(data(offset + EmbeddedData.ReadInt32(17792))) << EmbeddedData.ReadInt32(17796) Or CUInt(data(offset + EmbeddedData.ReadInt32(17800))) << EmbeddedData.ReadInt32(17804) Or data(offset)
		End Function

		Private Shared Function TrimLeading(ByVal data As Byte()) As Byte()
			' Returns Nothing, not an empty array, when data is empty or every byte is zero.
			For index As Integer = EmbeddedData.ReadInt32(17808) To data.Length - 1 Step EmbeddedData.ReadInt32(17816)
				If data(index) <> 0 Then
					Dim trimmed(data.Length - index - 1) As Byte
					Array.Copy(data, index, trimmed, EmbeddedData.ReadInt32(17812), trimmed.Length)
					Return trimmed
				End If
			Next

			Return Nothing
		End Function

		Friend Shared Function ReadRecord(ByVal data As Byte(), ByVal offset As Integer) As BlobSet
			If data Is Nothing Then Throw New ArgumentNullException(StringTable.ReadString(29821))
			' Null data and an offset past the end throw before the Try, so they reach callers
			' unwrapped. A negative offset is not checked here and fails inside the Try.
			If offset >= data.Length Then Throw New ArgumentOutOfRangeException(StringTable.ReadString(29830))
			Try
				' A header mismatch is thrown inside the Try and is wrapped like any other
				' failure. If the unsigned value does not fit in Integer, CInt throws
				' OverflowException, which is wrapped too.
				If data(offset) <> EmbeddedData.ReadInt32(17820) OrElse data(offset + EmbeddedData.ReadInt32(17824)) <> EmbeddedData.ReadInt32(17828) OrElse data(offset + EmbeddedData.ReadInt32(17832)) <> 0 OrElse data(offset + EmbeddedData.ReadInt32(17836)) <> 0 OrElse CInt(ReadUInt(data, offset + EmbeddedData.ReadInt32(17840))) <> EmbeddedData.ReadInt32(17844) Then Throw New ArgumentException(StringTable.ReadString(29867))
				Dim bitLength As Integer = ReadInt(data, offset + EmbeddedData.ReadInt32(17848))
				Dim fixedPart(EmbeddedData.ReadInt32(17852) - 1) As Byte
				' This field has a fixed size at a fixed offset and does not depend on bitLength.
				Array.Copy(data, offset + EmbeddedData.ReadInt32(17856), fixedPart, EmbeddedData.ReadInt32(17860), EmbeddedData.ReadInt32(17864))
				Array.Reverse(fixedPart)
				Dim position As Integer = offset + EmbeddedData.ReadInt32(17868)
				' All later field sizes come from bitLength. The five half fields are each
				' fullLength shifted right once more.
				Dim fullLength As Integer = bitLength >> EmbeddedData.ReadInt32(17872)
				Dim fullPart(fullLength - 1) As Byte
				Array.Copy(data, position, fullPart, EmbeddedData.ReadInt32(17876), fullLength)
				' Each field is passed to Array.Reverse right after it is copied and before it is
				' stored.
				Array.Reverse(fullPart)
				position += fullLength
				Dim halfLength As Integer = fullLength >> EmbeddedData.ReadInt32(17880)
				Dim halfOne(halfLength - 1) As Byte
				Array.Copy(data, position, halfOne, EmbeddedData.ReadInt32(17884), halfLength)
				Array.Reverse(halfOne)
				position += halfLength
				Dim halfTwo(halfLength - 1) As Byte
				Array.Copy(data, position, halfTwo, EmbeddedData.ReadInt32(17888), halfLength)
				Array.Reverse(halfTwo)
				position += halfLength
				Dim halfThree(halfLength - 1) As Byte
				Array.Copy(data, position, halfThree, EmbeddedData.ReadInt32(17892), halfLength)
				Array.Reverse(halfThree)
				position += halfLength
				Dim halfFour(halfLength - 1) As Byte
				Array.Copy(data, position, halfFour, EmbeddedData.ReadInt32(17896), halfLength)
				Array.Reverse(halfFour)
				position += halfLength
				Dim halfFive(halfLength - 1) As Byte
				Array.Copy(data, position, halfFive, EmbeddedData.ReadInt32(17900), halfLength)
				Array.Reverse(halfFive)
				position += halfLength
				' When the bound check fails, lastPart stays a zero-filled array of fullLength
				' instead of raising an error.
				Dim lastPart(fullLength - 1) As Byte
				If position + fullLength <= data.Length Then
					Array.Copy(data, position, lastPart, EmbeddedData.ReadInt32(17904), fullLength)
					Array.Reverse(lastPart)
				End If

				' Construction order differs from read order: fullPart becomes partOne, fixedPart
				' second, lastPart partTwo.
				Return New BlobSet(
					New BigInteger(EmbeddedData.ReadInt32(17908), fullPart),
					New BigInteger(EmbeddedData.ReadInt32(17912), fixedPart),
					New BigInteger(EmbeddedData.ReadInt32(17916), lastPart),
					New BigInteger(EmbeddedData.ReadInt32(17920), halfOne),
					New BigInteger(EmbeddedData.ReadInt32(17924), halfTwo),
					New BigInteger(EmbeddedData.ReadInt32(17928), halfThree),
					New BigInteger(EmbeddedData.ReadInt32(17932), halfFour),
					New BigInteger(EmbeddedData.ReadInt32(17936), halfFive))
			Catch ex As Exception
				' Any failure, including short buffers and negative lengths from bitLength, is
				' rethrown with the original as the inner exception.
				Throw New ArgumentException(StringTable.ReadString(29906), ex)
			End Try
		End Function

		Friend ReadOnly Property Second() As BigInteger
			Get
				Return Me._second
			End Get
		End Property

		Friend ReadOnly Property Third() As BigInteger
			Get
				Return Me._third
			End Get
		End Property

		Friend ReadOnly Property Fourth() As BigInteger
			Get
				Return Me._fourth
			End Get
		End Property

		Friend ReadOnly Property Fifth() As BigInteger
			Get
				Return Me._fifth
			End Get
		End Property

		Friend ReadOnly Property Sixth() As BigInteger
			Get
				Return Me._sixth
			End Get
		End Property

		Friend ReadOnly Property Seventh() As BigInteger
			Get
				Return Me._seventh
			End Get
		End Property

	End Class

End Namespace
