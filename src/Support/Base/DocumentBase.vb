Imports System.Data.SqlClient

Namespace Support.Base
	''' <summary>
	''' A stored document (a byte array) that belongs to an owner record. Subclasses supply the
	''' procedure, parameter and column names.
	''' </summary>
	Public MustInherit Class DocumentBase
		Inherits EditableDataType

#Region " Private Variables and Attributes "

		Private _documentId As Integer
		Private _ownerId As Integer
		Private _document As Byte()

#End Region

#Region " Names Supplied by the Subclass "

		''' <summary>Lists the documents of an owner (OwnerIdParam).</summary>
		Protected MustOverride ReadOnly Property LoadDocumentQuery() As String
		''' <summary>Returns the row of DocumentIdParam: OwnerIdField, OwnerIdentifierField and the bytes.</summary>
		Protected MustOverride ReadOnly Property ReadQuery() As String
		''' <summary>Takes the owner and the document, returns the new document id.</summary>
		Protected MustOverride ReadOnly Property InsertQuery() As String
		Protected MustOverride ReadOnly Property UpdateQuery() As String
		Protected MustOverride ReadOnly Property DeleteQuery() As String
		Protected MustOverride ReadOnly Property DocumentIdParam() As String
		Protected MustOverride ReadOnly Property OwnerIdParam() As String
		Protected MustOverride ReadOnly Property DocumentParam() As String
		Friend MustOverride ReadOnly Property DocumentIdField() As String
		Friend MustOverride ReadOnly Property OwnerIdField() As String
		''' <summary>The readable owner column (for example the account key) of the read row.</summary>
		Friend MustOverride ReadOnly Property OwnerIdentifierField() As String

#End Region

#Region " Public Properties "

		Public Overrides Property PrimaryKey() As Integer
			Get
				Return DocumentId
			End Get
			Set(ByVal value As Integer)
				DocumentId = value
			End Set
		End Property

		''' <summary>
		''' A changed id marks the document as existing.
		''' </summary>
		Public Property DocumentId() As Integer
			Get
				Return _documentId
			End Get
			Set(ByVal value As Integer)
				If value <> _documentId Then
					_documentId = value
					NotifyPropertyChanged("DocumentId")
					SetNewFlag(False)
				End If
			End Set
		End Property

		Public Property OwnerId() As Integer
			Get
				Return _ownerId
			End Get
			Set(ByVal value As Integer)
				If value <> _ownerId Then
					_ownerId = value
					NotifyPropertyChanged("OwnerId")
				End If
			End Set
		End Property

		Public Property Document() As Byte()
			Get
				Return _document
			End Get
			Set(ByVal value As Byte())
				If Not DatabaseHelper.CompareByteArrays(value, _document) Then
					_document = value
					NotifyPropertyChanged("Document")
				End If
			End Set
		End Property

#End Region

#Region " Persistence "

		''' <summary>
		''' Reads the owner and the bytes (the column named like DocumentParam) when exactly one row
		''' comes back; otherwise the object is left as it was.
		''' </summary>
		Protected Overrides Sub InternalRead()
			Using dal As New SqlDataAccessLayer
				dal.CreateConnection(DatabaseHelper.ConnectionString)
				dal(CommandType.StoredProcedure) = ReadQuery
				dal.AddParameter(DocumentIdParam, DocumentId)
				Using table As DataTable = dal.ExecuteDataTable()
					If table IsNot Nothing AndAlso table.Rows.Count = 1 Then
						Dim row As DataRow = table.Rows(0)
						OwnerId = CInt(row(OwnerIdField))
						Dim data As Object = row(DocumentParam.TrimStart("@"c))
						Document = If(IsDBNull(data), Nothing, CType(data, Byte()))
					End If
				End Using
			End Using
		End Sub

		Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlTransaction)
			Using dal As New SqlDataAccessLayer
				dal.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
				dal.BeginTransaction()
				dal(CommandType.StoredProcedure) = InsertQuery
				dal.AddParameter(OwnerIdParam, OwnerId)
				dal.AddParameter(DocumentParam, Document)
				DocumentId = dal.ExecuteScalarInt()
				dal.CommitTransaction()
			End Using
		End Sub

		''' <summary>
		''' No row changed means the document is gone: DBConcurrencyException.
		''' </summary>
		Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlTransaction)
			Using dal As New SqlDataAccessLayer
				dal.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
				dal.BeginTransaction()
				dal(CommandType.StoredProcedure) = UpdateQuery
				dal.AddParameter(DocumentIdParam, DocumentId)
				dal.AddParameter(OwnerIdParam, OwnerId)
				dal.AddParameter(DocumentParam, Document)
				If dal.ExecuteNonQuery() = 0 Then Throw New DBConcurrencyException()
				dal.CommitTransaction()
			End Using
		End Sub

		Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlTransaction)
			Using dal As New SqlDataAccessLayer
				dal.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
				dal.BeginTransaction()
				dal(CommandType.StoredProcedure) = DeleteQuery
				dal.AddParameter(DocumentIdParam, DocumentId)
				dal.ExecuteNonQuery()
				dal.CommitTransaction()
			End Using
		End Sub

		''' <summary>
		''' Copies the fields directly (no notifications); Nothing is ignored, another type throws.
		''' </summary>
		Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
			If obj Is Nothing Then Return
			If Not TypeOf obj Is DocumentBase Then Throw New InvalidCastException
			Dim original As DocumentBase = DirectCast(obj, DocumentBase)
			_documentId = original._documentId
			_ownerId = original._ownerId
			_document = original._document
			StoreLoadedData(original._originallyLoadedData)
		End Sub

		''' <summary>
		''' Equal when id, owner and bytes match; another type returns False like the other data classes.
		''' </summary>
		Public Overrides Function Equals(ByVal obj As Object) As Boolean
			If obj Is Nothing Then Return False
			If Not TypeOf obj Is DocumentBase Then Return False
			Dim other As DocumentBase = DirectCast(obj, DocumentBase)
			Return DocumentId = other.DocumentId AndAlso OwnerId = other.OwnerId AndAlso
			  DatabaseHelper.CompareByteArrays(Document, other.Document)
		End Function

#End Region

	End Class
End Namespace
