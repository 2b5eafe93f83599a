#Region " Imports Statements "

Imports System.Collections.Concurrent
Imports System.ComponentModel
Imports System.Configuration
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Xml.Serialization

#End Region

Namespace Support

	''' <summary>
	''' 	A class that can be used to make calls to the database.
	''' </summary>
	Public NotInheritable Class SqlDataAccessLayer
		Implements System.ICloneable, System.IDisposable

#Region " Private Members (SqlDataAccessLayer) "

		''' <summary>
		''' Set by CreateConnection and Nothing until then. Most members check for this and throw,
		''' but Command returns it unchecked and Close reads it without a check.
		''' </summary>
		Private _dbConnection As SqlConnection
		Private _dbCommand As SqlCommand
		Private _dbAdapter As SqlDataAdapter

		''' <summary>
		''' True only while this instance has opened the connection itself. Close uses it so that a
		''' connection that was already open stays open.
		''' </summary>
		Private _connectionOpened As Boolean
		''' <summary>
		''' True when this instance begins, commits and rolls back its own transaction. False when
		''' it runs inside a caller's transaction, where those calls do nothing.
		''' </summary>
		Private _startNewTransaction As Boolean
		Private _isDisposed As Boolean
		Private _disableSqlInjectionChecks As Boolean

		Private _regExObj As Regex
		Private _callDurationBegin As DateTime
		Private Const DEFAULT_COMMAND_TIMEOUT As Integer = 300 ' The default timeout is currently set to 5 minutes.
		Private _hasFailoverPartner As Boolean = False
		''' <summary>
		''' The type set through the CommandType property, used by the CommandText setter.
		''' </summary>
		Private _requestedCommandType As CommandType = CommandType.StoredProcedure

#End Region

#Region " Public Members (SqlDataAccessLayer) "

		''' <summary>
		''' 	A trace source for logging purposes.
		''' </summary>
		Public Shared ReadOnly TraceSource As New TraceSource("DataAccessLayer")
		''' <summary>
		''' Prepare sets it once per call from a counter shared by all instances, and every trace
		''' line for that call carries it.
		''' </summary>
		Private _eventId As Integer = 0
		Private Shared _eventIdCounter As Integer = 0


		''' <summary>
		''' 	Gets a list of all the SQL error numbers for errors that should result
		''' 	in automatically retrying the query, without modification.
		''' </summary>
		''' <remarks>
		''' <para>These error numbers can be found in the database setting below:</para>
		''' <para>Connection Properties -> Advanced -> [Remote|Local]/Transaction Errors</para>
		''' </remarks>
		Private Shared ReadOnly RetryErrorNumbers As List(Of Integer) = New List(Of Integer) From {
			1608,
			10008,
			10010,
			10018,
			10025,
			10053,
			10054,
			10058,
			17824,
			17825,
			17832
		}

		''' <summary>
		''' 	Gets a list of all the SQL error numbers for errors that should result
		''' 	in automatically retrying the query, but a specific modification
		''' 	is required.
		''' </summary>
		Private Shared ReadOnly RetryWithModificationErrorNumbers As List(Of Integer) = New List(Of Integer) From {
			11001
		}

		''' <summary>
		''' 	Specifies the stored procedure or other database command that is to be
		''' 	executed.  Sets the command type for that query as a stored procedure
		''' 	by default.
		''' </summary>
		Public Property Query(
			Optional ByVal commandType As CommandType _
				= CommandType.StoredProcedure) As String

			Get

				' Check the command object and return its command text.

				CheckCommand()
				' The commandType argument is ignored when reading; it only affects the setter.
				Return _dbCommand.CommandText

			End Get

			Set(value As String)

				' Setting Query clears Parameters at the end, so set Query before calling
				' AddParameter.
				CheckCommand()

				_dbCommand.CommandText = value
				_dbCommand.CommandType = commandType

				' Set the default command timeout.

				_dbCommand.CommandTimeout = DEFAULT_COMMAND_TIMEOUT

				' Only text longer than six characters is inspected, and only its first six
				' characters, case-insensitively. "BEGIN " includes the space, so "BEGIN TRAN ..."
				' matches but "BEGINX" does not.
				If (Not value Is Nothing AndAlso
				value.Length > 6) Then

					Select Case value.Substring(0, 6).ToUpper()
						Case "SELECT", "INSERT", "UPDATE", "DELETE", "BEGIN "

							' Complex queries should run longer by default.

							_dbCommand.CommandType = CommandType.Text
							' A command recognised as text gets 180 seconds instead of
							' DEFAULT_COMMAND_TIMEOUT (300). It also overrides any commandType
							' passed in.
							_dbCommand.CommandTimeout = 180

					End Select

				End If

				' Clear the parameters collection.

				Parameters.Clear()

			End Set

		End Property

		''' <summary>
		''' 	Returns the current Command object timeout value.  Note that this
		''' 	timeout value should be set larger than the SqlConnection timeout
		''' 	value (30 secs), and in order to avoid decreases in response time.
		''' 	When the connection timeout is reached, a new connection will be
		''' 	attempted, causing the dbgrand total connections to increase.
		''' </summary>
		Public Property Timeout As Integer

			' Note that if the timeout property is not set, it will presumably
			' be the asociated command object's timeout, which defaults to 30 
			' seconds.

			Get

				' Check the command object and return its timeout value.

				CheckCommand()
				' Reads straight from the command, so it reflects the last Query assignment: 300
				' for stored procedures, 180 for recognised text.
				Return _dbCommand.CommandTimeout

			End Get

			Set(value As Integer)

				' Make sure if timeout property is set that its value is
				' at least 0.

				If value < 0 Then Throw New ArgumentOutOfRangeException()

				' Check the command object and set its timeout value.

				CheckCommand()
				' In SqlCommand, zero means no time limit. This value lasts only until the next
				' Query assignment, which resets the timeout.
				_dbCommand.CommandTimeout = value

			End Set

		End Property

		''' <summary>
		''' 	Gets the command object.
		''' </summary>
		''' <remarks>
		''' 	<para>Read only property.</para>
		''' </remarks>
		Public ReadOnly Property Command As SqlCommand
			Get

				' Returns Nothing before CreateConnection, unlike the other members, which throw.
				Return _dbCommand

			End Get

		End Property

		''' <summary>
		''' 	Gets the connection object.
		''' </summary>
		''' <remarks>
		''' 	<para>Read only property.  Check connection before returning.</para>
		''' </remarks>
		Public ReadOnly Property Connection As SqlConnection
			Get

				CheckConnection()
				Return _dbConnection

			End Get

		End Property

		''' <summary>
		''' 	Gets or set the transaction for the associated Command object.
		''' </summary>
		Public Property Transaction As SqlTransaction
			Get

				CheckCommand()
				Return _dbCommand.Transaction

			End Get

			Set(value As SqlTransaction)

				CheckCommand()
				_dbCommand.Transaction = value

			End Set

		End Property

		''' <summary>
		''' 	Gets a collection of parameters for the associated Command object.
		''' </summary>
		Public ReadOnly Property Parameters As SqlParameterCollection
			Get

				CheckCommand()
				Return _dbCommand.Parameters

			End Get

		End Property

		''' <summary>
		''' 	Sets or gets whether SQL injection checks should be performed on
		''' 	SqlParameters that are being added to the command object.
		''' </summary>
		Public Property DisableSQLInjectionChecks As Boolean
			Get

				Return _disableSqlInjectionChecks

			End Get
			Set(value As Boolean)

				' Set the underlying flag.

				_disableSqlInjectionChecks = value

			End Set

		End Property

		''' <summary>
		''' 	The command type that the next CommandText assignment is sent with.
		''' </summary>
		''' <remarks>
		''' 	<para>Reading it returns the type in effect on the command, which is Text when
		''' 	the last CommandText was recognised as a statement by the Query setter.</para>
		''' </remarks>
		Public Property CommandType As CommandType
			Get

				CheckCommand()
				Return _dbCommand.CommandType

			End Get
			Set(value As CommandType)

				CheckCommand()
				_requestedCommandType = value
				_dbCommand.CommandType = value

			End Set
		End Property

		''' <summary>
		''' 	The command text. Setting it goes through Query with the last CommandType set
		''' 	(StoredProcedure by default), so SELECT/INSERT/UPDATE/DELETE/BEGIN text runs as
		''' 	Text, and the parameters are cleared.
		''' </summary>
		Public Property CommandText As String
			Get

				Return Query

			End Get
			Set(value As String)

				Query(_requestedCommandType) = value

			End Set
		End Property

		''' <summary>
		''' 	Sets the command type and text in one call, through Query.
		''' </summary>
		Public Sub SetCommand(commandType As CommandType, commandText As String)

			Query(commandType) = commandText

		End Sub

		''' <summary>
		''' 	Default property, so that dal(CommandType.StoredProcedure) = "name" works; the same
		''' 	as Query(commandType). (Query itself cannot be Default: its only parameter is
		''' 	optional.)
		''' </summary>
		Default Public Property Item(commandType As CommandType) As String
			Get

				Return Query(commandType)

			End Get
			Set(value As String)

				Query(commandType) = value

			End Set
		End Property

#End Region

#Region " Constructor / Destructor (SqlDataAccessLayer) "

		''' <summary>
		''' Only resets fields. CreateConnection must be called before any query can run.
		''' </summary>
		Public Sub New()

			' Initialize the class members.

			_dbConnection = Nothing
			_dbCommand = Nothing
			_dbAdapter = Nothing
			_connectionOpened = False
			_startNewTransaction = False
			_disableSqlInjectionChecks = False
			_isDisposed = False

			' Initialize the regular expression to a null instance.
			' It will be built upon only if it is needed.

			_regExObj = Nothing

		End Sub

#End Region

#Region " Public Methods (SqlDataAccessLayer) "

		''' <summary>
		''' 	Creates a new connection and command object.  This needs
		''' 	to be called before a call is made to execute a SQL query,
		''' 	and often during class initialization (New).
		''' </summary>
		''' <param name="connString">
		''' 	The connection string to be used as the target of the SqlConnection
		''' 	object.  Note that it must contain the initial catalog as well as the
		''' 	other connection properties (source, log id, and password).
		''' </param>
		''' <exception cref="System.ArgumentNullException">
		''' 	ConnString is Nothing.
		''' </exception>
		''' <exception cref="System.ArgumentOutOfRangeException">
		''' 	ConnString is empty.
		''' </exception>
		Public Sub CreateConnection(connString As String)

			' Make sure connection string is not empty or nothing before
			' proceeding.

			CreateConnection(connString, Nothing)
		End Sub

		''' <summary>
		''' 	Creates a new connection and command object.  This needs
		''' 	to be called before a call is made to execute a SQL query,
		''' 	and often during class initialization (New).
		''' </summary>
		''' <param name="connString">
		''' 	The connection string to be used as the target of the SqlConnection
		''' 	object.  Note that it must contain the initial catalog as well as the
		''' 	other connection properties (source, log id, and password).
		''' </param>
		''' <param name="existingTransaction">
		''' 	ExistingTransaction that will be used to create the command object.
		''' 	Otherwise the connection string will be used to create a SqlConnection
		''' 	object.
		''' </param>
		''' <exception cref="System.ArgumentNullException">
		''' 	ConnString is Nothing.
		''' </exception>
		''' <exception cref="System.ArgumentOutOfRangeException">
		''' 	ConnString is empty.
		''' </exception>
		Public Sub CreateConnection(connString As String, existingTransaction As SqlTransaction)

			' Make sure connection string is not empty or nothing before proceeding.

			If (connString Is Nothing) Then Throw New ArgumentNullException()
			' An empty string is rejected with a different exception type than Nothing.
			If (connString.Length = 0) Then Throw New ArgumentOutOfRangeException()

			' Set the transaction object if it was passed in and if its connection
			' has not been defined.

			If ((Not existingTransaction Is Nothing) AndAlso
				(existingTransaction.Connection Is Nothing)) Then

				' A transaction whose Connection is Nothing has already been committed or rolled
				' back. It is ignored, so a new connection is built from connString instead.
				existingTransaction = Nothing

			End If

			' Indicates whether or not a new transaction will be created or 
			' that an existing transaction will be used.

			_startNewTransaction = (existingTransaction Is Nothing)

			' With a live transaction, the caller's connection is reused and connString is only
			' validated, never used.
			If (Not existingTransaction Is Nothing) Then

				' The user is passing in the SqlTransaction object, so 
				' implement the connection property of that.

				_dbConnection = existingTransaction.Connection

			Else

				' The user is passing in the connection string, so create the
				' connection.

				_dbConnection = New SqlConnection(connString)

			End If

			' Set the  failover partner flag.

			Dim sqlCs As New SqlConnectionStringBuilder(_dbConnection.ConnectionString)
			' Read from the connection actually in use, which for a supplied transaction is the
			' transaction's connection, not connString.
			_hasFailoverPartner = Not String.IsNullOrEmpty(sqlCs.FailoverPartner)

			' Create a new command object, and set the transaciton if it
			' exists.

			_dbCommand = New SqlCommand(Nothing, _dbConnection, existingTransaction)

			' Set the default command timeout.

			_dbCommand.CommandTimeout = DEFAULT_COMMAND_TIMEOUT
			' Stored procedure is the default until Query is set.
			_dbCommand.CommandType = CommandType.StoredProcedure
		End Sub

		''' <summary>
		''' 	Adds a new parameter to the command object.  Passes the input value
		''' 	back as it is needed for other DAL work.
		''' </summary>
		''' <param name="parameterName">
		''' 	The name of the parameter as it will appear in the command object.
		''' </param>
		''' <param name="value">
		''' 	The input value to be placed in the parameter.
		''' </param>
		''' <returns>
		''' 	The newly created SqlParameter object.
		''' </returns>
		''' <exception cref="System.ObjectDisposedException">
		''' 	Object has been disposed of already.
		''' </exception>
		''' <exception cref="System.ArgumentNullException">
		''' 	String parameterName is Nothing or empty.
		''' </exception>
		Public Function AddParameter(
			parameterName As String,
			value As Object) _
				 As SqlParameter

			' Make sure the parameter name is not empty or nothing before
			' proceeding.

			If _isDisposed Then Throw New ObjectDisposedException(Nothing)
			' Unlike the four-argument overload, an empty name throws ArgumentNullException here.
			If String.IsNullOrEmpty(parameterName) Then Throw New ArgumentNullException()

			' Create a new sqlparameter object (determines the type for the 
			' parameter based on its value).

			Dim paramObj As SqlParameter = New SqlParameter(parameterName, value)

			' The injection check depends on the command type at the time the parameter is added,
			' so Query must already be set. Prepare checks all parameters again before a text
			' command runs.
			If (Not value Is Nothing AndAlso
			TypeOf value Is String AndAlso
			_dbCommand.CommandType = CommandType.Text) Then
				' A string containing an apostrophe, for example "O'Brien", is rejected here for
				' text commands unless the checks are disabled.
				Me.ValidateValueForSqlInjection(DirectCast(value, String))
			End If

			' Add the parameter to the command object's parameters collection.

			Parameters.Add(paramObj)

			' Pass the parameter object back in case it is needed.

			Return paramObj

		End Function

		''' <summary>
		''' 	Allows one to programmatically assign the parameter values.
		''' </summary>
		''' <param name="parameterName">
		''' 	The name of the parameter.
		''' </param>
		''' <param name="dbType">
		''' 	The data type of the parameter.
		''' </param>
		''' <param name="size">
		''' 	The size of the parameter.
		''' </param>
		''' <param name="direction">
		''' 	The direction of the parameter.
		''' </param>
		''' <returns>A newly created SqlParameter instance.</returns>
		Public Function AddParameter(
			parameterName As String,
			dbType As SqlDbType,
			size As Integer,
			direction As ParameterDirection) _
				 As SqlParameter

			' Make sure the parameter name is not empty or nothing before
			' proceeding.

			If _isDisposed Then Throw New ObjectDisposedException(Nothing)
			' Nothing and empty names throw different exception types.
			If (parameterName Is Nothing) Then Throw New ArgumentNullException()
			If (parameterName.Length = 0) Then Throw New ArgumentOutOfRangeException()

			' Create the new sql parameter based on the passed in name, direction
			' and data type of the parameter.

			Dim paramObj As New SqlParameter(parameterName, dbType)

			' Set the direction for the parameter.

			paramObj.Direction = direction

			' Zero or a negative size leaves the provider's default size.
			If (size > 0) Then

				' Set the column size of the parameter.

				paramObj.Size = size

			End If

			' Add the parameter.

			Parameters.Add(paramObj)

			' Send the parameter object back in case it is needed.

			Return paramObj

		End Function

		''' <summary>
		''' 	Adds a new parameter to the command object's parameter collection
		''' 	and sets its value equal to the one passed in.
		''' </summary>
		''' <param name="parameterName">
		''' 	Name of the parameter.
		''' </param>
		''' <param name="dbType">
		''' 	SqlDbType of the parameter.
		''' </param>
		''' <param name="size">
		''' 	Number of bytes for the parameter.
		''' </param>
		''' <param name="direction">
		''' 	Direction of the parameter.
		''' </param>
		''' <param name="value">
		''' 	Set the value of the parameter.
		''' </param>
		''' <returns>SqlParameter</returns>
		Public Function AddParameter(
			parameterName As String,
			dbType As SqlDbType,
			size As Integer,
			direction As ParameterDirection,
			value As Object) _
				 As SqlParameter

			' Make sure the parameter name is not empty or nothing before
			' proceeding.

			If (_isDisposed) Then Throw New ObjectDisposedException(Nothing)
			' An empty name throws ArgumentNullException before the inner overload's own checks
			' run.
			If String.IsNullOrEmpty(parameterName) Then Throw New ArgumentNullException()

			' Adds a parameter with the given name, direction and type.

			Dim parm As SqlParameter = AddParameter(parameterName, dbType, size, direction)

			' Value stays Nothing, not DBNull.Value; only IsNullable is set.
			If (value Is Nothing) Then

				' Sets the nullable property to true, just in case the
				' value is empty.

				parm.IsNullable = True

			ElseIf (Not value Is Nothing AndAlso
			TypeOf value Is String AndAlso
			_dbCommand.CommandType = CommandType.Text) Then

				' Check the incoming value for Sql injections if it is
				' a string type.

				Me.ValidateValueForSqlInjection(value.ToString())

			End If

			' Finally set the value on the parameter.

			parm.Value = value
			Return parm

		End Function

		''' <summary>
		''' 	Opens the connection object.  This will occur automatically
		''' 	on the first function call that needs to return data.  It can
		''' 	also be called explicitly to establish the connection if this
		''' 	may be beneficial in some ways.
		''' </summary>
		''' <exception cref="System.ObjectDisposedException">
		''' 	Object has been disposed of already.
		''' </exception>
		''' <exception cref="System.NullReferenceException">
		''' 	A SqlConnection object was not found.  Either the Open method
		''' 	was called without a proper connection string, or the connection
		''' 	property was set on the Command object.
		''' </exception>
		Public Sub Open()

			' Make sure the connection is still valid.

			If _isDisposed Then Throw New ObjectDisposedException(Nothing)
			' Thrown when CreateConnection has not been called.
			If _dbConnection Is Nothing Then Throw New NullReferenceException()

			' First make sure the connection is not already open.

			If _dbConnection.State <> ConnectionState.Open Then

				' Open the connection.

				_dbConnection.Open()
				' Set only when this call opened the connection. An already-open connection is
				' never flagged, so Close leaves it open.
				_connectionOpened = True

			End If

		End Sub

		''' <summary>
		''' 	Closes the connection object.
		''' </summary>
		''' <exception cref="System.ObjectDisposedException">
		''' 	Object has been disposed of already.
		''' </exception>
		Public Sub Close()

			' Make sure the connection is still valid.

			If _isDisposed Then Throw New ObjectDisposedException(Nothing)

			' Requires CreateConnection first. With a transaction attached this does nothing; the
			' connection is meant to be closed through CommitTransaction or RollbackTransaction.
			If ((_dbCommand.Transaction Is Nothing) AndAlso
				_connectionOpened) Then

				' Close connection only if there is no associated transaction
				' being used with the command object and only if the connection
				' was opened.  If a transaction is being used, it must be committed 
				' or rolled back to be closed.

				_dbConnection.Close()
				_connectionOpened = False

			End If

		End Sub

		''' <summary>
		''' 	Checks if the command object exists.
		''' </summary>
		''' <exception cref="System.ObjectDisposedException">
		''' 	Object has been disposed of already.
		''' </exception>
		''' <exception cref="System.InvalidOperationException">
		''' 	Command object does not exist. Call 'CreateConnection' first.
		''' </exception>
		Private Sub CheckCommand()

			' Make sure the command is still valid.

			If _isDisposed Then Throw New ObjectDisposedException(Nothing)

			' Make sure the command object exists already.

			If _dbCommand Is Nothing Then
				Throw New InvalidOperationException(
					"Command object does not exist. Call 'CreateConnection' first.",
					New NullReferenceException()
				)
			End If
		End Sub

		''' <summary>
		''' 	Checks if the connection object exists.
		''' </summary>
		''' <exception cref="System.ObjectDisposedException">
		''' 	Object has been disposed of already.
		''' </exception>
		''' <exception cref="System.ApplicationException">
		''' 	Connection object does not exist.  Call 'CreateConnection' first.
		''' </exception>
		Private Sub CheckConnection()

			' Make sure the connection is still valid.

			If _isDisposed Then Throw New ObjectDisposedException(Nothing)

			' Make sure the connection object exists already.

			If _dbConnection Is Nothing Then
				Throw New ApplicationException(
					"Connection object does not exist.  Call 'CreateConnection' first.",
					New NullReferenceException()
				)
			End If
		End Sub

		''' <summary>
		''' 	Begins the transaction.
		''' </summary>
		Public Sub BeginTransaction()

			' Check to see if the connection and command objects exists.

			CheckConnection()
			' Does nothing when running inside a caller's transaction. A transaction that is still
			' live is reused rather than started again.
			CheckCommand()

			' Begin the transaction if required.

			If _startNewTransaction Then

				' Make sure the transaction object is valid.

				If (_dbCommand.Transaction Is Nothing) _
					OrElse (_dbCommand.Transaction.Connection Is Nothing) Then

					' Open the connection if it is closed.  This 
					' is usually done through the open function call of this class, 
					' however to prevent mistakes, it is done again here.

					Open()

					' Begin the transaction.

					_dbCommand.Transaction = _dbConnection.BeginTransaction()
				End If
			End If

		End Sub

		''' <summary>
		''' 	Begins a database transaction with the specified isolation level
		''' 	of changes that are logged in the transaction log.
		''' </summary>
		''' <param name="iso">
		''' 	The isolation level of the transaction to create.
		''' </param>
		''' <exception cref="System.InvalidOperationException">
		''' 	The connection is already in a transaction and a
		''' 	nested transaction is not supported.
		''' </exception>
		''' <exception cref="System.ArgumentException">
		''' 	The iso parameter is not set to one of the
		''' 	values of the System.Data.IsolationLevel enumeration.
		''' </exception>
		''' <exception cref="System.ApplicationException">
		''' 	Connection object does not exist.  Call 'CreateConnection' first.
		''' </exception>
		''' <exception cref="System.InvalidOperationException">
		''' 	Command object does not exist. Call 'CreateConnection' first.
		''' </exception>
		Public Sub BeginTransaction(iso As IsolationLevel)

			' Check to see if the connection and command objects exists.

			CheckConnection()
			' Same rules as the parameterless overload; the isolation level is ignored when a live
			' transaction already exists.
			CheckCommand()

			' Begin the transaction if required.

			If _startNewTransaction Then

				' Make sure the transaction object is valid.

				If _dbCommand.Transaction Is Nothing OrElse
				_dbCommand.Transaction.Connection Is Nothing Then

					' Open the connection if it is closed.  This 
					' is usually done through the open function call of this class, 
					' however to prevent mistakes, it is done again here.

					Open()

					' Begin the transaction.

					_dbCommand.Transaction = _dbConnection.BeginTransaction(iso)
				End If
			End If

		End Sub

		''' <summary>
		''' 	Commits the transaction.
		''' </summary>
		''' <exception cref="System.InvalidOperationException">
		''' 	Transaction is not in a valid state for this operation.
		''' </exception>
		''' <exception cref="System.InvalidOperationException">
		''' 	Command object does not exist. Call 'CreateConnection' first.
		''' </exception>
		Public Sub CommitTransaction()

			' In a caller's transaction this does nothing; committing is the caller's job.
			If _startNewTransaction Then

				' Make sure command object exists and is valid.

				CheckCommand()

				' Thrown when BeginTransaction was never called on an owned transaction.
				If _dbCommand.Transaction Is Nothing Then
					Throw New InvalidOperationException(
						"Transaction is not in a valid state for this operation.")
				End If

				' Commit the transaction based on the command object 
				' that is passed in.

				_dbCommand.Transaction.Commit()

				' Close the connection object because the transaction is
				' now complete.

				Close()
			End If

		End Sub

		''' <summary>
		''' 	Rolls back the transaction.
		''' </summary>
		''' <exception cref="System.InvalidOperationException">
		''' 	Command object does not exist. Call 'CreateConnection' first.
		''' </exception>
		Public Sub RollbackTransaction()

			' Can run without a prior BeginTransaction or after a commit. In those cases the
			' rollback is skipped and only Close runs.
			If _startNewTransaction Then

				' Make sure command object exists and is valid.

				CheckCommand()

				' Rollback the transaction if it is currently not nothing.

				If (Not _dbCommand.Transaction Is Nothing) _
					AndAlso (Not _dbCommand.Transaction.Connection Is Nothing) Then

					' Rollback the transaction based on the command object that
					' is passed in.

					_dbCommand.Transaction.Rollback()
				End If

				' Close the connection object that is based on the command.
				' For successful/failed transactions a back-up call to the 
				' close method will occur.  Even if the rollback fails,
				' the connection always needs to be closed.

				Close()
			End If

		End Sub

		''' <summary>
		''' 	Cancels the execution of a command.
		''' </summary>
		''' <exception cref="System.InvalidOperationException">
		''' 	Command object does not exist. Call 'CreateConnection' first.
		''' </exception>
		Public Sub Cancel()

			' Make sure the command is still valid.

			CheckCommand()

			' Cancel the query in the command object.

			_dbCommand.Cancel()

		End Sub

		''' <summary>
		''' 	Executes a SQL statement against the connection and returns a dataset.
		''' </summary>
		''' <returns>
		''' 	A dataset created with the data read based on the query.
		''' </returns>
		''' <exception cref="System.ObjectDisposedException">
		''' 	Object has been disposed of already.
		''' </exception>
		Public Function ExecuteDataSet() As DataSet

			' Make sure the command is still valid.

			If _isDisposed Then Throw New ObjectDisposedException(Nothing)

			' Initialize the dataset.

			Dim existingDataSet As New DataSet() With {
				.Locale = CultureInfo.InvariantCulture
			}

			' Call the execute dataset with the passed in dataset.

			ExecuteDataSet(existingDataSet)

			' Return the updated dataset.

			Return existingDataSet

		End Function

		''' <summary>
		''' 	Executes a SQL statement against the connection and returns a dataset.
		''' </summary>
		''' <param name="existingDataSet">
		''' 	An existing dataset that will be filled based on the command's select 
		''' 	statement.
		''' </param>
		''' <returns>
		''' 	A dataset created with the data read based on the query.
		''' </returns>
		''' <exception cref="System.ObjectDisposedException">
		''' 	Object has been disposed of already.
		''' </exception>
		''' <exception cref="System.ArgumentNullException">
		''' 	ExistingDataSet is Nothing.
		''' </exception>
		Public Function ExecuteDataSet(existingDataSet As DataSet) _
			 As DataSet

			' Make sure the command is still valid.

			If _isDisposed Then Throw New ObjectDisposedException(Nothing)
			' The caller's dataset is filled in place and also returned.
			If existingDataSet Is Nothing Then Throw New ArgumentNullException()

			Try

				' Open the connection, set the parameters, and initialize the command.

				Prepare("ExecuteDataSet")

				' The adapter is created once and reused, bound to the same command object for
				' every later call.
				If _dbAdapter Is Nothing Then
					_dbAdapter = New SqlClient.SqlDataAdapter(_dbCommand)
				End If

				' Fill the dataset according to the query in the command.

				_dbAdapter.Fill(existingDataSet)
				' Also logs the call duration started in Prepare.
				TraceResult($"# Tables in DataSet = {existingDataSet.Tables.Count}")

			Catch ex As SqlException

				' Every SqlException is rethrown as a translated exception with the original as
				' inner exception. Other exceptions pass through unchanged.
				Throw TranslateException(ex)

			Finally

				' Close the connection.

				Close()
			End Try

			' Return the newly filled dataset.

			Return existingDataSet

		End Function

		''' <summary>
		''' 	Executes a SQL statement against the connection and returns a datatable.
		''' </summary>
		''' <returns>
		''' 	A datatable created with the data read based on the query.
		''' </returns>
		''' <exception cref="System.ObjectDisposedException">
		''' 	Object has been disposed of already.
		''' </exception>
		Public Function ExecuteDataTable() As DataTable

			' Make sure the command is still valid.

			If _isDisposed Then Throw New ObjectDisposedException(Nothing)

			Try

				' Open the connection, set the parameters, and initialize the command.

				Prepare("ExecuteDataTable")

				' Create a new adapter if not already initialized.

				If _dbAdapter Is Nothing Then
					_dbAdapter = New SqlClient.SqlDataAdapter(_dbCommand)
				End If
				
				' Initialize the dataset.

				Dim existingDataTable As New DataTable() With {
					.Locale = CultureInfo.InvariantCulture
				}

				' Fill the datatable according to the query in the command.
				_dbAdapter.Fill(existingDataTable)
				' The table comes back with invariant culture, matching ExecuteDataSet.
				TraceResult($"# Rows in DataTable = {existingDataTable.Rows.Count}")


				' Return the newly filled datatable.

				Return existingDataTable

			Catch ex As SqlException

				Throw TranslateException(ex)

			Finally

				' Close the connection.

				Close()
			End Try

		End Function

		''' <summary>
		''' 	Executes a SQL statement against the connection and returns the
		'''   number of rows affected.
		''' </summary>
		''' <returns>
		''' 	Number of rows updated by the command object.
		''' </returns>
		''' <exception cref="System.ObjectDisposedException">
		''' 	Object has been disposed of already.
		''' </exception>
		Public Function ExecuteNonQuery() As Integer

			' Make sure the command is still valid.

			If _isDisposed Then Throw New ObjectDisposedException(Nothing)

			Try

				' Open the connection, set the parameters, and initialize the command.

				Prepare("ExecuteNonQuery")

				Dim result As Integer

				' Execute the query and get the number of rows affected.

				result = _dbCommand.ExecuteNonQuery()
				TraceResult($"RowsAffected = {result}")

				Return result

			Catch ex As SqlException

				Throw TranslateException(ex)

			Finally

				' Close the connection.

				Close()
			End Try
		End Function

		''' <summary>
		''' 	Executes a SQL statement against the connection and returns a reader.
		''' </summary>
		''' <returns>
		''' 	A SqlDataReader object filled with the data returned by the query.
		''' </returns>
		Public Function ExecuteReader() As SqlDataReader

			' With the default behavior the connection stays open after returning. It is released
			' by Close, CommitTransaction or Dispose.
			Return ExecuteReader(CommandBehavior.Default)

		End Function

		''' <summary>
		''' 	Executes a SQL statement against the connection and returns a reader.
		''' 	Allows users to specify the behavior for command execution
		''' 	and for connection closure.
		''' </summary>
		''' <returns>
		''' 	A SqlDataReader object filled with the data returned by the query.
		''' </returns>
		''' <exception cref="System.ObjectDisposedException">
		''' 	Object has been disposed of already.
		''' </exception>
		''' <exception cref="System.ArgumentOutOfRangeException">
		''' 	The value passed in does not represent a valid CommandBehavior value.
		''' </exception>
		Public Function ExecuteReader(
			behavior As CommandBehavior) _
				 As SqlDataReader

			' Make sure the command is still valid.

			If _isDisposed Then Throw New ObjectDisposedException(Nothing)

			' Check the command behavior enum.

			If ((behavior And Not (CommandBehavior.SingleResult Or CommandBehavior.SchemaOnly Or
				CommandBehavior.KeyInfo Or CommandBehavior.SingleRow Or CommandBehavior.SequentialAccess Or
				CommandBehavior.CloseConnection)) <> CommandBehavior.Default) Then
				Throw New ArgumentOutOfRangeException()
			End If

			Dim reader As SqlDataReader = Nothing

			Try

				' Open connection and set parameters based on query in command.

				Prepare("ExecuteReader")

				' Execute the reader based on the passed in behavior value.

				reader = _dbCommand.ExecuteReader(behavior)
				' Logged before the caller reads any rows.
				TraceResult($"RecordsAffected = {reader.RecordsAffected}")

				' Pass the reader back.

				Return reader

			Catch ex As SqlException

				Throw TranslateException(ex)

			Finally

				' The connection is left open whenever a reader is returned, so the reader can
				' still be read; with CloseConnection the reader closes it.
				If (reader Is Nothing AndAlso
					(behavior And CommandBehavior.CloseConnection) = CommandBehavior.CloseConnection) Then

					' Close the connection (this may or may not close the connection
					' based on the command behavior, it will only close it if the 
					' command behavior is set to close the connection.

					Close()
				End If
			End Try
		End Function

		''' <summary>
		''' 	Executes a SQL statement against the connection and returns a value.
		''' </summary>
		''' <returns>
		''' 	An object value of the proper type for this query.
		''' </returns>
		''' <exception cref="System.ObjectDisposedException">
		''' 	Object has been disposed of already.
		''' </exception>
		Public Function ExecuteScalar() As Object

			' Make sure the command is still valid.

			If (_isDisposed) Then Throw New ObjectDisposedException(Nothing)

			Try

				' Open connection and set parameters based on query in command.

				Prepare("ExecuteScalar")

				Dim result As Object

				' Executes the scalar and returns the scalar value.

				result = _dbCommand.ExecuteScalar()
				' Passing Nothing logs only the duration, not the value.
				TraceResult(Nothing)

				Return result

			Catch ex As SqlException

				Throw TranslateException(ex)

			Finally

				' Close the connection.

				Close()
			End Try
		End Function

		''' <summary>
		''' 	Executes a SQL statement against the connection and returns a value.
		''' </summary>
		''' <returns>
		''' 	A boolean value.
		''' </returns>
		''' <exception cref="System.ObjectDisposedException">
		''' 	Object has been disposed of already.
		''' </exception>
		Public Function ExecuteScalarBool() As Boolean

			If _isDisposed Then Throw New ObjectDisposedException(Nothing)
			' An empty result (Nothing) converts to False; a DBNull result throws
			' InvalidCastException.
			Return Convert.ToBoolean(ExecuteScalar(), CultureInfo.InvariantCulture)

		End Function

		''' <summary>
		''' 	Executes a SQL statement against the connection and returns a value.
		''' </summary>
		''' <returns>
		''' 	An integer value.
		''' </returns>
		''' <exception cref="System.ObjectDisposedException">
		''' 	Object has been disposed of already.
		''' </exception>
		Public Function ExecuteScalarInt() As Integer

			If _isDisposed Then Throw New ObjectDisposedException(Nothing)
			' An empty result converts to 0; DBNull throws InvalidCastException.
			Return Convert.ToInt32(ExecuteScalar(), CultureInfo.InvariantCulture)

		End Function

		''' <summary>
		''' 	Executes a SQL statement against the connection and returns a value.
		''' </summary>
		''' <returns>
		''' 	A decimal value.
		''' </returns>
		''' <exception cref="System.ObjectDisposedException">
		''' 	Object has been disposed of already.
		''' </exception>
		Public Function ExecuteScalarDecimal() As Decimal

			If _isDisposed Then Throw New ObjectDisposedException(Nothing)
			' An empty result converts to 0D; DBNull throws InvalidCastException.
			Return Convert.ToDecimal(ExecuteScalar(), CultureInfo.InvariantCulture)

		End Function

		''' <summary>
		''' 	Dispose of the object.
		''' </summary>
		Public Overloads Sub Dispose() _
			Implements IDisposable.Dispose
			Me.Dispose(True)
			GC.SuppressFinalize(Me)

		End Sub

		''' <summary>
		''' 	Dispose of the object and release its resources.
		''' </summary>
		Private Overloads Sub Dispose(disposing As Boolean)

			' Repeated calls do nothing.
			If _isDisposed Then Return

			' A Using block left without CommitTransaction rolls back an owned, still-live
			' transaction here. After a commit the transaction's Connection is Nothing, so no
			' rollback is tried.
			If (disposing) Then

				' Free managed resources here.

				If Not _dbCommand Is Nothing Then

					' If there is an outstanding transaction that executed a 
					' begin transaction, make sure to rollback.

					If _startNewTransaction Then RollbackTransaction()

					' Dispose of command object.

					_dbCommand.Dispose()
				End If

				If (_connectionOpened) AndAlso
				(Not _startNewTransaction) AndAlso
				(Not _dbConnection Is Nothing) Then

					' Close the connection.

					If _dbConnection.State <> ConnectionState.Closed Then
						_dbConnection.Close()

					End If

					' Finally, dispose it.

					_dbConnection.Dispose()
				End If

				' Dispose of data adapter.

				If (Not _dbAdapter Is Nothing) Then
					_dbAdapter.Dispose()
					' Cleared so that a second disposal cannot reach it.
					_dbAdapter = Nothing
				End If
			End If

			' Make sure the disposed status is always set

			_isDisposed = True

		End Sub

		''' <summary>
		''' 	Clone the object
		''' </summary>
		Protected Function Clone() As Object Implements ICloneable.Clone

			' Make sure the object is still valid.

			If _isDisposed Then Throw New ObjectDisposedException(Nothing)

			' Make a shallow memberwise copy of the object.

			Return MemberwiseClone()

		End Function

#End Region

#Region " Private Methods (SqlDataAccessLayer) "

		''' <summary>
		''' 	Validates a parameter value for SQL injection.  Uses a
		''' 	simple algorithm attempting to determine if the input
		''' 	contains any invalid characters or sequences.
		''' </summary>
		''' <param name="value">
		''' 	The value for which to check.
		''' </param>
		''' <exception cref="System.ArgumentException">
		''' 	SQL injection test has failed.
		''' </exception>
		Private Sub ValidateValueForSqlInjection(value As String)

			Dim regMatches As MatchCollection
			Dim match As Match

			' First check to see if the value is not null, and if it is
			' a string type, perform the injection check.

			If ((Not String.IsNullOrEmpty(value)) AndAlso
			Not _disableSqlInjectionChecks) Then

				' First, check if a regular expression needs to be built.

				If _regExObj Is Nothing Then

					' Initialize the regular expression.  The expression below
					' is performing multiple matches.  The [;*] matches any ';'
					' characters.  The [--] matches any '--' characters.  The [\052]
					' is the escape sequence for the asterisk '*' character.  The [\057]
					' is the escape sequence for the forward slash '/' character.  These
					' two escape sequences are used to try and catch most mal-formed
					' combinations of them.

					_regExObj = New Regex(";*'*(--)*(\057\052)*(\052\057)*(xp_)*",
						RegexOptions.IgnoreCase Or RegexOptions.Compiled)

				End If

				' Every part of the pattern is optional, so it also matches the empty string at
				' every position. For any non-empty value IsMatch is True, and the loop below
				' decides the result.
				If _regExObj.IsMatch(value) Then

					' A match was found, check each instance of the match for
					' the possible SQL injection condition.

					regMatches = _regExObj.Matches(value)

					For Each match In regMatches

						If match.Value.Trim() <> String.Empty Then

							' If any instances are found that don't resemble blank
							' space, then run an exception.

							Throw New ArgumentException(
									"Parameter value contains invalid characters.", value)
						End If
					Next
				End If
			End If

		End Sub

		''' <summary>
		''' 	Translates an exception into a more meaningful exception to
		''' 	facilitate error handling.
		''' </summary>
		''' <param name="ex">
		''' 	The exception to translate.
		''' </param>
		''' <returns>
		''' 	The translated exception.
		''' </returns>
		''' <exception cref="System.ArgumentNullException">
		''' 	Ex is Nothing.
		''' </exception>
		Private Function TranslateException(ex As SqlException) As Exception

			' Make sure the exception is not null.

			If (ex Is Nothing) Then Throw New ArgumentNullException("ex")

			' Log the exception.

			TraceSource.TraceEvent(
				TraceEventType.Error,
				_eventId,
				"{0} threw an exception: {1}",
				Me.Query(CommandType.StoredProcedure),
				ex.ToString()
			)
			' A 20-dash separator marks the end of this call's error entry.
			TraceSource.TraceEvent(TraceEventType.Error, _eventId, New String("-"c, 20))

			Dim dalException As Exception = Nothing

			' When several errors have numbers of 50000 or above (user-raised errors), the last
			' one's message wins.
			For Each sqlError As SqlError In ex.Errors

				' If an error occurred based on either an unknown issue or a
				' custom raised error, use that instead.

				If sqlError.Number >= 50000 Then
					dalException = New DataAccessLayerException(sqlError.Message, ex)
				End If
			Next
			' All errors occurred as a result of the native SQL error codes.

			If dalException Is Nothing Then

				' Number here is the first error in the collection; the other errors do not affect
				' the type chosen.
				Select Case ex.Number

					' Log-in errors

					Case 17, 4060, 18456
						dalException = New DataAccessLayerLoginException(ex.Message, ex)

					' Foreign key errors

					Case 547
						dalException = New DataAccessLayerForeignKeyException(ex.Message, ex)

					' Dead lock errors

					Case 1205
						dalException = New DataAccessLayerDeadLockException(ex.Message, ex)

					' Primary key / unique constrant errors

					Case 2601, 2627
						dalException = New DataAccessLayerUniqueConstraintException(ex.Message, ex)

					Case Else
						dalException = New DataAccessLayerException(ex.Message, ex)

				End Select
			End If

			If dalException Is Nothing Then
				dalException = New Exception("Unknown data access layer exception.", ex)
			End If

			' Return the translated exception.

			Return dalException

		End Function

		''' <summary>
		''' 	Prepare the database for execution of code.
		''' </summary>
		''' <param name="executeType">
		''' 	Type of query being executed.
		''' </param>
		Private Sub Prepare(executeType As String)

			' The shared counter is advanced atomically; the id is kept within 0 to 65535.
			_eventId = Interlocked.Increment(_eventIdCounter) And &HFFFF

			' EventID is an unsigned short in the database, but an integer in .NET.
			If _eventId > 65535 Then
				' Keeps ids within 0 to 65535; the id after 65535 is 0.
				_eventId = 0
			End If

			TraceSource.TraceEvent(
				TraceEventType.Information,
				_eventId,
				"{0}: {1}", executeType, Me.Query(CommandType.StoredProcedure))

			TraceParameters(True)

			' For text commands every parameter is converted to a string and checked, including
			' non-string values. DBNull and Nothing become empty strings and are skipped.
			If _dbCommand.CommandType <> CommandType.StoredProcedure Then

				For Each p As SqlParameter In _dbCommand.Parameters

					' First check if the parameter value is a string.
					Me.ValidateValueForSqlInjection(Convert.ToString(p.Value))

				Next

			End If

			'Start Timer
			_callDurationBegin = DateTime.UtcNow
			' The timer starts before Open, so the logged duration includes the time spent opening
			' the connection.
			Open()
		End Sub

		''' <summary>
		''' 	Tracing parameters for this method.
		''' </summary>
		''' <param name="input">
		''' 	Whether input parameters should be traced or not.
		''' </param>
		Private Sub TraceParameters(input As Boolean)
			' Parameter values are traced only when the switch allows Verbose.
			If (TraceSource.Switch.ShouldTrace(TraceEventType.Verbose)) Then
				If (Parameters.Count > 0) Then

					For Each p As SqlParameter In Parameters

						' If we are tracing input and this is an input parameter then trace it or
						' If we are tracing output and this is not an input parameter then trace it
						Dim isInputParameter = p.Direction <> ParameterDirection.ReturnValue AndAlso p.Direction <> ParameterDirection.Output
						' InputOutput parameters satisfy both tests, so they are traced before and
						' after the call.
						Dim isNotInputParameter = p.Direction <> ParameterDirection.Input
						If input AndAlso isInputParameter OrElse
						 Not input AndAlso isNotInputParameter Then
							TraceSource.TraceEvent(
							  TraceEventType.Verbose,
							  _eventId,
							  "SqlParameter: Name = {0}, Value = '{1}', Type = {2}, Size = {3}", p.ParameterName, p.Value, p.DbType, p.Size)
						End If
					Next
				End If
			End If
		End Sub

		Private Sub TraceResult(result As String)
			' An empty result skips only the result line; the duration is always logged.
			If (Not String.IsNullOrEmpty(result)) Then
				TraceSource.TraceEvent(
				 TraceEventType.Verbose,
				 _eventId,
				 "Result: {0}",
				 result)
			End If

			'get elapsed time and log how long query took
			Dim timeElapsed As TimeSpan = DateTime.UtcNow.Subtract(_callDurationBegin)

			TraceSource.TraceEvent(
			 TraceEventType.Information,
			 _eventId,
			 "Duration: {0}ms",
			 timeElapsed.TotalMilliseconds)
			TraceSource.TraceEvent(TraceEventType.Information, _eventId, New String("-"c, 20))

			' Output and return-value parameters are traced after execution, when they hold their
			' results.
			TraceParameters(False)
		End Sub

#End Region
	End Class

End Namespace
