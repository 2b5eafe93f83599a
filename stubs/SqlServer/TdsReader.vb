' Stand-in for Microsoft SQL Server (a TDS listener in front of MariaDB): reads the requests the client sends.
Imports System.IO
Imports System.Text

''' <summary>One parameter of an RPC request.</summary>
Public Class RpcParameter
	Public Property Name As String
	Public Property Value As Object
End Class

''' <summary>Reads values from the body of one request message (little-endian, UCS-2 text).</summary>
Public Class TdsReader

	Private Shared ReadOnly BaseDate As New DateTime(1900, 1, 1)
	Private ReadOnly _data As Byte()

	Public Property Position As Integer

	Public Sub New(data As Byte())
		_data = data
	End Sub

	Public ReadOnly Property AtEnd As Boolean
		Get
			Return Position >= _data.Length
		End Get
	End Property

	Public Function PeekByte() As Integer
		Return _data(Position)
	End Function

	Public Function ReadByte() As Integer
		Position += 1
		Return _data(Position - 1)
	End Function

	Public Function ReadBytes(count As Integer) As Byte()
		If Position + count > _data.Length Then Throw New InvalidDataException("TDS request is shorter than its lengths say.")
		Dim result(count - 1) As Byte
		Array.Copy(_data, Position, result, 0, count)
		Position += count
		Return result
	End Function

	Public Function ReadUInt16() As Integer
		Return ReadByte() Or (ReadByte() << 8)
	End Function

	Public Function ReadInt32() As Integer
		Position += 4
		Return BitConverter.ToInt32(_data, Position - 4)
	End Function

	Public Function ReadInt64() As Long
		Position += 8
		Return BitConverter.ToInt64(_data, Position - 8)
	End Function

	Public Function ReadUnicode(characters As Integer) As String
		Return Encoding.Unicode.GetString(ReadBytes(2 * characters))
	End Function

	Public Function ReadBVarChar() As String
		Return ReadUnicode(ReadByte())
	End Function

	''' <summary>Skips ALL_HEADERS (transaction descriptor etc.) at the start of a batch, RPC or TM request.</summary>
	Public Sub SkipAllHeaders()
		Dim total = BitConverter.ToInt32(_data, Position)
		If total >= 4 AndAlso Position + total <= _data.Length Then Position += total
	End Sub

	''' <summary>Reads one RPC parameter: name, status flags, TYPE_INFO and value.</summary>
	Public Function ReadParameter() As RpcParameter
		Dim result As New RpcParameter With {.Name = ReadBVarChar()}
		ReadByte() ' status flags (output parameters are not used)
		Dim type = ReadByte()
		Select Case type
			Case &H26, &H68, &H6D, &H6F, &H6E ' INTN, BITN, FLTN, DATETIMN, MONEYN
				Dim size = ReadByte()
				Dim length = ReadByte()
				If length = 0 Then Return result
				Dim raw = ReadBytes(length)
				result.Value = FixedValue(type, length, raw)
			Case &H6A, &H6C ' DECIMALN, NUMERICN
				ReadByte()
				ReadByte()
				Dim scale = ReadByte()
				Dim length = ReadByte()
				If length = 0 Then Return result
				Dim positive = ReadByte() = 1
				Dim raw = ReadBytes(length - 1)
				Dim parts(3) As Integer
				Buffer.BlockCopy(raw, 0, parts, 0, Math.Min(raw.Length, 12))
				Dim value As New Decimal(parts(0), parts(1), parts(2), Not positive, CByte(scale))
				result.Value = value
			Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD ' NVARCHAR, NCHAR, VARCHAR, CHAR, VARBINARY, BINARY
				Dim maxLength = ReadUInt16()
				Dim isText = type <> &HA5 AndAlso type <> &HAD
				If isText Then ReadBytes(5)
				Dim raw = If(maxLength = &HFFFF, ReadPlp(), ReadShortValue())
				If raw Is Nothing Then Return result
				If Not isText Then
					result.Value = raw
				ElseIf type = &HE7 OrElse type = &HEF Then
					result.Value = Encoding.Unicode.GetString(raw)
				Else
					' CHAR and VARCHAR bytes are always read as Latin-1, and the five collation
					' bytes skipped above are ignored. SQL Server decodes them with the code page
					' of the collation that was sent.
					result.Value = Encoding.GetEncoding(28591).GetString(raw)
				End If
			Case &H28, &H2A ' DATEN, DATETIME2N
				Dim scale = If(type = &H2A, ReadByte(), 0)
				Dim length = ReadByte()
				If length = 0 Then Return result
				Dim raw = ReadBytes(length)
				Dim timeLength = length - 3
				Dim units As Long = 0
				For i = timeLength - 1 To 0 Step -1
					units = (units << 8) Or raw(i)
				Next
				Dim days = raw(timeLength) Or (CInt(raw(timeLength + 1)) << 8) Or (CInt(raw(timeLength + 2)) << 16)
				result.Value = New DateTime(1, 1, 1).AddDays(days).AddTicks(units * CLng(Math.Pow(10, 7 - scale)))
			' SQL Server also takes uniqueidentifier, time, datetimeoffset, xml, text and
			' table-valued parameters, which end up here as errors.
			Case Else
				Throw New NotSupportedException(String.Format("Parameter {0} has TDS type 0x{1:X2}, which this server does not take.", result.Name, type))
		End Select
		Return result
	End Function

	Private Shared Function FixedValue(type As Integer, length As Integer, raw As Byte()) As Object
		Select Case type
			Case &H68
				Return raw(0) <> 0
			Case &H6D
				If length = 4 Then Return BitConverter.ToSingle(raw, 0)
				Return BitConverter.ToDouble(raw, 0)
			Case &H6F
				If length = 4 Then Return BaseDate.AddDays(BitConverter.ToUInt16(raw, 0)).AddMinutes(BitConverter.ToUInt16(raw, 2))
				Return BaseDate.AddDays(BitConverter.ToInt32(raw, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(raw, 4) * 10 / 3.0))
			Case &H6E
				If length = 4 Then Return BitConverter.ToInt32(raw, 0) / 10000D
				Return ((CLng(BitConverter.ToInt32(raw, 0)) << 32) Or BitConverter.ToUInt32(raw, 4)) / 10000D
		End Select
		Select Case length
			Case 1 : Return raw(0)
			Case 2 : Return BitConverter.ToInt16(raw, 0)
			Case 4 : Return BitConverter.ToInt32(raw, 0)
			Case Else : Return BitConverter.ToInt64(raw, 0)
		End Select
	End Function

	Private Function ReadShortValue() As Byte()
		Dim length = ReadUInt16()
		If length = &HFFFF Then Return Nothing
		Return ReadBytes(length)
	End Function

	''' <summary>A partially length-prefixed value: total length, then chunks until a zero-length one.</summary>
	Private Function ReadPlp() As Byte()
		Dim total = ReadInt64()
		If total = -1 Then Return Nothing
		Dim result As New MemoryStream()
		Do
			Dim chunk = ReadInt32()
			If chunk = 0 Then Exit Do
			result.Write(ReadBytes(chunk), 0, chunk)
		Loop
		Return result.ToArray()
	End Function

End Class
