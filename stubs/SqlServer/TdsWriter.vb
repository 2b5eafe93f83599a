' Stand-in for Microsoft SQL Server (a TDS listener in front of MariaDB): builds the TDS tokens of one response.
Imports System.Data.SqlTypes
Imports System.IO
Imports System.Text

''' <summary>The SQL Server type a result column is sent as.</summary>
Public Enum TdsColumnKind
	Bit
	TinyInt
	SmallInt
	Int
	BigInt
	Real
	Float
	Numeric
	DateTime
	NVarChar
	VarBinary
End Enum

''' <summary>One column of a result set as it is described in COLMETADATA.</summary>
Public Class TdsColumn
	Public Property Name As String
	Public Property Kind As TdsColumnKind
	''' <summary>Characters (NVarChar) or bytes (VarBinary); -1 for max (sent as PLP).</summary>
	Public Property Size As Integer
	Public Property Precision As Integer
	Public Property Scale As Integer
End Class

''' <summary>Collects the tokens of one response in memory; the connection sends them as packets.</summary>
Public Class TdsWriter

	Public Const DoneFinal As Integer = &H0
	Public Const DoneMore As Integer = &H1
	Public Const DoneError As Integer = &H2
	Public Const DoneCount As Integer = &H10
	Public Const DoneAttention As Integer = &H20
	Public Const CmdSelect As Integer = &HC1

	''' <summary>Latin1_General_CI_AS (LCID 1033), the collation sent with every character column.</summary>
	Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
	Private Shared ReadOnly BaseDate As New DateTime(1900, 1, 1)

	Private ReadOnly _buffer As New MemoryStream()

	Public Function ToArray() As Byte()
		Return _buffer.ToArray()
	End Function

#Region " Primitive values "

	Public Sub WriteByte(value As Integer)
		_buffer.WriteByte(CByte(value And &HFF))
	End Sub

	Public Sub WriteBytes(value As Byte())
		_buffer.Write(value, 0, value.Length)
	End Sub

	Public Sub WriteUInt16(value As Integer)
		WriteByte(value)
		WriteByte(value >> 8)
	End Sub

	Public Sub WriteInt32(value As Integer)
		WriteBytes(BitConverter.GetBytes(value))
	End Sub

	Public Sub WriteInt64(value As Long)
		WriteBytes(BitConverter.GetBytes(value))
	End Sub

	''' <summary>B_VARCHAR: a length in characters (one byte) and UCS-2 text.</summary>
	Public Sub WriteBVarChar(value As String)
		If value.Length > 255 Then value = value.Substring(0, 255)
		WriteByte(value.Length)
		WriteBytes(Encoding.Unicode.GetBytes(value))
	End Sub

	''' <summary>US_VARCHAR: a length in characters (two bytes) and UCS-2 text.</summary>
	Public Sub WriteUsVarChar(value As String)
		If value.Length > 32000 Then value = value.Substring(0, 32000)
		WriteUInt16(value.Length)
		WriteBytes(Encoding.Unicode.GetBytes(value))
	End Sub

#End Region

#Region " Tokens "

	Public Sub WriteEnvChange(type As Integer, newValue As Byte(), oldValue As Byte())
		WriteByte(&HE3)
		WriteUInt16(3 + newValue.Length + oldValue.Length)
		WriteByte(type)
		WriteByte(newValue.Length)
		WriteBytes(newValue)
		WriteByte(oldValue.Length)
		WriteBytes(oldValue)
	End Sub

	''' <summary>An ENVCHANGE whose values are B_VARCHAR text (database, packet size).</summary>
	Public Sub WriteEnvChange(type As Integer, newValue As String, oldValue As String)
		WriteByte(&HE3)
		WriteUInt16(3 + 2 * (newValue.Length + oldValue.Length))
		WriteByte(type)
		WriteBVarChar(newValue)
		WriteBVarChar(oldValue)
	End Sub

	Public Sub WriteLoginAck(programName As String)
		WriteByte(&HAD)
		WriteUInt16(10 + 2 * programName.Length)
		WriteByte(1)
		' The version is always 7.4, while SQL Server answers with the lower of its own and the
		' client's TDS version.
		WriteBytes(New Byte() {&H74, 0, 0, 4}) ' TDS 7.4
		WriteBVarChar(programName)
		WriteBytes(New Byte() {15, 0, 0, 0})
	End Sub

	Public Sub WriteDone(token As Integer, status As Integer, command As Integer, count As Long)
		WriteByte(token)
		WriteUInt16(status)
		WriteUInt16(command)
		WriteInt64(count)
	End Sub

	Public Sub WriteError(number As Integer, message As String, serverName As String, procName As String)
		Dim body As New TdsWriter()
		body.WriteInt32(number)
		body.WriteByte(1)
		body.WriteByte(16)
		body.WriteUsVarChar(message)
		body.WriteBVarChar(serverName)
		body.WriteBVarChar(procName)
		body.WriteInt32(1)
		Dim data = body.ToArray()
		WriteByte(&HAA)
		WriteUInt16(data.Length)
		WriteBytes(data)
	End Sub

	Public Sub WriteColMetadata(columns As List(Of TdsColumn))
		WriteByte(&H81)
		WriteUInt16(columns.Count)
		For Each column In columns
			WriteInt32(0)
			' Every column is flagged nullable, whereas SQL Server reports each column's real
			' nullability and other flags.
			WriteUInt16(1) ' nullable
			Select Case column.Kind
				Case TdsColumnKind.Bit
					WriteByte(&H68) : WriteByte(1)
				Case TdsColumnKind.TinyInt
					WriteByte(&H26) : WriteByte(1)
				Case TdsColumnKind.SmallInt
					WriteByte(&H26) : WriteByte(2)
				Case TdsColumnKind.Int
					WriteByte(&H26) : WriteByte(4)
				Case TdsColumnKind.BigInt
					WriteByte(&H26) : WriteByte(8)
				Case TdsColumnKind.Real
					WriteByte(&H6D) : WriteByte(4)
				Case TdsColumnKind.Float
					WriteByte(&H6D) : WriteByte(8)
				Case TdsColumnKind.Numeric
					WriteByte(&H6A) : WriteByte(17) : WriteByte(column.Precision) : WriteByte(column.Scale)
				Case TdsColumnKind.DateTime
					WriteByte(&H6F) : WriteByte(8)
				Case TdsColumnKind.NVarChar
					WriteByte(&HE7)
					WriteUInt16(If(column.Size < 0, &HFFFF, Math.Max(2, 2 * column.Size)))
					WriteBytes(Collation)
				Case TdsColumnKind.VarBinary
					WriteByte(&HA5)
					WriteUInt16(If(column.Size < 0, &HFFFF, Math.Max(1, column.Size)))
			End Select
			WriteBVarChar(column.Name)
		Next
	End Sub

	''' <summary>A ROW token; built apart first so that a value that cannot be converted leaves no half row.</summary>
	Public Sub WriteRow(columns As List(Of TdsColumn), values As Object())
		Dim row As New TdsWriter()
		row.WriteByte(&HD1)
		For i = 0 To columns.Count - 1
			row.WriteValue(columns(i), values(i))
		Next
		WriteBytes(row.ToArray())
	End Sub

#End Region

#Region " Column values "

	Private Sub WriteValue(column As TdsColumn, value As Object)
		Dim isNull = value Is Nothing OrElse TypeOf value Is DBNull
		Select Case column.Kind
			Case TdsColumnKind.Bit
				If isNull Then WriteByte(0) Else WriteByte(1) : WriteByte(If(ToBoolean(value), 1, 0))
			Case TdsColumnKind.TinyInt
				If isNull Then WriteByte(0) Else WriteByte(1) : WriteByte(Convert.ToByte(value))
			Case TdsColumnKind.SmallInt
				If isNull Then WriteByte(0) Else WriteByte(2) : WriteUInt16(Convert.ToInt16(value))
			Case TdsColumnKind.Int
				If isNull Then WriteByte(0) Else WriteByte(4) : WriteInt32(Convert.ToInt32(value))
			Case TdsColumnKind.BigInt
				If isNull Then WriteByte(0) Else WriteByte(8) : WriteInt64(Convert.ToInt64(value))
			Case TdsColumnKind.Real
				If isNull Then WriteByte(0) Else WriteByte(4) : WriteBytes(BitConverter.GetBytes(Convert.ToSingle(value)))
			Case TdsColumnKind.Float
				If isNull Then WriteByte(0) Else WriteByte(8) : WriteBytes(BitConverter.GetBytes(Convert.ToDouble(value)))
			Case TdsColumnKind.Numeric
				If isNull Then
					WriteByte(0)
				Else
					Dim sd = SqlDecimal.ConvertToPrecScale(New SqlDecimal(Convert.ToDecimal(value)), column.Precision, column.Scale)
					WriteByte(17)
					WriteByte(If(sd.IsPositive, 1, 0))
					For Each part In sd.Data
						WriteInt32(part)
					Next
				End If
			Case TdsColumnKind.DateTime
				If isNull Then
					WriteByte(0)
				Else
					Dim d = Convert.ToDateTime(value)
					If d < New DateTime(1753, 1, 1) Then d = New DateTime(1753, 1, 1)
					Dim days = CInt((d.Date - BaseDate).TotalDays)
					Dim ticks = CLng(Math.Round(d.TimeOfDay.Ticks / (TimeSpan.TicksPerSecond / 300.0)))
					If ticks >= 300L * 86400 Then days += 1 : ticks = 0
					WriteByte(8)
					WriteInt32(days)
					WriteInt32(CInt(ticks))
				End If
			Case TdsColumnKind.NVarChar
				Dim data = If(isNull, Nothing, Encoding.Unicode.GetBytes(ToText(value)))
				WriteVariable(data, column.Size < 0)
			Case TdsColumnKind.VarBinary
				Dim data = If(isNull, Nothing, If(TryCast(value, Byte()), Encoding.UTF8.GetBytes(ToText(value))))
				WriteVariable(data, column.Size < 0)
		End Select
	End Sub

	''' <summary>A USHORT-length value, or a PLP value (one chunk) for max columns.</summary>
	Private Sub WriteVariable(data As Byte(), plp As Boolean)
		If plp Then
			If data Is Nothing Then
				WriteInt64(-1)
			Else
				WriteInt64(data.Length)
				If data.Length > 0 Then WriteInt32(data.Length) : WriteBytes(data)
				WriteInt32(0)
			End If
		ElseIf data Is Nothing Then
			WriteUInt16(&HFFFF)
		Else
			WriteUInt16(data.Length)
			WriteBytes(data)
		End If
	End Sub

	Private Shared Function ToBoolean(value As Object) As Boolean
		If TypeOf value Is Boolean Then Return CBool(value)
		Return Convert.ToDecimal(value) <> 0
	End Function

	Private Shared Function ToText(value As Object) As String
		If TypeOf value Is DateTime Then Return CDate(value).ToString("yyyy-MM-dd HH:mm:ss.fff")
		Return Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)
	End Function

#End Region

End Class
