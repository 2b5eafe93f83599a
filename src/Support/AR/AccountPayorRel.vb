' Models one link between an account and a paying person with a sort position, mirroring one table
' row. Besides the base insert and read, LoadByAccountIDPersonID finds the link by its two foreign
' ids and fills in the id and sort order. Callers therefore set AccountId and PersonId first and
' then call it. Every write to the id through its setter calls SetNewFlag(False) on a change;
' update and delete throw NotSupportedException.
Imports TelmeTia.Support.Base

Namespace Support.AR

    ''' <summary>
    ''' Represents AccountPayorRel table.
    ''' </summary>
    Public NotInheritable Class AccountPayorRel
        Inherits EditableDataType


        Public Sub New()
        End Sub

#Region "Properties"

        Private _accountPayorRelId As Integer
        Public Property AccountPayorRelId() As Integer
            Get
                Return _accountPayorRelId
            End Get
            Set(ByVal value As Integer)
                ' Only a differing value notifies and calls SetNewFlag(False). For example,
                ' loading id 5 into a fresh object whose id is 0 fires both, while loading 5 again
                ' fires neither.
                If Not value.Equals(_accountPayorRelId) Then
                    _accountPayorRelId = value
                    NotifyPropertyChanged("AccountPayorRelId")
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

        Private _personId As Integer
        Public Property PersonId() As Integer
            Get
                Return _personId
            End Get
            Set(ByVal value As Integer)
                If Not value.Equals(_personId) Then
                    _personId = value
                    NotifyPropertyChanged("PersonId")
                End If
            End Set
        End Property

        Private _sortOrder As Integer
        Public Property SortOrder() As Integer
            Get
                Return _sortOrder
            End Get
            Set(ByVal value As Integer)
                If Not value.Equals(_sortOrder) Then
                    _sortOrder = value
                    NotifyPropertyChanged("SortOrder")
                End If
            End Set
        End Property


#End Region

#Region "Methods"

        ''' <summary>
        ''' Uses the current AccountId and PersonId as lookup keys, so both must be set before the
        ''' call. The optional transaction defaults to Nothing and is handed to CreateConnection. If
        ''' no table comes back, or the row count is anything but one, nothing changes and no error
        ''' is raised, so on a fresh object AccountPayorRelId stays 0.
        ''' </summary>
        Public Sub LoadByAccountIDPersonID(Optional ByVal existingTransaction As System.Data.SqlClient.SqlTransaction = Nothing)
            Using dac As New SqlDataAccessLayer

                dac.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

                ' Set connection information.

                dac.CommandType = CommandType.StoredProcedure
                dac.CommandText = "AR_AccountPayorRel_GetByAccountIDPersonID"
                dac.AddParameter("@AccountID", Me.AccountId)
                dac.AddParameter("@PersonID", Me.PersonId)

                Using dt As DataTable = dac.ExecuteDataTable()
                    ' Fill the object with the reader.

                    If Not dt Is Nothing AndAlso dt.Rows.Count = 1 Then
                        ' Writing the id through its property means a found row also calls
                        ' SetNewFlag(False) when the id differs. AccountId and PersonId are left
                        ' as the caller set them.
                        Me.AccountPayorRelId = CType(dt.Rows(0)("AccountPayorRelID"), Integer)
                        Me.SortOrder = CType(dt.Rows(0)("SortOrder"), Integer)
                    End If
                End Using
            End Using
        End Sub

#End Region

#Region "Overrides"

        ''' <summary>
        ''' Maps the base primary key onto AccountPayorRelId, so setting either one has the same
        ''' effect.
        ''' </summary>
        Public Overrides Property PrimaryKey() As Integer
            Get
                Return Me.AccountPayorRelId
            End Get
            Set(ByVal value As Integer)
                Me.AccountPayorRelId = value
            End Set
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Writes all four fields directly, skipping the change notices and SetNewFlag. Nothing is
        ''' ignored, and any other type throws InvalidCastException.
        ''' </summary>
        Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
            If Not obj Is Nothing Then
                If Not TypeOf obj Is AccountPayorRel Then
                    Throw New InvalidCastException
                End If

                Dim loadOriginal As AccountPayorRel = CType(obj, AccountPayorRel)
                Me._accountPayorRelId = loadOriginal._accountPayorRelId
                Me._accountId = loadOriginal._accountId
                Me._personId = loadOriginal._personId
                Me._sortOrder = loadOriginal._sortOrder
                Me.StoreLoadedData(loadOriginal._originallyLoadedData)
            End If
        End Sub

        ''' <summary>
        ''' SortOrder is part of equality, so two links to the same payer differ once their order
        ''' differs. A non-null object of another type returns False.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then Return False

            If Not TypeOf obj Is AccountPayorRel Then
                Return False
            End If

            Dim compareTo As AccountPayorRel = CType(obj, AccountPayorRel)
            Return ( _
            Me.AccountPayorRelId.Equals(compareTo.AccountPayorRelId) AndAlso _
                Me.AccountId.Equals(compareTo.AccountId) AndAlso _
                Me.PersonId.Equals(compareTo.PersonId) AndAlso _
                Me.SortOrder.Equals(compareTo.SortOrder))
        End Function

        Protected Overrides Sub InternalDelete(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        ''' <summary>
        ''' Connects with the caller's transaction, then calls BeginTransaction. It commits only
        ''' after the scalar result is stored as the id through its setter, so an exception from the
        ''' call leaves the commit unrun as the Using block ends.
        ''' </summary>
        Protected Overrides Sub InternalInsert(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
            Using dac As New SqlDataAccessLayer

                dac.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

                ' Set connection information.

                dac.BeginTransaction()
                dac.CommandType = CommandType.StoredProcedure
                dac.CommandText = "AR_AccountPayorRel_Insert"
                dac.AddParameter("@AccountId", Me.AccountId)
                dac.AddParameter("@PersonId", Me.PersonId)
                dac.AddParameter("@SortOrder", Me.SortOrder)
                Me.AccountPayorRelId = dac.ExecuteScalarInt()

                dac.CommitTransaction()

            End Using
        End Sub

        ''' <summary>
        ''' Fetches by AccountPayorRelId on a connection without a transaction. A missing or
        ''' duplicated row leaves every field as it was, and a DBNull in any of the three columns
        ''' makes its Integer cast throw InvalidCastException.
        ''' </summary>
        Protected Overrides Sub InternalRead()
            Using dac As New SqlDataAccessLayer

                dac.CreateConnection(DatabaseHelper.ConnectionString)

                ' Set connection information.

                dac.CommandType = CommandType.StoredProcedure
                dac.CommandText = "AR_AccountPayorRel_Read"
                dac.AddParameter("@AccountPayorRelID", Me.AccountPayorRelId)

                Using dt As DataTable = dac.ExecuteDataTable()
                    ' Fill the object with the reader.

                    If Not dt Is Nothing AndAlso dt.Rows.Count = 1 Then
                        Me.AccountId = CType(dt.Rows(0)("AccountID"), Integer)
                        Me.PersonId = CType(dt.Rows(0)("PersonID"), Integer)
                        Me.SortOrder = CType(dt.Rows(0)("SortOrder"), Integer)
                    End If
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Updates are not available for this type: any call throws NotSupportedException, as does
        ''' InternalDelete.
        ''' </summary>
        Protected Overrides Sub InternalUpdate(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

#End Region

    End Class

End Namespace
