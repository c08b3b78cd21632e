''' <summary>
''' Computes a table-driven CRC-32 of a stream. The constructor fills the lookup table by shifting
''' each byte value right eight times and XORing in the polynomial whenever a 1 bit drops out.
''' GetCrc32 reads the stream in 1024-byte blocks from its current position and returns the inverted
''' register.
''' </summary>
Public Class CRC32
	Public Function GetCrc32(ByRef stream As System.IO.Stream) As Integer
		Dim crc As Integer = &HFFFFFFFF
		Dim count As Integer
		Dim readBytes(BUFFER_SIZE) As Byte
		count = stream.Read(readBytes, 0, BUFFER_SIZE)
		While count > 0
			For i As Integer = 0 To count - 1
				Dim iLookup As Integer = (crc And &HFF) Xor readBytes(i)
				' The masks make this a logical shift right by 8, so a negative register never
				' spreads its sign bit into the top byte.
				crc = ((crc And &HFFFFFF00) \ &H100) And &HFFFFFF
				crc = crc Xor crc32Table(iLookup)
			Next
			count = stream.Read(readBytes, 0, BUFFER_SIZE)
		End While

		Return Not (crc)
	End Function

	Private crc32Table(256) As Integer
	Private Const BUFFER_SIZE As Integer = 1024
	Public Sub New()
		Dim Crc32ResetValue As Integer = &HEDB88320
		Dim dwPolynomial As Integer = Crc32ResetValue
		Dim i, j As Integer

		For i = 0 To 255
			Dim dwCrc As Integer = i
			For j = 8 To 1 Step -1
				If (dwCrc And 1) Then
					dwCrc = (dwCrc >> 1) And Int32.MaxValue
					dwCrc = dwCrc Xor dwPolynomial
				Else
					dwCrc = (dwCrc >> 1) And Int32.MaxValue
				End If
			Next j
			crc32Table(i) = dwCrc
		Next i
	End Sub
End Class
