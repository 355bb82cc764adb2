' Builds and reads a binary message made of a 10-byte header followed by a payload. The header
' holds four big-endian 16-bit fields (process ID, sender ID, receiver ID, command) and then the
' total length, header included, also big-endian in two bytes. A packet is made from fields plus a
' string or byte payload, from raw received bytes, or by Parse, which takes one complete packet
' off a ByteQueue. Constructor failures are not rethrown; they go to ErrorHandler and leave the
' object partly filled.
Imports System.Text

Namespace Communication
	Public Class DataPacket
		Private _proccessID As Short
		Private _fromID As Short
		Private _toID As Short
		Private _command As Commands
		Private _size As Integer
		''' <summary>
		''' Wire image: header in bytes 0-9, payload from byte 10 on.
		''' </summary>
		Private _dataPacketInBytes() As Byte
		''' <summary>
		''' Payload alone, without the header.
		''' </summary>
		Private _dataInBytes() As Byte


		ReadOnly Property proccessID() As Short
			Get
				Return _proccessID
			End Get
		End Property

		ReadOnly Property fromID() As Short
			Get
				Return _fromID
			End Get
		End Property

		ReadOnly Property toID() As Short
			Get
				Return _toID
			End Get
		End Property

		ReadOnly Property command() As Commands
			Get
				Return _command
			End Get
		End Property

		ReadOnly Property size() As Integer
			Get
				Return _size
			End Get
		End Property

		ReadOnly Property dataPacketInBytes() As Byte()
			Get
				Return _dataPacketInBytes
			End Get
		End Property

		ReadOnly Property dataInBytes() As Byte()
			Get
				Return _dataInBytes
			End Get
		End Property

		''' <summary>
		''' Builds a packet from fields and a text payload encoded with the system default code
		''' page. Each 16-bit field must lie in 0 to 32767: a negative one shifts right to a
		''' negative number, CByte throws, and the exception goes to ErrorHandler with the remaining
		''' header bytes still zero.
		''' </summary>
		Public Sub New(ByVal fromI As Short, ByVal toI As Short, ByVal cmd As Commands, ByVal proc As Short, ByVal data As String)
			Try
				_proccessID = proc
				_fromID = fromI
				_toID = toI
				_command = cmd

				Dim c() As Char = data.ToCharArray
				_dataInBytes = System.Text.Encoding.Default.GetBytes(c)

				' Total length counts the header, so a 2-byte payload gives size 12.
				_size = 10 + dataInBytes.Length
				ReDim _dataPacketInBytes(size - 1)
				dataInBytes.CopyTo(dataPacketInBytes, 10)

				' Each field is written high byte first: process ID 300 (0x012C) becomes 0x01 then
				' 0x2C.
				dataPacketInBytes(0) = CByte((proccessID >> 8)) ' 1
				dataPacketInBytes(1) = CByte((&HFF And proccessID)) ' 2
				dataPacketInBytes(2) = CByte(fromID >> 8) ' 3
				dataPacketInBytes(3) = CByte(&HFF And fromID) ' 4
				dataPacketInBytes(4) = CByte(toID >> 8) ' 5
				dataPacketInBytes(5) = CByte(&HFF And toID) ' 6
				dataPacketInBytes(6) = CByte(command >> 8) ' 7
				dataPacketInBytes(7) = CByte(&HFF And command) ' 8
				' The 0xFF mask keeps only the low 16 bits of size, so a size above 65535 is
				' stored modulo 65536.
				dataPacketInBytes(8) = CByte(&HFF And (size >> 8)) ' 9
				dataPacketInBytes(9) = CByte(&HFF And size) ' 10
			Catch ex As Exception
				ErrorHandler(ex.Message, "global:New  fromI=" & fromI.ToString & " toI=" & toI.ToString & " cmd= " & cmd.ToString & " data='" & data & "' proc=" & proc.ToString)
			End Try
		End Sub

		''' <summary>
		''' Same layout as the string constructor, but the array reference itself becomes
		''' _dataInBytes, so later changes to pData show through dataInBytes.
		''' </summary>
		Public Sub New(ByVal fromI As Short, ByVal toI As Short, ByVal cmd As Commands, ByVal proc As Short, ByVal pData() As Byte)
			Try
				_proccessID = proc
				_fromID = fromI
				_toID = toI
				_command = cmd
				_dataInBytes = pData

				_size = 10 + dataInBytes.Length
				ReDim _dataPacketInBytes(size - 1)
				dataInBytes.CopyTo(dataPacketInBytes, 10)

				dataPacketInBytes(0) = CByte((proccessID >> 8)) ' 1
				dataPacketInBytes(1) = CByte((&HFF And proccessID)) ' 2
				dataPacketInBytes(2) = CByte((fromID >> 8)) ' 3
				dataPacketInBytes(3) = CByte((&HFF And fromID)) ' 4
				dataPacketInBytes(4) = CByte((toID >> 8)) ' 5
				dataPacketInBytes(5) = CByte((&HFF And toID)) ' 6
				dataPacketInBytes(6) = CByte((command >> 8)) ' 7
				dataPacketInBytes(7) = CByte((&HFF And command)) ' 8
				' Without a mask, a size above 65535 makes CByte throw; a 3-byte payload gives
				' size 13, stored as 0x00 0x0D.
				dataPacketInBytes(8) = CByte(size >> 8) ' 9
				dataPacketInBytes(9) = CByte((&HFF And size)) ' 10
			Catch ex As Exception
				ErrorHandler(ex.Message, "global:New fromI=" & fromI.ToString & " toI=" & toI.ToString & " cmd= " & cmd.ToString & " Data As Byte() proc=" & proc.ToString)
			End Try
		End Sub

		''' <summary>
		''' Rebuilds a packet from received bytes; the total length comes from header bytes 8-9, and
		''' the input must hold at least that many bytes or Array.Copy throws into ErrorHandler.
		''' </summary>
		Public Sub New(ByVal pDataPacketFromSocketInBytes() As Byte)
			Try
				'Size of entire packet
				_size = (CInt(pDataPacketFromSocketInBytes(8)) << 8) Or pDataPacketFromSocketInBytes(9)
				ReDim _dataPacketInBytes(size)
				Array.Copy(pDataPacketFromSocketInBytes, Me.dataPacketInBytes, size)

				' Big-endian reassembly: 0x01, 0x2C gives 300, and a high byte of 0x80 or more
				' gives a negative Short.
				_proccessID = (CShort(dataPacketInBytes(0)) << 8) Or dataPacketInBytes(1)

				'ID of the device from which it comes from
				_fromID = (CShort(dataPacketInBytes(2)) << 8) Or dataPacketInBytes(3)

				'ID of the device to which it is send
				_toID = (CShort(dataPacketInBytes(4)) << 8) Or dataPacketInBytes(5)
				_command = (CShort(dataPacketInBytes(6)) << 8) Or dataPacketInBytes(7)

				' An upper bound of size - 11 yields size - 10 elements, so a header-only packet
				' of size 10 gets an empty payload.
				ReDim _dataInBytes(size - 11)
				Array.Copy(dataPacketInBytes, 10, dataInBytes, 0, size - 10)
			Catch ex As Exception
				ErrorHandler(ex.Message, "global:New(ByVal pDataPacketFromSocketInBytes As Byte())")
			End Try
		End Sub

		''' <summary>
		''' Copies every field and gives this instance its own buffers, so later changes to one
		''' packet's arrays do not affect the other.
		''' </summary>
		Protected Sub New(ByVal pack As DataPacket)
			Try
				_proccessID = pack.proccessID
				_fromID = pack.fromID
				_toID = pack.toID
				_command = pack.command
				_size = pack.size

				ReDim _dataPacketInBytes(size - 1)
				ReDim _dataInBytes(size - 11)

				Array.Copy(pack.dataPacketInBytes, dataPacketInBytes, size)
				pack.dataInBytes.CopyTo(dataInBytes, 0)
			Catch ex As Exception
				ErrorHandler(ex.Message, "global:New pack")
			End Try
		End Sub

		''' <summary>
		''' Returns a fresh copy of the first size bytes of the wire image; on failure it returns a
		''' single zero byte instead of Nothing.
		''' </summary>
		Public Function GetDataPacketInBytes() As Byte()
			Dim res() As Byte

			Try
				ReDim res(Me.size - 1)
				Array.Copy(Me.dataPacketInBytes, res, size)
			Catch ex As Exception
				ReDim res(0)
				ErrorHandler(ex.Message, "global:GetDataPacketInBytes")
			End Try
			Return res
		End Function

		''' <summary>
		''' Decodes the payload straight from the wire image as UTF-8; header-only packets and
		''' errors both give an empty string.
		''' </summary>
		Public Function DataInString() As String
			Dim d As String = ""

			Try
				If size <= 10 Then
					d = ""
				Else
					d = System.Text.Encoding.UTF8.GetString(dataPacketInBytes, 10, size - 10)
				End If
			Catch ex As Exception
				ErrorHandler(ex.Message, "global:DataInString")
			End Try
			Return d
		End Function

		Public Function DataFromByteToString() As String
			Dim d As String = ""

			Try
				If size <= 10 Then
					d = ""
				Else
					Dim pos As Integer

					For pos = 10 To size - 1
						d = d & dataPacketInBytes(pos) + &H30
					Next
				End If
			Catch ex As Exception
				ErrorHandler(ex.Message, "global:DataFromByteToString")
			End Try
			Return d
		End Function

		''' <summary>
		''' Formats the whole wire image as two-digit uppercase hex separated by single spaces, for
		''' example bytes 0x00, 0x0C give "00 0C".
		''' </summary>
		Public Function DataPacket2Hex() As String
			Dim a As New StringBuilder(dataPacketInBytes.Length * 3)
			Dim isFirst As Boolean = True

			For Each b As Byte In dataPacketInBytes
				If isFirst Then
					isFirst = False
				Else
					a.Append(" ")
				End If
				a.Append(b.ToString("X02"))
			Next

			Return a.ToString
		End Function

		''' <summary>
		''' Reads the 10-byte header through Peek to learn the total size, then dequeues exactly
		''' that many bytes and parses them. Nothing is returned when the header is not available,
		''' when its size field is below 10, or when the full packet cannot be dequeued.
		''' </summary>
		Public Shared Function Parse(ByVal q As ByteQueue) As DataPacket
			Dim lenbytes(9) As Byte

			If Not q.Peek(lenbytes, 10) Then Return Nothing

			Dim size As Integer = SizeFromByte(lenbytes)
			' A size under 10 could not even hold the header, so no packet can be framed from it.
			If size < 10 Then Return Nothing

			Dim pellet(size - 1) As Byte

			If Not q.Dequeue(pellet, size) Then Return Nothing

			Return New DataPacket(pellet)
		End Function

		''' <summary>
		''' Returns 0 for fewer than 10 bytes, which Parse rejects. Sizes up to 65535 are returned
		''' as positive values.
		''' </summary>
		Protected Shared Function SizeFromByte(ByVal pDataPacketFromSocketInBytes() As Byte) As Integer
			If pDataPacketFromSocketInBytes.Length < 10 Then
				Return 0
			Else
				Return (CInt(pDataPacketFromSocketInBytes(8)) << 8) Or pDataPacketFromSocketInBytes(9)
			End If
		End Function
	End Class
End Namespace
