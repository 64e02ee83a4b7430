' Stores eight big integers and moves them between three byte layouts. Serialize writes a header
' and then all eight values as fields through ByteStream.WriteField, threading one position
' through every call. Parse reads the same fields back in the same order with
' ByteStream.ReadField. SerializeHeader writes a header with only the first two fields. ReadRecord
' reads a different, fixed layout in which every field size is derived from a bit length stored in
' the record, and it reverses each field's bytes before building the object.
Namespace App
	''' <summary>
	''' Holds eight BigInteger fields: the modulus and the private exponent go to the ByteStream base,
	''' the other six are kept here.
	''' </summary>
	Friend NotInheritable Class BlobSet
		Inherits ByteStream

		''' <summary>
		''' These hold the six values not passed to the base. Each is set once in the constructor
		''' and exposed only through the read-only properties below.
		''' </summary>
		Private ReadOnly _publicExponent As BigInteger
		Private ReadOnly _p As BigInteger
		Private ReadOnly _q As BigInteger
		Private ReadOnly _dP As BigInteger
		Private ReadOnly _dQ As BigInteger
		Private ReadOnly _qInv As BigInteger

		Friend Sub New(
			ByVal modulus As BigInteger,
			ByVal publicExponent As BigInteger,
			ByVal privateExponent As BigInteger,
			ByVal p As BigInteger,
			ByVal q As BigInteger,
			ByVal dP As BigInteger,
			ByVal dQ As BigInteger,
			ByVal qInv As BigInteger)

			' The base receives a flag that is true when an embedded integer is nonzero, plus the
			' modulus and private exponent. Serialize later reads those two back through Modulus
			' and Exponent.
			MyBase.New(EmbeddedData.ReadInt32(17940) <> 0, modulus, privateExponent)
			Me._publicExponent = publicExponent
			Me._p = p
			Me._q = q
			Me._dP = dP
			Me._dQ = dQ
			Me._qInv = qInv
		End Sub

		Friend Function Serialize() As Byte()
			' Each value becomes an unsigned byte array. The result is then sized as the sum of
			' the eight lengths plus a header amount read from embedded data.
			Dim modulusBytes() As Byte = Me.Modulus.ToByteArrayUnsigned()
			Dim privateExponentBytes() As Byte = Me.Exponent.ToByteArrayUnsigned()
			Dim publicExponentBytes() As Byte = Me._publicExponent.ToByteArrayUnsigned()
			Dim pBytes() As Byte = Me._p.ToByteArrayUnsigned()
			Dim qBytes() As Byte = Me._q.ToByteArrayUnsigned()
			Dim dPBytes() As Byte = Me._dP.ToByteArrayUnsigned()
			Dim dQBytes() As Byte = Me._dQ.ToByteArrayUnsigned()
			Dim qInvBytes() As Byte = Me._qInv.ToByteArrayUnsigned()
			Dim result(EmbeddedData.ReadInt32(17684) + modulusBytes.Length + privateExponentBytes.Length + publicExponentBytes.Length + pBytes.Length + qBytes.Length + dPBytes.Length + dQBytes.Length + qInvBytes.Length - 1) As Byte
			' A single marker byte goes into the header at an embedded offset.
			result(EmbeddedData.ReadInt32(17688)) = CByte(EmbeddedData.ReadInt32(17692))
			' The header stores the size of _q, converted to Short, even though it sits ahead
			' of every field.
			Dim sizeBytes() As Byte = BitConverter.GetBytes(CShort(Me._q.GetLengthofByteArrayUnsigned()))
			sizeBytes.CopyTo(result, EmbeddedData.ReadInt32(17696))
			' Fields start after the header. Each WriteField call returns the next write position,
			' so the order of these calls fixes the order in which Parse must read.
			Dim position As Integer = EmbeddedData.ReadInt32(17700)
			position = ByteStream.WriteField(modulusBytes, result, position)
			position = ByteStream.WriteField(privateExponentBytes, result, position)
			position = ByteStream.WriteField(publicExponentBytes, result, position)
			position = ByteStream.WriteField(pBytes, result, position)
			position = ByteStream.WriteField(qBytes, result, position)
			position = ByteStream.WriteField(dPBytes, result, position)
			position = ByteStream.WriteField(dQBytes, result, position)
			position = ByteStream.WriteField(qInvBytes, result, position)
			Return result
		End Function

		''' <summary>
		''' Writes the same header as Serialize but only the modulus and the private exponent, so its
		''' output is shorter than a full record.
		''' </summary>
		Friend Function SerializeHeader() As Byte()
			Dim modulusBytes() As Byte = Me.Modulus.ToByteArrayUnsigned()
			Dim privateExponentBytes() As Byte = Me.Exponent.ToByteArrayUnsigned()
			' The array is sized for only the two fields plus this method's own header amount.
			Dim result(modulusBytes.Length + privateExponentBytes.Length + EmbeddedData.ReadInt32(17704) - 1) As Byte
			result(EmbeddedData.ReadInt32(17708)) = CByte(EmbeddedData.ReadInt32(17712))
			Dim sizeBytes() As Byte = BitConverter.GetBytes(CShort(Me._q.GetLengthofByteArrayUnsigned()))
			sizeBytes.CopyTo(result, EmbeddedData.ReadInt32(17716))
			' Only the modulus and private exponent follow, in the same order as the start of a
			' full record.
			Dim position As Integer = EmbeddedData.ReadInt32(17720)
			position = ByteStream.WriteField(modulusBytes, result, position)
			position = ByteStream.WriteField(privateExponentBytes, result, position)
			Return result
		End Function

		Friend Shared Function Parse(ByVal data As Byte()) As BlobSet
			' Reading starts at an embedded offset, and the header bytes before it are not
			' examined.
			Dim position As Integer = EmbeddedData.ReadInt32(17724)
			Dim modulusBytes() As Byte = ByteStream.ReadField(data, position)
			' Fields are read in the order Serialize writes them (the modulus, the private
			' exponent, then the other six). Unlike ReadRecord, errors here are not wrapped.
			Dim privateExponentBytes() As Byte = ByteStream.ReadField(data, position)
			Dim publicExponentBytes() As Byte = ByteStream.ReadField(data, position)
			Dim pBytes() As Byte = ByteStream.ReadField(data, position)
			Dim qBytes() As Byte = ByteStream.ReadField(data, position)
			Dim dPBytes() As Byte = ByteStream.ReadField(data, position)
			Dim dQBytes() As Byte = ByteStream.ReadField(data, position)
			Dim qInvBytes() As Byte = ByteStream.ReadField(data, position)
			' The values are rearranged into the constructor's order, which puts the public
			' exponent before the private one. The first argument of each BigInteger is a sign
			' taken from embedded data.
			Return New BlobSet(
				New BigInteger(EmbeddedData.ReadInt32(17728), modulusBytes),
				New BigInteger(EmbeddedData.ReadInt32(17732), publicExponentBytes),
				New BigInteger(EmbeddedData.ReadInt32(17736), privateExponentBytes),
				New BigInteger(EmbeddedData.ReadInt32(17740), pBytes),
				New BigInteger(EmbeddedData.ReadInt32(17744), qBytes),
				New BigInteger(EmbeddedData.ReadInt32(17748), dPBytes),
				New BigInteger(EmbeddedData.ReadInt32(17752), dQBytes),
				New BigInteger(EmbeddedData.ReadInt32(17756), qInvBytes))
		End Function

		''' <summary>
		''' Assembles an Integer from four bytes at offset. The byte at offset is ORed in unshifted
		''' as the lowest part, and the other three are shifted by embedded amounts.
		''' </summary>
		Private Shared Function ReadInt(ByVal data As Byte(), ByVal offset As Integer) As Integer
			Return CInt(data(offset + EmbeddedData.ReadInt32(17760))) << EmbeddedData.ReadInt32(17764) Or CInt(data(offset + EmbeddedData.ReadInt32(17768))) << EmbeddedData.ReadInt32(17772) Or CInt(data(offset + EmbeddedData.ReadInt32(17776))) << EmbeddedData.ReadInt32(17780) Or data(offset)
		End Function

		''' <summary>
		''' This does the same assembly as ReadInt but yields a UInteger. When ReadRecord converts
		''' the result with CInt, any value above Int32.MaxValue throws OverflowException, and the
		''' Catch there turns that into ArgumentException.
		''' </summary>
		Private Shared Function ReadUInt(ByVal data As Byte(), ByVal offset As Integer) As UInteger
			Return CUInt(data(offset + EmbeddedData.ReadInt32(17784))) << EmbeddedData.ReadInt32(17788) Or CUInt(data(offset + EmbeddedData.ReadInt32(17792))) << EmbeddedData.ReadInt32(17796) Or CUInt(data(offset + EmbeddedData.ReadInt32(17800))) << EmbeddedData.ReadInt32(17804) Or data(offset)
		End Function

		''' <summary>
		''' Returns a copy starting at the first nonzero byte found from the loop's start index. If
		''' no nonzero byte is found, including for an empty array, it returns Nothing.
		''' </summary>
		Private Shared Function TrimLeading(ByVal data As Byte()) As Byte()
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
			' Null data and an offset at or past the end are rejected before the Try. They
			' therefore surface as their own exception types rather than as the wrapped
			' ArgumentException.
			If data Is Nothing Then Throw New ArgumentNullException(StringTable.ReadString(29821))
			If offset >= data.Length Then Throw New ArgumentOutOfRangeException(StringTable.ReadString(29830))
			Try
				' Four header bytes and a 32-bit value are compared with embedded constants, and
				' any mismatch throws. Because this is inside the Try, that exception is rewrapped
				' by the Catch.
				If data(offset) <> EmbeddedData.ReadInt32(17820) OrElse data(offset + EmbeddedData.ReadInt32(17824)) <> EmbeddedData.ReadInt32(17828) OrElse data(offset + EmbeddedData.ReadInt32(17832)) <> 0 OrElse data(offset + EmbeddedData.ReadInt32(17836)) <> 0 OrElse CInt(ReadUInt(data, offset + EmbeddedData.ReadInt32(17840))) <> EmbeddedData.ReadInt32(17844) Then Throw New ArgumentException(StringTable.ReadString(29867))
				Dim bitLength As Integer = ReadInt(data, offset + EmbeddedData.ReadInt32(17848))
				Dim fixedPart(EmbeddedData.ReadInt32(17852) - 1) As Byte
				Array.Copy(data, offset + EmbeddedData.ReadInt32(17856), fixedPart, EmbeddedData.ReadInt32(17860), EmbeddedData.ReadInt32(17864))
				Array.Reverse(fixedPart)
				Dim position As Integer = offset + EmbeddedData.ReadInt32(17868)
				' Sizes come from bitLength through right shifts, which floor-divide by a power of
				' two and drop leftover bits. A bitLength of zero gives empty fields, while a
				' negative one makes the array allocation throw, which the Catch wraps.
				Dim fullLength As Integer = bitLength >> EmbeddedData.ReadInt32(17872)
				Dim fullPart(fullLength - 1) As Byte
				Array.Copy(data, position, fullPart, EmbeddedData.ReadInt32(17876), fullLength)
				' Each field is passed to Array.Reverse right after it is copied and before it is
				' stored.
				Array.Reverse(fullPart)
				position += fullLength
				' Each of the five following fields uses halfLength, which is fullLength shifted
				' again, so they are all the same size.
				Dim halfLength As Integer = fullLength >> EmbeddedData.ReadInt32(17880)
				Dim halfOne(halfLength - 1) As Byte
				Array.Copy(data, position, halfOne, EmbeddedData.ReadInt32(17884), halfLength)
				Array.Reverse(halfOne)
				position += halfLength
				Dim halfTwo(halfLength - 1) As Byte
				Array.Copy(data, position, halfTwo, EmbeddedData.ReadInt32(17888), halfLength)
				Array.Reverse(halfTwo)
				' position advances by each field's length in turn, so the fields must sit back to
				' back after fullPart with no padding between them.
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
				' lastPart is copied only when enough bytes remain. Otherwise it stays as
				' allocated and is still passed as the private exponent, so a record cut short
				' here does not throw.
				Dim lastPart(fullLength - 1) As Byte
				If position + fullLength <= data.Length Then
					Array.Copy(data, position, lastPart, EmbeddedData.ReadInt32(17904), fullLength)
					Array.Reverse(lastPart)
				End If

				' Construction order differs from read order: fullPart becomes the modulus, fixedPart
				' the public exponent, lastPart the private exponent.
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
				' Every failure inside the Try, including index errors from truncated data, is
				' rethrown as ArgumentException with the original kept as InnerException.
				Throw New ArgumentException(StringTable.ReadString(29906), ex)
			End Try
		End Function

		''' <summary>
		''' These properties return the stored values. The modulus and private exponent are reached
		''' through the base's Modulus and Exponent instead.
		''' </summary>
		Friend ReadOnly Property PublicExponent() As BigInteger
			Get
				Return Me._publicExponent
			End Get
		End Property

		Friend ReadOnly Property P() As BigInteger
			Get
				Return Me._p
			End Get
		End Property

		Friend ReadOnly Property Q() As BigInteger
			Get
				Return Me._q
			End Get
		End Property

		Friend ReadOnly Property DP() As BigInteger
			Get
				Return Me._dP
			End Get
		End Property

		Friend ReadOnly Property DQ() As BigInteger
			Get
				Return Me._dQ
			End Get
		End Property

		Friend ReadOnly Property QInv() As BigInteger
			Get
				Return Me._qInv
			End Get
		End Property

	End Class

End Namespace
