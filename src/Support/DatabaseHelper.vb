' Reads metadata about the SQL Server database named by the shared ConnectionString: extended
' properties, space used, backup history, compatibility level and file layout. Each query method
' opens its own SqlDataAccessLayer, runs one command, and disposes it in a Using block, so
' ConnectionString must be set before any call. The property, version and compatibility readers
' swallow errors and return a default, while the others let exceptions reach the caller. It also
' holds DBNull-to-Nothing converters, byte-array helpers and a delete of mapping rows.
Imports System.Data.SqlClient

Namespace Support
Public NotInheritable Class DatabaseHelper

	''' <summary>
	''' Shared by the whole process, and read by every query method at call time.
	''' </summary>
	Public Shared Property ConnectionString() As String

	Public Shared Sub ClearConnectionPools()
		' ClearAllPools drops pooled connections for every connection string in the process, not
		' just this one.
		SqlConnection.ClearAllPools()
	End Sub

	Public Shared Function GetDatabaseInstallmentKey() As String
		Dim installmentKey As String = ""

		' Any failure, such as the IKN property being absent, leaves the empty string as the
		' result.
		Try
			Using conn As New SqlDataAccessLayer
				conn.CreateConnection(ConnectionString)
				conn.CommandType = CommandType.StoredProcedure
				conn.CommandText = "SELECT value FROM fn_listextendedproperty('IKN', default, default, default, default, default, default)"

				installmentKey = CStr(conn.ExecuteScalar)
			End Using
		Catch
			'DO NOTHING.  CHANCES ARE, THIS DATABASE SIMPLY DOESN'T HAVE AN INSTALLMENT EXTENDABLE PROPERTY.
		End Try

		Return installmentKey
	End Function

	Public Shared Function GetDatabaseVersion() As Version
		' A default Version is 0.0, which is returned when the property is missing or cannot be
		' parsed.
		Dim databaseVersion As New Version

		Try
			Using conn As New SqlDataAccessLayer
				conn.CreateConnection(ConnectionString)
				conn.CommandType = CommandType.StoredProcedure
				conn.CommandText = "SELECT value FROM fn_listextendedproperty('VER', default, default, default, default, default, default)"

				Dim value As Object = conn.ExecuteScalar
				If value IsNot Nothing Then
					Dim version As String = value.ToString()
					If version.Split(CChar(".")).Length = 3 Then
						version = String.Format("{0}.0", version)
					End If
					databaseVersion = New Version(version)
				End If
			End Using
		Catch ex As Exception
			'CHANCES ARE, THIS DATABASE SIMPLY DOESN'T HAVE A VERSION EXTENDABLE PROPERTY.
			Console.WriteLine(ex.Message)
		End Try

		Return databaseVersion
	End Function

	Public Shared Function GetSpaceUsed() As DataSet
		Dim dsSpaceUsed As DataSet

		Using conn As New SqlDataAccessLayer
			conn.CreateConnection(ConnectionString)
			conn.CommandType = CommandType.StoredProcedure
			' With no arguments, sp_spaceused reports on the current database and returns two
			' result sets.
			conn.CommandText = "sp_spaceused"

			dsSpaceUsed = conn.ExecuteDataSet
		End Using

		Return dsSpaceUsed
	End Function

	Public Shared Function GetLastBackupInfo() As DataSet
		Dim lastBackupInfo As DataSet

		Using conn As New SqlDataAccessLayer
			conn.CreateConnection(ConnectionString)
			conn.CommandType = CommandType.StoredProcedure
			' Two result sets come back: table 0 covers full backups (type 'd') and table 1 covers
			' log backups (type 'l'), both from msdb history for the current database. Grouping by
			' database gives at most one row each, and a table is empty if no such backup was ever
			' recorded.
			conn.CommandText = "SELECT CONVERT( SmallDateTime , MAX(Backup_Finish_Date)) as Last_Backup, DATEDIFF(d, MAX(Backup_Finish_Date), Getdate()) as Days_Since_Last FROM MSDB.dbo.BackupSet WHERE Type = 'd' AND Database_Name = DB_NAME() GROUP BY Database_Name ORDER BY 2 DESC; SELECT CONVERT( SmallDateTime , MAX(Backup_Finish_Date)) as Last_Backup, DATEDIFF(d, MAX(Backup_Finish_Date), Getdate()) as Days_Since_Last FROM MSDB.dbo.BackupSet WHERE Type = 'l' AND Database_Name = DB_NAME() GROUP BY Database_Name ORDER BY 2 DESC"

			lastBackupInfo = conn.ExecuteDataSet
		End Using

		Return lastBackupInfo
	End Function

	Public Shared Function GetDatabaseCompatibilityLevel() As Byte
		Dim compatibilityLevel As Byte

		Try
			Using conn As New SqlDataAccessLayer
				conn.CreateConnection(ConnectionString)
				conn.CommandType = CommandType.StoredProcedure
				conn.CommandText = "SELECT compatibility_level FROM sys.databases WHERE name = DB_NAME()"

				compatibilityLevel = CByte(conn.ExecuteScalar)
			End Using
		Catch
			' Zero tells callers that the level could not be read.
			compatibilityLevel = 0
		End Try

		Return compatibilityLevel
	End Function

	Public Shared Function GetDatabaseFileInformation() As List(Of DatabaseFileInfo)
		Dim databaseFilesInfo As New List(Of DatabaseFileInfo)

		Using conn As New SqlDataAccessLayer
			conn.CreateConnection(ConnectionString)
			conn.CommandType = CommandType.StoredProcedure
			' The LEFT join keeps files that have no filegroup, such as the log, with
			' filegroup_name null.
			conn.CommandText = "SELECT df.type, df.type_desc, df.data_space_id, df.name AS logical_name, physical_name, state, state_desc, size, max_size, growth, is_media_read_only, df.is_read_only, is_percent_growth, fg.name AS filegroup_name FROM sys.database_files df LEFT OUTER JOIN sys.filegroups fg ON df.data_space_id = fg.data_space_id"

			Dim dtDatabaseFiles As DataTable = conn.ExecuteDataTable
			For Each dr As DataRow In dtDatabaseFiles.Rows
				databaseFilesInfo.Add(New DatabaseFileInfo(dr))
			Next
		End Using

		Return databaseFilesInfo
	End Function

	Public NotInheritable Class DatabaseFileInfo
		Private ReadOnly _type As Byte
		Private ReadOnly _typeDescription, _logicalName, _physicalName As String
		Public ReadOnly StateDescription As String
		''' <summary>
		''' Size, max size and page-based growth are counts of 8 KB pages, as sys.database_files
		''' reports them.
		''' </summary>
		Private ReadOnly _size, _maximumSize, _growth As Integer
		Public ReadOnly IsMediaReadOnly, IsReadOnly As Boolean
		Private ReadOnly _isPercentGrowth As Boolean
		''' <summary>
		''' This default is kept when filegroup_name is null.
		''' </summary>
		Private ReadOnly _filegroup As String = "Not applicable"

		Friend Sub New(ByVal dr As DataRow)
			_type = CByte(dr("type"))
			_typeDescription = CStr(dr("type_desc"))
			_logicalName = CStr(dr("logical_name"))
			_physicalName = CStr(dr("physical_name"))
			StateDescription = CStr(dr("state_desc"))
			_size = CInt(dr("size"))
			_maximumSize = CInt(dr("max_size"))
			_growth = CInt(dr("growth"))
			IsMediaReadOnly = CBool(dr("is_media_read_only"))
			IsReadOnly = CBool(dr("is_read_only"))
			_isPercentGrowth = CBool(dr("is_percent_growth"))
			If Not dr.IsNull("filegroup_name") Then _filegroup = CStr(dr("filegroup_name"))
		End Sub

		Public ReadOnly Property LogicalName() As String
			Get
				Return _logicalName
			End Get
		End Property

		Public ReadOnly Property FileType() As String
			Get
				Select Case _type
					Case 0
						Return "Rows Data"
					Case 1
						Return "Log"
					Case 2
						Return "FILESTREAM"
					Case 4
						Return "Full-text"
					Case Else
						Return _typeDescription
				End Select
			End Get
		End Property

		Public ReadOnly Property Filegroup() As String
			Get
				Return _filegroup
			End Get
		End Property

		Public ReadOnly Property InitialSize() As Integer
			Get
				' There are 128 pages of 8 KB in a megabyte, and the result is rounded up. For
				' example, 1000 pages is 7.8125 MB, which gives 8.
				Return CInt(Math.Ceiling(_size / 128.0R))
			End Get
		End Property

		Public ReadOnly Property Autogrowth() As String
			Get
				Dim growthText As String = String.Empty

				' Zero growth means the file is fixed size, so no maximum-size text is added.
				If _growth = 0 Then
					growthText = "None"
				Else
					If _growth > 0 Then
						If _isPercentGrowth = True Then
							growthText = "By " & CStr(_growth) & " percent"
						Else
							' Floating division can give fractions: 8192 pages gives "By 64 MB",
							' and 100 pages gives "By 0.78125 MB".
							growthText = "By " & CStr(_growth / 128.0R) & " MB"
						End If
					End If
					' A negative growth skips the text above, so the result then starts with the
					' comma. The page limit 268435456 is 2097152 MB (268435456 / 128).
					Select Case _maximumSize
						Case -1
							growthText += ", unrestricted growth"
						Case 268435456
							growthText += ", restricted growth to 2097152 MB"
						Case 0
							growthText += ", restricted growth"
						Case Else
							growthText += ", Unknown (" & CStr(_maximumSize) & ")"
					End Select
				End If

				Return growthText
			End Get
		End Property

		Public ReadOnly Property Path() As String
			Get
				' For "D:\Data\app.mdf", Path gives "D:\Data" and FileName gives "app.mdf".
				Return System.IO.Path.GetDirectoryName(_physicalName)
			End Get
		End Property

		Public ReadOnly Property FileName() As String
			Get
				Return System.IO.Path.GetFileName(_physicalName)
			End Get
		End Property
	End Class

	''' <summary>
	''' Nothing and DBNull both map to Nothing, and any other value is converted to a trimmed
	''' string.
	''' </summary>
	Friend Shared Function NullableString(ByVal value As Object) As String
		If value Is Nothing Then
			Return Nothing
		End If
		If value Is DBNull.Value Then
			Return Nothing
		End If
		Return CStr(value).Trim()
	End Function

	Friend Shared Function NullableDate(ByVal value As Object) As Date
		If value Is Nothing OrElse value Is DBNull.Value Then
			' Date is a value type, so a missing value is shown by the Constants.NULL_DATE
			' sentinel instead of Nothing.
			Return Constants.NULL_DATE
		Else
			Return CDate(value)
		End If
	End Function

	Friend Shared Function NullableBoolean(ByVal value As Object) As Boolean?
		If value Is Nothing Then
			Return Nothing
		End If
		If value Is DBNull.Value Then
			Return Nothing
		End If
		Return CBool(value)
	End Function

	Friend Shared Function NullableDecimal(ByVal value As Object) As Decimal?
		If value Is Nothing Then
			Return Nothing
		End If
		If value Is DBNull.Value Then
			Return Nothing
		End If
		Return CDec(value)
	End Function

	Friend Shared Function ReadBytes(ByVal dataReader As SqlDataReader, ByVal ordinal As Integer) As Byte()
		If dataReader Is Nothing Then Throw New ArgumentNullException("dataReader")

		Dim bytes() As Byte = Nothing

		If dataReader.IsDBNull(ordinal) = False Then
			' Calling GetBytes with a Nothing buffer returns the field's total length, so the
			' array is sized first and then filled in one read. A zero-length value gives an empty
			' array, while DBNull gives Nothing.
			bytes = New Byte(Convert.ToInt32(dataReader.GetBytes(ordinal, 0, Nothing, 0, 0)) - 1) {}
			dataReader.GetBytes(ordinal, 0, bytes, 0, bytes.Length)
		End If

		Return bytes
	End Function

	''' <summary>
	''' Two Nothing arrays count as equal; otherwise the arrays must match in length and in every
	''' byte.
	''' </summary>
	Friend Shared Function CompareByteArrays(ByVal aryA() As Byte, ByVal aryB() As Byte) As Boolean
		If aryA Is Nothing AndAlso aryB Is Nothing Then
			Return True
		End If
		If aryA Is Nothing OrElse aryB Is Nothing Then
			Return False
		End If
		If aryA.Length <> aryB.Length Then
			Return False
		End If
		For index As Integer = 0 To aryA.Length - 1
			If aryA(index) <> aryB(index) Then
				Return False
			End If
		Next
		Return True
	End Function

	Public Shared Sub CleanupMappings(ByVal zalnevelUserId As Integer)
		Using conn As New SqlConnection(ConnectionString)
			' The user id is passed as a parameter and not concatenated into the SQL text.
			Using cmd As New SqlCommand("DELETE FROM dbo.G_ExtrasData WHERE ExtraID = 60 AND SchoolID = 0 AND KeyValue = @ZalnevelUserId;", conn)
				cmd.CommandType = CommandType.Text
				cmd.Parameters.AddWithValue("@ZalnevelUserId", zalnevelUserId)
				cmd.Connection.Open()

				cmd.ExecuteNonQuery()
			End Using
		End Using
	End Sub

	Public Shared Function CheckMappingsExists() As Boolean
		Using conn As New SqlDataAccessLayer
			conn.CreateConnection(ConnectionString)
			conn.CommandType = CommandType.StoredProcedure
			conn.CommandText = "SELECT TOP(1) SchoolID FROM dbo.CRM_SchoolMapping"

			Dim dsMappings As DataSet = conn.ExecuteDataSet
			' TOP(1) fetches at most one row, so this returns True when the mapping table has any
			' rows at all.
			Return dsMappings.Tables(0).Rows.Count > 0
		End Using
	End Function

End Class
End Namespace
