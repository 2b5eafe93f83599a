' Stand-in for Microsoft SQL Server (a TDS listener in front of MariaDB): one client connection and its MariaDB session.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports MySqlConnector

''' <summary>An error that is sent to the client with SQL Server's error number.</summary>
Public Class TdsException
	Inherits Exception

	Public Property Number As Integer

	Public Sub New(number As Integer, message As String)
		MyBase.New(message)
		Me.Number = number
	End Sub
End Class

''' <summary>
''' Serves one client: PRELOGIN, LOGIN7, SQL batches, RPC requests (stored procedures and sp_executesql),
''' transaction-manager requests and attention, each answered from MariaDB through MySqlConnector.
''' </summary>
Public Class TdsConnection

	Private Const ServerName As String = "TelmeTiaSqlServer"
	Private Shared _lastDescriptor As Long
	Private Shared _lastSpid As Integer = 50

	Private ReadOnly _client As TcpClient
	Private ReadOnly _stream As NetworkStream
	Private ReadOnly _mariaDbConnectionString As String
	Private ReadOnly _defaultDatabase As String
	Private ReadOnly _spid As Integer
	Private _packetSize As Integer = 4096
	Private _connection As MySqlConnection
	Private _transaction As MySqlTransaction
	Private _transactionDescriptor As Long
	Private _noCount As Boolean

	Public Sub New(client As TcpClient, mariaDbConnectionString As String, defaultDatabase As String)
		_client = client
		_stream = client.GetStream()
		_mariaDbConnectionString = mariaDbConnectionString
		_defaultDatabase = defaultDatabase
		_spid = Interlocked.Increment(_lastSpid)
	End Sub

	Public Sub Run()
		Try
			Do
				Dim type = 0, status = 0
				Dim message = ReadMessage(type, status)
				If message Is Nothing Then Exit Do
				If Not Handle(type, status, message) Then Exit Do
			Loop
		Catch ex As IOException
			' The client went away.
		Catch ex As Exception
			Console.WriteLine("connection {0}: {1}", _spid, ex)
		Finally
			Try
				If _transaction IsNot Nothing Then _transaction.Rollback()
				If _connection IsNot Nothing Then _connection.Dispose()
			Catch ex As Exception
				Console.WriteLine("connection {0}: {1}", _spid, ex.Message)
			End Try
			_client.Close()
		End Try
	End Sub

#Region " Packets "

	''' <summary>Reads the packets of one message; Nothing when the client has closed the connection.</summary>
	Private Function ReadMessage(ByRef type As Integer, ByRef status As Integer) As Byte()
		Dim body As New MemoryStream()
		Dim first = True
		Do
			Dim header = ReadExactly(8)
			If header Is Nothing Then Return Nothing
			If first Then type = header(0) : status = header(1)
			first = False
			Dim length = (CInt(header(2)) << 8) Or header(3)
			Dim data = ReadExactly(length - 8)
			If data Is Nothing Then Return Nothing
			body.Write(data, 0, data.Length)
			If (header(1) And 1) <> 0 Then Return body.ToArray()
		Loop
	End Function

	Private Function ReadExactly(count As Integer) As Byte()
		Dim data(count - 1) As Byte
		Dim done = 0
		While done < count
			Dim read = _stream.Read(data, done, count - done)
			If read = 0 Then Return Nothing
			done += read
		End While
		Return data
	End Function

	''' <summary>Sends a response (packet type 4) split into packets of the negotiated size.</summary>
	Private Sub Send(data As Byte())
		Dim chunk = _packetSize - 8
		Dim offset = 0
		Dim packetId = 1
		Do
			Dim length = Math.Min(chunk, data.Length - offset)
			Dim last = offset + length >= data.Length
			Dim packet(length + 7) As Byte
			packet(0) = 4
			packet(1) = CByte(If(last, 1, 0))
			packet(2) = CByte((length + 8) >> 8)
			packet(3) = CByte((length + 8) And &HFF)
			packet(4) = CByte(_spid >> 8)
			packet(5) = CByte(_spid And &HFF)
			packet(6) = CByte(packetId And &HFF)
			Array.Copy(data, offset, packet, 8, length)
			_stream.Write(packet, 0, packet.Length)
			offset += length
			packetId += 1
			If last Then Exit Do
		Loop
	End Sub

#End Region

#Region " Requests "

	''' <summary>Answers one message; False when the connection must be closed.</summary>
	Private Function Handle(type As Integer, status As Integer, message As Byte()) As Boolean
		Dim writer As New TdsWriter()
		Select Case type
			Case 18 ' PRELOGIN: version 15.0, encryption not supported, no instance, no MARS
				writer.WriteBytes(New Byte() {0, 0, 21, 0, 6, 1, 0, 27, 0, 1, 2, 0, 28, 0, 1, 4, 0, 29, 0, 1, &HFF,
					15, 0, 7, &HD0, 0, 0, 2, 0, 0})
				Send(writer.ToArray())
				Return True
			Case 16
				Return Login(message)
			Case 6 ' attention: the request has already been answered in full
				writer.WriteDone(&HFD, TdsWriter.DoneAttention, 0, 0)
				Send(writer.ToArray())
				Return True
			Case 1, 3, 14
				If (status And &H2) <> 0 Then Return True
				Dim isRpc = type = 3
				Try
					' SQL Server's reset also drops temporary tables, restores SET options and
					' goes back to the login's database. Here only an open transaction is rolled
					' back and NOCOUNT is turned off.
					If (status And &H8) <> 0 Then ResetSession()
					Dim reader As New TdsReader(message)
					reader.SkipAllHeaders()
					If type = 1 Then
						RunText(reader.ReadUnicode((message.Length - reader.Position) \ 2), New List(Of RpcParameter), writer, &HFD)
						writer.WriteDone(&HFD, TdsWriter.DoneFinal, 0, 0)
					ElseIf type = 3 Then
						RunRpc(reader, writer)
					Else
						RunTransactionRequest(reader, writer)
						writer.WriteDone(&HFD, TdsWriter.DoneFinal, 0, 0)
					End If
				Catch ex As Exception
					' Every error that is not a TdsException, MariaDB's errors included, goes out
					' as 50000. SQL Server sends each error's own number instead, such as 2627 for
					' a duplicate key.
					Dim number = If(TypeOf ex Is TdsException, DirectCast(ex, TdsException).Number, 50000)
					Console.WriteLine("connection {0}: error {1}: {2}", _spid, number, ex.Message)
					writer.WriteError(number, ex.Message, ServerName, "")
					writer.WriteDone(If(isRpc, &HFE, &HFD), TdsWriter.DoneError, 0, 0)
				End Try
				Send(writer.ToArray())
				Return True
		End Select
		' Bulk load (type 7) and SSPI (type 17) messages, which SQL Server accepts, reach this
		' throw and end the connection.
		Throw New InvalidDataException("Unexpected TDS packet type " & type)
	End Function

	''' <summary>LOGIN7: opens the MariaDB session on the login's database (user and password are accepted as given).</summary>
	Private Function Login(message As Byte()) As Boolean
		Dim writer As New TdsWriter()
		_packetSize = Math.Max(512, Math.Min(32767, BitConverter.ToInt32(message, 8)))
		Dim database = Encoding.Unicode.GetString(message, BitConverter.ToUInt16(message, 68), 2 * BitConverter.ToUInt16(message, 70))
		If database = "" Then database = _defaultDatabase
		Try
			_connection = New MySqlConnection(_mariaDbConnectionString & ";Database=" & database.ToLowerInvariant())
			_connection.Open()
		Catch ex As Exception
			writer.WriteError(4060, String.Format("Cannot open database ""{0}"" requested by the login. The login failed. ({1})", database, ex.Message), ServerName, "")
			writer.WriteDone(&HFD, TdsWriter.DoneError, 0, 0)
			Send(writer.ToArray())
			Return False
		End Try
		writer.WriteEnvChange(1, database, "master")
		writer.WriteEnvChange(7, TdsWriter.Collation, New Byte() {})
		writer.WriteLoginAck("Microsoft SQL Server")
		writer.WriteEnvChange(4, _packetSize.ToString(), _packetSize.ToString())
		writer.WriteDone(&HFD, TdsWriter.DoneFinal, 0, 0)
		Send(writer.ToArray())
		Return True
	End Function

	''' <summary>The reset-connection flag: what a pooled connection left behind is undone.</summary>
	Private Sub ResetSession()
		If _transaction IsNot Nothing Then
			_transaction.Rollback()
			_transaction.Dispose()
			_transaction = Nothing
		End If
		_noCount = False
	End Sub

	''' <summary>One or more RPC calls: sp_executesql (text with parameters) or a stored procedure by name.</summary>
	Private Sub RunRpc(reader As TdsReader, writer As TdsWriter)
		Do While Not reader.AtEnd
			Dim nameLength = reader.ReadUInt16()
			Dim name = ""
			Dim procedureId = 0
			If nameLength = &HFFFF Then procedureId = reader.ReadUInt16() Else name = reader.ReadUnicode(nameLength)
			reader.ReadUInt16() ' option flags
			Dim parameters As New List(Of RpcParameter)
			While Not reader.AtEnd AndAlso reader.PeekByte() <> &H80 AndAlso reader.PeekByte() <> &HFF AndAlso reader.PeekByte() <> &HFE
				parameters.Add(reader.ReadParameter())
			End While
			If procedureId = 10 OrElse name.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
				' Only the values after the statement and the definition string are bound, each
				' with the type its TYPE_INFO gave. SQL Server instead converts them to the types
				' declared in that definition.
				RunText(Convert.ToString(parameters(0).Value), parameters.Skip(2).ToList(), writer, &HFF)
				writer.WriteDone(&HFE, TdsWriter.DoneFinal, 0, 0)
			ElseIf procedureId <> 0 Then
				' SQL Server also runs sp_prepare, sp_execute, sp_prepexec and the cursor
				' procedures sent by number. Here every id except 10 fails.
				Throw New TdsException(2812, "System procedure " & procedureId & " is not supported.")
			Else
				CallProcedure(name, parameters, writer)
			End If
			If Not reader.AtEnd Then reader.ReadByte()
		Loop
	End Sub

	''' <summary>Transaction-manager request: begin, commit or rollback of this client's MariaDB transaction.</summary>
	Private Sub RunTransactionRequest(reader As TdsReader, writer As TdsWriter)
		Dim request = reader.ReadUInt16()
		Select Case request
			Case 5
				BeginTransaction(reader.ReadByte(), writer)
			Case 7, 8
				reader.ReadBVarChar()
				Dim beginNew = Not reader.AtEnd AndAlso (reader.ReadByte() And 1) <> 0
				Dim descriptor = BitConverter.GetBytes(_transactionDescriptor)
				If _transaction IsNot Nothing Then
					If request = 7 Then _transaction.Commit() Else _transaction.Rollback()
					_transaction.Dispose()
					_transaction = Nothing
				End If
				writer.WriteEnvChange(If(request = 7, 9, 10), New Byte() {}, descriptor)
				_transactionDescriptor = 0
				If beginNew Then BeginTransaction(reader.ReadByte(), writer)
			Case Else
				' Save-transaction and distributed-transaction requests, which SQL Server handles,
				' fail here.
				Throw New TdsException(50000, "Transaction request " & request & " is not supported.")
		End Select
	End Sub

	Private Sub BeginTransaction(isolation As Integer, writer As TdsWriter)
		' Snapshot (5) runs as repeatable read here. A level of 0, which keeps SQL Server's
		' current level, starts read committed.
		Dim level = Data.IsolationLevel.ReadCommitted
		If isolation = 1 Then level = Data.IsolationLevel.ReadUncommitted
		If isolation = 3 OrElse isolation = 5 Then level = Data.IsolationLevel.RepeatableRead
		If isolation = 4 Then level = Data.IsolationLevel.Serializable
		EnsureOpen()
		_transaction = _connection.BeginTransaction(level)
		_transactionDescriptor = Interlocked.Increment(_lastDescriptor)
		writer.WriteEnvChange(8, BitConverter.GetBytes(_transactionDescriptor), New Byte() {})
	End Sub

#End Region

#Region " Running statements on MariaDB "

	Private Sub EnsureOpen()
		If _connection.State <> Data.ConnectionState.Open Then
			_transaction = Nothing
			_connection.Close()
			_connection.Open()
		End If
	End Sub

	Private Function NewCommand(text As String, parameters As IEnumerable(Of RpcParameter)) As MySqlCommand
		EnsureOpen()
		Dim command As New MySqlCommand(text, _connection, _transaction) With {.CommandTimeout = 0}
		For Each parameter In parameters
			command.Parameters.AddWithValue(parameter.Name, If(parameter.Value, DBNull.Value))
		Next
		Return command
	End Function

	''' <summary>SQL text (a batch or sp_executesql): IF/ELSE run here, each statement on MariaDB.</summary>
	Private Sub RunText(text As String, parameters As List(Of RpcParameter), writer As TdsWriter, doneToken As Integer)
		RunNodes(New SqlTranslator(parameters).Translate(text), parameters, writer, doneToken)
	End Sub

	Private Sub RunNodes(nodes As List(Of SqlNode), parameters As List(Of RpcParameter), writer As TdsWriter, doneToken As Integer)
		For Each node In nodes
			If node.Text IsNot Nothing Then
				RunStatement(node.Text, parameters, writer, doneToken)
			ElseIf node.Condition Is Nothing Then
				RunNodes(node.ThenNodes, parameters, writer, doneToken)
			Else
				Dim holds As Boolean
				Using command = NewCommand("SELECT CASE WHEN (" & node.Condition & ") THEN 1 ELSE 0 END", parameters)
					holds = Convert.ToInt32(command.ExecuteScalar()) = 1
				End Using
				RunNodes(If(holds, node.ThenNodes, node.ElseNodes), parameters, writer, doneToken)
			End If
		Next
	End Sub

	Private Sub RunStatement(text As String, parameters As List(Of RpcParameter), writer As TdsWriter, doneToken As Integer)
		Dim noCount = Regex.Match(text, "^SET\s+NOCOUNT\s+(ON|OFF)$", RegexOptions.IgnoreCase)
		If noCount.Success Then
			_noCount = noCount.Groups(1).Value.Equals("ON", StringComparison.OrdinalIgnoreCase)
			Return
		End If
		Using command = NewCommand(text, parameters), dataReader = command.ExecuteReader()
			Do
				If dataReader.FieldCount > 0 Then WriteResultSet(dataReader, writer, doneToken)
			Loop While dataReader.NextResult()
			' SQL Server sends a DONE token for every statement. Here only result sets and INSERT,
			' UPDATE or DELETE text get one, and its command field is left 0.
			If Regex.IsMatch(text, "^(INSERT|UPDATE|DELETE)\b", RegexOptions.IgnoreCase) Then
				writer.WriteDone(doneToken, TdsWriter.DoneMore Or If(_noCount, 0, TdsWriter.DoneCount), 0, Math.Max(0, dataReader.RecordsAffected))
			End If
		End Using
	End Sub

	''' <summary>
	''' A stored procedure becomes CALL with the caller's parameters matched to the procedure's by name
	''' (@ and p_ stripped, case-insensitive); those the caller leaves out are NULL.
	''' </summary>
	Private Sub CallProcedure(name As String, parameters As List(Of RpcParameter), writer As TdsWriter)
		' The schema part is dropped, so any schema name reaches the same MariaDB procedure,
		' unlike SQL Server, which resolves the schema.
		Dim procedure = name.Split("."c).Last().Trim("["c, "]"c, "`"c)
		Dim declared = DeclaredParameters(procedure)
		If declared Is Nothing Then Throw New TdsException(2812, String.Format("Could not find stored procedure '{0}'.", name))
		Dim values(declared.Count - 1) As Object
		For Each parameter In parameters
			' SQL Server matches parameter names as written and raises error 201 for a left-out
			' parameter that has no default, rather than passing NULL.
			Dim index = declared.FindIndex(Function(d) StripName(d).Equals(StripName(parameter.Name), StringComparison.OrdinalIgnoreCase))
			If index < 0 Then Throw New TdsException(8145, String.Format("{0} is not a parameter for procedure {1}.", parameter.Name, procedure))
			values(index) = parameter.Value
		Next
		Dim arguments = Enumerable.Range(0, declared.Count).Select(Function(i) New RpcParameter With {.Name = "@_p" & i, .Value = values(i)}).ToList()
		Dim text = "CALL `" & procedure & "`(" & String.Join(", ", arguments.Select(Function(a) a.Name)) & ")"
		Dim hadResults = False
		Using command = NewCommand(text, arguments), dataReader = command.ExecuteReader()
			Do
				If dataReader.FieldCount > 0 Then
					WriteResultSet(dataReader, writer, &HFF)
					hadResults = True
				End If
			Loop While dataReader.NextResult()
			' A procedure that ends in a SELECT reports 0 rows affected: only a real count is passed on then.
			Dim affected = dataReader.RecordsAffected
			Dim counted = affected >= 0 AndAlso Not _noCount AndAlso (Not hadResults OrElse affected > 0)
			' No RETURNSTATUS token comes before this DONEPROC, while SQL Server sends the
			' procedure's return status with each procedure call.
			writer.WriteDone(&HFE, If(counted, TdsWriter.DoneCount, 0), 0, Math.Max(0, affected))
		End Using
	End Sub

	Private Shared Function StripName(name As String) As String
		name = name.TrimStart("@"c)
		If name.StartsWith("p_", StringComparison.OrdinalIgnoreCase) Then name = name.Substring(2)
		Return name
	End Function

	''' <summary>The procedure's parameter names in order (from information_schema), or Nothing when there is no such procedure.</summary>
	Private Function DeclaredParameters(procedure As String) As List(Of String)
		Dim names As List(Of String) = Nothing
		Dim text = "SELECT p.PARAMETER_NAME FROM information_schema.ROUTINES r LEFT JOIN information_schema.PARAMETERS p " &
			"ON p.SPECIFIC_SCHEMA = r.ROUTINE_SCHEMA AND p.SPECIFIC_NAME = r.SPECIFIC_NAME AND p.ROUTINE_TYPE = 'PROCEDURE' " &
			"WHERE r.ROUTINE_SCHEMA = DATABASE() AND r.ROUTINE_TYPE = 'PROCEDURE' AND r.ROUTINE_NAME = @name ORDER BY p.ORDINAL_POSITION"
		Using command = NewCommand(text, {New RpcParameter With {.Name = "@name", .Value = procedure}}), dataReader = command.ExecuteReader()
			While dataReader.Read()
				If names Is Nothing Then names = New List(Of String)
				If Not dataReader.IsDBNull(0) Then names.Add(dataReader.GetString(0))
			End While
		End Using
		Return names
	End Function

	''' <summary>COLMETADATA, the rows, and a DONE (or DONEINPROC) with the row count.</summary>
	Private Shared Sub WriteResultSet(dataReader As MySqlDataReader, writer As TdsWriter, doneToken As Integer)
		Dim columns = DescribeColumns(dataReader)
		writer.WriteColMetadata(columns)
		Dim values(columns.Count - 1) As Object
		Dim rows = 0L
		While dataReader.Read()
			dataReader.GetValues(values)
			writer.WriteRow(columns, values)
			rows += 1
		End While
		writer.WriteDone(doneToken, TdsWriter.DoneMore Or TdsWriter.DoneCount, TdsWriter.CmdSelect, rows)
	End Sub

	''' <summary>The SQL Server type of each MariaDB column (tinyint(1) and bit(1) become bit).</summary>
	Private Shared Function DescribeColumns(dataReader As MySqlDataReader) As List(Of TdsColumn)
		Dim columns As New List(Of TdsColumn)
		For Each row As Data.DataRow In dataReader.GetSchemaTable().Rows
			Dim type = DirectCast(row("DataType"), Type)
			Dim size = If(IsDBNull(row("ColumnSize")), -1, Convert.ToInt64(row("ColumnSize")))
			Dim column As New TdsColumn With {.Name = Convert.ToString(row("ColumnName")), .Size = -1}
			Select Case Type.GetTypeCode(type)
				Case TypeCode.Boolean : column.Kind = TdsColumnKind.Bit
				Case TypeCode.Byte : column.Kind = TdsColumnKind.TinyInt
				Case TypeCode.SByte, TypeCode.Int16 : column.Kind = TdsColumnKind.SmallInt
				Case TypeCode.UInt16, TypeCode.Int32 : column.Kind = TdsColumnKind.Int
				Case TypeCode.UInt32, TypeCode.Int64 : column.Kind = TdsColumnKind.BigInt
				Case TypeCode.Single : column.Kind = TdsColumnKind.Real
				Case TypeCode.Double : column.Kind = TdsColumnKind.Float
				Case TypeCode.DateTime : column.Kind = TdsColumnKind.DateTime
				Case TypeCode.UInt64
					If size = 1 AndAlso Convert.ToInt32(row("ProviderType")) = MySqlDbType.Bit Then
						column.Kind = TdsColumnKind.Bit
					Else
						column.Kind = TdsColumnKind.Numeric : column.Precision = 20
					End If
				Case TypeCode.Decimal
					column.Kind = TdsColumnKind.Numeric
					column.Precision = Math.Min(38, Math.Max(1, Convert.ToInt32(If(IsDBNull(row("NumericPrecision")), 38, row("NumericPrecision")))))
					column.Scale = Math.Min(column.Precision, Convert.ToInt32(If(IsDBNull(row("NumericScale")), 0, row("NumericScale"))))
				Case Else
					If type Is GetType(Byte()) Then
						column.Kind = TdsColumnKind.VarBinary
						If size > 0 AndAlso size <= 8000 Then column.Size = CInt(size)
					Else
						column.Kind = TdsColumnKind.NVarChar
						If size > 0 AndAlso size <= 4000 Then column.Size = CInt(size)
					End If
			End Select
			columns.Add(column)
		Next
		Return columns
	End Function

#End Region

End Class
