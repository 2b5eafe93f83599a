' Models one link row between an account and a child's school record, keyed by its own id. A
' shared loader reads an existing link by its two foreign ids inside a caller's transaction.
' Insert is the only write this type carries out; read, update and delete throw
' NotSupportedException. Setters report a change only when the value differs, and setting the id
' to a different value also calls SetNewFlag(False), a path both the loader and the insert reach
' through that setter.
Imports TelmeTia.Support.Base

Namespace Support.AR
    
	''' <summary>
	''' Represents AccountChildRel table.
	''' </summary>
	Public NotInheritable Class AccountChildRel
		Inherits EditableDataType


#Region " Factory Methods "

		''' <summary>
		''' Always returns an object, never Nothing. When the lookup yields no table, or any row
		''' count other than one, the caller gets a blank link whose ids are all 0. On a match only
		''' the link id comes from the row, and the account and school ids are copied from the
		''' arguments: arguments (12, 40) and a row id of 7 give ids 7, 12 and 40.
		''' </summary>
		Shared Function LoadWithTransaction(ByVal accountId As Integer, ByVal childSchoolId As Integer, ByRef existingTransaction As System.Data.SqlClient.SqlTransaction) As AccountChildRel
			Dim returnItem As New AccountChildRel
			
			Using dac As New SqlDataAccessLayer

				dac.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

				' Set connection information.

				dac.CommandType = CommandType.StoredProcedure
				dac.CommandText = "AR_AccountChildRel_ReadByAccountIDChildSchoolID"
				dac.AddParameter("@AccountID", accountId)
				dac.AddParameter("@ChildSchoolID", childSchoolId)

				Using dt As DataTable = dac.ExecuteDataTable()
					' Fill the object with the reader.
					If Not dt Is Nothing AndAlso dt.Rows.Count = 1 Then
						returnItem = New AccountChildRel
						returnItem.AccountChildRelId = CType(dt.Rows(0)("AccountChildRelID"), Integer)
						returnItem.AccountId = accountId
						returnItem.ChildSchoolId = childSchoolId
					End If

				End Using

			End Using
			Return returnItem

		End Function

#End Region

#Region " Properties "
		Private _accountChildRelId As Integer
		Public Property AccountChildRelId() As Integer
			Get
				Return _accountChildRelId
			End Get
			Set(ByVal value As Integer)
				' Comparing first means reassigning the same id neither raises a change notice nor
				' calls SetNewFlag, so a returned id of 0 on a fresh object leaves it as it was.
				If Not value.Equals(_accountChildRelId) Then
					_accountChildRelId = value
					NotifyPropertyChanged("AccountChildRelId")

					' Set the new flag.
					SetNewFlag(False)
				End If
			End Set
		End Property

		Private _accountId As Integer
		Public Property AccountId() As Integer
			Get
				Return _accountId
			End Get
			Set(ByVal value As Integer)
				If Not value.Equals(_accountId) Then
					_accountId = value
					NotifyPropertyChanged("AccountId")
				End If
			End Set
		End Property

		Private _childSchoolId As Integer
		Public Property ChildSchoolId() As Integer
			Get
				Return _childSchoolId
			End Get
			Set(ByVal value As Integer)
				If Not value.Equals(_childSchoolId) Then
					_childSchoolId = value
					NotifyPropertyChanged("ChildSchoolId")
				End If
			End Set
		End Property

        Private _childName As String
        Public WriteOnly Property ChildName() As String
            Set(ByVal value As String)
                _childName = value
            End Set
        End Property
		''' <summary>
		''' Friend so code in the same assembly can set it directly, while outside callers can only
		''' read it; it takes no part in Equals or RestoreOriginalValues.
		''' </summary>
		Friend _personId As Integer
		Public ReadOnly Property PersonId() As Integer
			Get
				Return _personId
			End Get
		End Property
#End Region

#Region "Overrides"

		''' <summary>
		''' Forwards both ways to AccountChildRelId, so setting the primary key has the same notice
		''' and SetNewFlag effect as the id setter.
		''' </summary>
		Public Overrides Property PrimaryKey() As Integer
			Get
				Return Me.AccountChildRelId
			End Get
			Set(ByVal value As Integer)
				Me.AccountChildRelId = value
			End Set
		End Property
#End Region

#Region " Methods "

		''' <summary>
		''' Copies fields straight into the backing variables, so no change notices or SetNewFlag
		''' calls fire. Nothing is ignored and any other type throws InvalidCastException. The
		''' stored loaded data is taken from the other object as well.
		''' </summary>
		Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
			If Not obj Is Nothing Then
				If Not TypeOf obj Is AccountChildRel Then
					Throw New InvalidCastException
				End If

				Dim loadOriginal As AccountChildRel = CType(obj, AccountChildRel)
				Me._accountChildRelId = loadOriginal._accountChildRelId
				Me._accountId = loadOriginal._accountId
				Me._childSchoolId = loadOriginal._childSchoolId
				Me.StoreLoadedData(loadOriginal._originallyLoadedData)
			End If
		End Sub

		''' <summary>
		''' Equal only when the id and both keys match. A non-null object of any other type returns False.
		''' </summary>
		Public Overrides Function Equals(ByVal obj As Object) As Boolean
			If obj Is Nothing Then Return False

			If Not TypeOf obj Is AccountChildRel Then
				Return False
			End If

			Dim compareTo As AccountChildRel = CType(obj, AccountChildRel)
			Return ( _
			Me.AccountChildRelId.Equals(compareTo.AccountChildRelId) AndAlso _
			Me.AccountId.Equals(compareTo.AccountId) AndAlso _
			Me.ChildSchoolId.Equals(compareTo.ChildSchoolId))
		End Function
#End Region

#Region " Data Access "

		''' <summary>
		''' Deletion is not offered for this type: any call throws NotSupportedException, as do
		''' InternalRead and InternalUpdate below.
		''' </summary>
		Protected Overrides Sub InternalDelete(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
			Throw New NotSupportedException
        End Sub


		''' <summary>
		''' Connects with the caller's transaction, calls BeginTransaction before the command, and
		''' calls CommitTransaction only after the scalar result is stored. That result becomes the
		''' id through the property setter, so a new non-zero id raises the change notice and calls
		''' SetNewFlag(False). An exception from the call skips the commit.
		''' </summary>
		Protected Overrides Sub InternalInsert(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
			Using dac As New SqlDataAccessLayer

				dac.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

				dac.BeginTransaction()
				dac.CommandType = CommandType.StoredProcedure
				dac.CommandText = "AR_AccountChildRel_Insert"
				dac.AddParameter("@AccountId", Me.AccountId)
				dac.AddParameter("@ChildSchoolId", Me.ChildSchoolId)
				Me.AccountChildRelId = dac.ExecuteScalarInt()
				dac.CommitTransaction()
			End Using
		End Sub


		Protected Overrides Sub InternalRead()
			Throw New NotSupportedException
        End Sub


		Protected Overrides Sub InternalUpdate(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
			Throw New NotSupportedException
        End Sub
#End Region

	End Class

End Namespace
