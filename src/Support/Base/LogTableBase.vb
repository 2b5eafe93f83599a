#Region " Imports "
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Security.Permissions
Imports TelmeTia.Support.Base.Generics
Imports TelmeTia.Support.DataAccessLayer
Imports TelmeTia.DataTypes
Imports TelmeTia.Support.TelmeTia
#End Region

Namespace Support.Base
	''' <summary>
	''' A dated comment about a target record. Subclasses supply the stored procedure and key field
	''' names. Only insert and read are supported; update and delete throw NotSupportedException.
	''' </summary>
	Public MustInherit Class LogTableBase
		Inherits EditableDataType

#Region " Private Variables and Attributes "
		''' <summary>
		''' 0 until inserted. InternalInsert replaces it with the key returned by the insert
		''' procedure.
		''' </summary>
		Private _uniqueId As Int32 = 0
		Private _targetId As Int32
		Private _commentDate As DateTime
		Private _originalDate As DateTime
		Private _logSheetTID As Int32 = 0
		Private _isRestricted As Boolean
		Private _comment As String = String.Empty
		Private _zalneVelUserId As Int32
		Private _identifier As String = String.Empty
		''' <summary>
		''' Not compared in Equals, and not saved, read or restored by this class.
		''' </summary>
		Private _detailRecordComment As New Collections.LogTableDetailCommentCollection

#End Region

#Region " Implementation of Abstract Methods "

		Friend MustOverride ReadOnly Property PrimaryKeyFieldName() As String

		Friend MustOverride ReadOnly Property TargetIdFieldName() As String

#End Region

#Region " Protected Methods on Stored Procedures "

		Protected MustOverride ReadOnly Property DeleteStoredProcedureName() As String

		Protected MustOverride ReadOnly Property InsertStoredProcedureName() As String

		Protected MustOverride ReadOnly Property ReadStoredProcedureName() As String

		Protected MustOverride ReadOnly Property UpdateStoredProcedureName() As String

#End Region

#Region " Public Properties and Methods "

		''' <summary>
		''' Creates a new instance of the <see cref="LogTableBase"/> class.
		''' </summary>
		Protected Sub New()
			MyBase.New()
		End Sub 'New

		''' <summary>
		''' <see cref="DataType.PrimaryKey" />
		''' </summary>
		Public Overrides Property PrimaryKey() As Int32
			Get
				Return _uniqueId
			End Get
			Set(ByVal Value As Int32)
				' Setting the same key again leaves the new flag untouched.
				If (Not Value.Equals(_uniqueId)) Then
					_uniqueId = Value

					' If this property is SET during object creation, it will throw
					' off the determination of the NewFlag for this object.  This
					' requires us to force this object to be a new object in a
					' SAVE state so an Insert is fired.
					SetNewFlag(False)
				End If
			End Set
		End Property

		''' <summary>
		''' The FK to the parent entity TargetID
		''' </summary>
		Public Property TargetId() As Int32
			Get
				Return _targetId
			End Get
			Set(ByVal Value As Int32)
				If (Not Value.Equals(_targetId)) Then
					_targetId = Value
					NotifyPropertyChanged("TargetId")
				End If
			End Set
		End Property

		''' <summary>
		''' The Date that the comment was entered
		''' </summary>
		Public Property CommentDate() As DateTime
			Get
				Return _commentDate
			End Get
			Set(ByVal Value As DateTime)
				' Unlike the other setters, both date setters raise PropertyChanged on every set,
				' even when the value is unchanged.
				_commentDate = Value
				NotifyPropertyChanged("CommentDate")
			End Set
		End Property

		''' <summary>
		''' The Date that the comment is for
		''' </summary>
		Public Property OriginalDate() As DateTime
			Get
				Return _originalDate
			End Get
			Set(ByVal Value As DateTime)
				_originalDate = Value
				NotifyPropertyChanged("OriginalDate")
			End Set
		End Property

		''' <summary>
		''' This is an FK to lu_logsheet.TID
		''' </summary>
		Public Property LogSheetTID() As Int32
			Get
				Return _logSheetTID
			End Get
			Set(ByVal Value As Int32)
				If (Not Value.Equals(_logSheetTID)) Then
					_logSheetTID = Value
					NotifyPropertyChanged("LogSheetTID")
				End If
			End Set
		End Property

		''' <summary>
		''' Determines if the LogSheet comment is parent restricted
		''' </summary>
		Public Property IsRestricted() As Boolean
			Get
				Return _isRestricted
			End Get
			Set(ByVal Value As Boolean)
				If (Not Value.Equals(_isRestricted)) Then
					_isRestricted = Value
					NotifyPropertyChanged("IsRestricted")
				End If
			End Set
		End Property

		''' <summary>
		''' The Comment that is entered for the owner
		''' </summary>
		Public Property Comment() As String
			Get
				Return _comment
			End Get
			Set(ByVal Value As String)
				' Nothing throws. Trimming means "  a " and "a" compare equal, so no change event
				' is raised for that.
				If Value Is Nothing Then Throw New ArgumentNullException
				Value = Value.Trim
				If (Not Value.Equals(_comment)) Then
					_comment = Value
					NotifyPropertyChanged("Comment")
				End If
			End Set
		End Property

		''' <summary>
		''' The FK to the staff members ZalneVelUserId
		''' </summary>
		Public Property ZalneVelUserId() As Int32
			Get
				Return _zalneVelUserId
			End Get
			Set(ByVal Value As Int32)
				If (Not Value.Equals(_zalneVelUserId)) Then
					_zalneVelUserId = Value
					NotifyPropertyChanged("ZalneVelUserId")
				End If
			End Set
		End Property

		''' <summary>
		''' The name or abrieviated text that will be used as the ID on the EventHandlerObject
		''' </summary>
		Public Property Identifier() As String
			Get
				Return _identifier
			End Get
			Set(ByVal Value As String)
				If Value Is Nothing Then Throw New ArgumentNullException
				Value = Value.Trim
				If (Not Value.Equals(_identifier)) Then
					_identifier = Value
					NotifyPropertyChanged("Identifier")
				End If
			End Set
		End Property

		''' <summary>
		''' Contains the collection of detail records for teh parent comment
		''' </summary>
		Public Property DetailRecordComment() As Global.TelmeTia.Support.Base.Collections.LogTableDetailCommentCollection
			Get
				Return _detailRecordComment
			End Get
			Set(ByVal Value As Global.TelmeTia.Support.Base.Collections.LogTableDetailCommentCollection)
				If (Not Value.Equals(_detailRecordComment)) Then
					_detailRecordComment = Value
					NotifyPropertyChanged("DetailRecordComment")
				End If
			End Set
		End Property

#End Region

#Region " System.Object Overrides "

#Region " Equals "
		''' <summary>
		''' The equality operator used by the UI.  UI uses reference equality.
		''' </summary>
		Public Overrides Function Equals(ByVal obj As Object) As Boolean
			' Check for null values and compare run-time types
			If obj Is Nothing Then
				Return False
			End If

			Dim tmp As LogTableBase

			' Nothing and any other type return False.
			If TypeOf obj Is LogTableBase Then
				tmp = CType(obj, LogTableBase)
			Else
				Return False
			End If

			' Identifier and DetailRecordComment take no part in equality.
			Return ((Me.PrimaryKey = tmp.PrimaryKey) _
			  AndAlso (Me.TargetId = tmp.TargetId) _
			  AndAlso (Me.CommentDate = tmp.CommentDate) _
			  AndAlso (Me.OriginalDate = tmp.OriginalDate) _
			  AndAlso (Me.LogSheetTID = tmp._logSheetTID) _
			  AndAlso (Me.IsRestricted = tmp.IsRestricted) _
			  AndAlso (Me.Comment = tmp.Comment) _
			  AndAlso (Me.ZalneVelUserId = tmp.ZalneVelUserId))
		End Function

#End Region

#End Region

#Region " Persistence Code "

#Region "IsEditable Delete Method"

		Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlClient.SqlTransaction)
			Throw New NotSupportedException
		End Sub

#End Region

#Region "IsEditable Insert Method"

		''' <summary>
		''' Base functionality to save the object to SQL Server 
		''' </summary>
		Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlClient.SqlTransaction)
			' code to insert object data into database
			Using AdoHelper As New SqlDataAccessLayer
				With AdoHelper
					.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

					' Runs in the caller's transaction when one is passed. The key returned by the
					' procedure goes through the PrimaryKey setter, which clears the new flag
					' before the commit.
					.BeginTransaction()

					' Define the Procedure
					.CommandType = CommandType.StoredProcedure
					.CommandText() = InsertStoredProcedureName
					' Add the Parameters
					.AddParameter(String.Format("@{0}", _
					  TargetIdFieldName), _
					  TargetId)

					.AddParameter("@CommentDate", _
					  _commentDate)

					.AddParameter("@OriginalDate", _
					  _originalDate)

					.AddParameter("@LogSheetTID", _
					  _logSheetTID)

					.AddParameter("@IsRestricted", _
					  _isRestricted)

					.AddParameter("@Comment", _
					  Comment)

					.AddParameter("@ZalneVelUserId", _
					  ZalneVelUserId)

					' Return the new Primary Key
					PrimaryKey = .ExecuteScalarInt()
					.CommitTransaction()

				End With
			End Using
		End Sub

#End Region

#Region " IsEditable Read Method "

		Protected Overrides Sub InternalRead()

			Using AdoHelper As New SqlDataAccessLayer
				With AdoHelper
					.CreateConnection(DatabaseHelper.ConnectionString)

					.CommandType = CommandType.StoredProcedure
					.CommandText() = ReadStoredProcedureName
					.AddParameter(String.Format("@{0}", _
					  PrimaryKeyFieldName), _
					  PrimaryKey)
					Using table As DataTable = .ExecuteDataTable()
						' Only exactly one row is loaded. Zero or several rows leave every field
						' as it was, without an error.
						If (Not table Is Nothing) AndAlso (table.Rows.Count = 1) Then
							TargetId = CType(table.Rows(0)(TargetIdFieldName), Int32)

							CommentDate = CType(table.Rows(0)("CommentDate"), DateTime)
							OriginalDate = CType(table.Rows(0)("OriginalDate"), DateTime)
							' Written to the field directly, so no PropertyChanged is raised for
							' LogSheetTID. The other columns go through their setters and can
							' raise events.
							_logSheetTID = CType(table.Rows(0)("LogSheetTID"), Int32)
							IsRestricted = CType(table.Rows(0)("IsRestricted"), Boolean)
							' A DBNull comment fails the cast. A real value is trimmed by the
							' setter.
							Comment = CType(table.Rows(0)("Comment"), String)
							ZalneVelUserId = CType(table.Rows(0)("ZalneVelUserId"), Int32)
						End If
					End Using

				End With
			End Using
		End Sub

#End Region

#Region "IsEditable Updating Method"

		Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlClient.SqlTransaction)
			' Saved comments cannot be edited through this class.
			Throw New NotSupportedException
		End Sub

#End Region

#Region " IsEditable RestoreOriginalValues "
		Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
			' Check for null values and compare run-time types
			If obj Is Nothing Then Exit Sub

			Dim tmp As LogTableBase

			If TypeOf obj Is LogTableBase Then
				tmp = CType(obj, LogTableBase)
			Else
				Throw New InvalidCastException
			End If

			' Fields are copied directly, so no PropertyChanged events fire. Identifier and the
			' detail collection are not restored.
			_uniqueId = tmp._uniqueId
			_targetId = tmp._targetId
			_commentDate = tmp._commentDate
			_originalDate = tmp._originalDate
			_logSheetTID = tmp._logSheetTID
			_isRestricted = tmp._isRestricted
			_comment = tmp._comment
			_zalneVelUserId = tmp._zalneVelUserId
			StoreLoadedData(tmp._originallyLoadedData)

		End Sub
#End Region

#End Region

	End Class

End Namespace
