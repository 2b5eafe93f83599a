' Models one link between an account and an agency, tagged with a type id, mirroring one table
' row. InternalInsert writes the id from the database's scalar result, and InternalRead uses that
' id to fetch the other three ids; update and delete throw NotSupportedException. The type
' description, agency name and item flag are Friend fields with no public setter. Nothing in this
' class sets them, and they are left out of reading, restoring and equality.
Imports TelmeTia.Support.Base

Namespace Support.AR

    ''' <summary>
    ''' Represents AccountLedgerRel table.
    ''' </summary>
    Public NotInheritable Class AccountLedgerRel
        Inherits EditableDataType


        Public Sub New()
        End Sub

#Region "Properties"

        Private _accountLedgerRelId As Integer
        Public Property AccountLedgerRelId() As Integer
            Get
                Return _accountLedgerRelId
            End Get
            Set(ByVal value As Integer)
                ' A differing id raises a change notice and calls SetNewFlag(False).
                ' InternalInsert stores the new key through this path, while RestoreOriginalValues
                ' writes the field directly and skips it.
                If Not value.Equals(_accountLedgerRelId) Then
                    _accountLedgerRelId = value
                    NotifyPropertyChanged("AccountLedgerRelId")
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

        Private _agencyId As Integer
        Public Property AgencyId() As Integer
            Get
                Return _agencyId
            End Get
            Set(ByVal value As Integer)
                If Not value.Equals(_agencyId) Then
                    _agencyId = value
                    NotifyPropertyChanged("AgencyId")
                End If
            End Set
        End Property

        Private _accountLedgerRelTId As Integer
        ''' <summary>
        ''' Assigned along with the account and agency ids by both insert and read; nothing here
        ''' checks it against a set of allowed values.
        ''' </summary>
        Public Property AccountLedgerRelTId() As Integer
            Get
                Return _accountLedgerRelTId
            End Get
            Set(ByVal value As Integer)
                If Not value.Equals(_accountLedgerRelTId) Then
                    _accountLedgerRelTId = value
                    NotifyPropertyChanged("AccountLedgerRelTId")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Starts as an empty string, not Nothing, so a caller gets text even when nothing has
        ''' filled it; the same holds for AgencyName.
        ''' </summary>
        Friend _accountLedgerRelTIDTypeDescription As String = String.Empty
        Public ReadOnly Property AccountLedgerRelTIDTypeDescription() As String
            Get
                Return _accountLedgerRelTIDTypeDescription
            End Get
        End Property

        Friend _agencyName As String = String.Empty
        Public ReadOnly Property AgencyName() As String
            Get
                Return _agencyName
            End Get
        End Property

        ''' <summary>
        ''' Defaults to False. Like the two display strings it has no public setter and is not
        ''' touched by RestoreOriginalValues or Equals.
        ''' </summary>
        Friend _hasItems As Boolean
        Public ReadOnly Property HasItems() As Boolean
            Get
                Return _hasItems
            End Get
        End Property

#End Region

#Region "Overrides"

        ''' <summary>
        ''' Forwards to AccountLedgerRelId in both directions, so setting the primary key triggers
        ''' the same notice and SetNewFlag behaviour as the id setter.
        ''' </summary>
        Public Overrides Property PrimaryKey() As Integer
            Get
                Return Me.AccountLedgerRelId
            End Get
            Set(ByVal value As Integer)
                Me.AccountLedgerRelId = value
            End Set
        End Property

#End Region

#Region " Methods "

        ''' <summary>
        ''' Restores the four stored ids into backing fields only, so no change notices fire and the
        ''' display fields keep their current values. Nothing is ignored, and another type throws
        ''' InvalidCastException.
        ''' </summary>
        Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
            If Not obj Is Nothing Then
                If Not TypeOf obj Is AccountLedgerRel Then
                    Throw New InvalidCastException
                End If

                Dim loadOriginal As AccountLedgerRel = CType(obj, AccountLedgerRel)
                Me._accountLedgerRelId = loadOriginal._accountLedgerRelId
                Me._accountId = loadOriginal._accountId
                Me._agencyId = loadOriginal._agencyId
                Me._accountLedgerRelTId = loadOriginal._accountLedgerRelTId
                Me.StoreLoadedData(loadOriginal._originallyLoadedData)
            End If
        End Sub

        ''' <summary>
        ''' Equal only when the id, account, agency and type id all match. A non-null object of
        ''' another type returns False.
        ''' </summary>
        Public Overrides Function Equals(ByVal obj As Object) As Boolean
            If obj Is Nothing Then Return False

            If Not TypeOf obj Is AccountLedgerRel Then
                Return False
            End If

            Dim compareTo As AccountLedgerRel = CType(obj, AccountLedgerRel)
            Return ( _
                Me.AccountLedgerRelId.Equals(compareTo.AccountLedgerRelId) AndAlso _
                    Me.AccountId.Equals(compareTo.AccountId) AndAlso _
                    Me.AgencyId.Equals(compareTo.AgencyId) AndAlso _
                    Me.AccountLedgerRelTId.Equals(compareTo.AccountLedgerRelTId))
        End Function

        Protected Overrides Sub InternalDelete(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

        ''' <summary>
        ''' Adds parameters in the order account, agency, type, and the returned scalar becomes the
        ''' new id through the setter. BeginTransaction precedes the command, and CommitTransaction
        ''' runs only after the id is stored, so an exception from the call skips the commit.
        ''' </summary>
        Protected Overrides Sub InternalInsert(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
            Using dac As New SqlDataAccessLayer

                dac.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

                ' Set connection information.

                dac.BeginTransaction()
                dac.CommandType = CommandType.StoredProcedure
                dac.CommandText = "AR_AccountLedgerRel_Insert"
                dac.AddParameter("@AccountId", Me.AccountId)
                dac.AddParameter("@AgencyId", Me.AgencyId)
                dac.AddParameter("@AccountLedgerRelTId", Me.AccountLedgerRelTId)
                Me.AccountLedgerRelId = dac.ExecuteScalarInt()

                dac.CommitTransaction()

            End Using
        End Sub

        ''' <summary>
        ''' Needs AccountLedgerRelId set first, since it is the only input. Unlike insert, it
        ''' connects with no transaction. When the result has no table or not exactly one row, the
        ''' object keeps its current values and no error is raised.
        ''' </summary>
        Protected Overrides Sub InternalRead()
            Using dac As New SqlDataAccessLayer

                dac.CreateConnection(DatabaseHelper.ConnectionString)

                ' Set connection information.

                dac.CommandType = CommandType.StoredProcedure
                dac.CommandText = "AR_AccountLedgerRel_Read"
                dac.AddParameter("@AccountLedgerRelID", Me.AccountLedgerRelId)

                Using dt As DataTable = dac.ExecuteDataTable()
                    ' Fill the object with the reader.

                    If Not dt Is Nothing AndAlso dt.Rows.Count = 1 Then
                        ' Each column is cast straight to Integer, so a DBNull in any of the three
                        ' throws InvalidCastException. Each assignment goes through its setter and
                        ' raises a notice when the value changes.
                        Me.AccountId = CType(dt.Rows(0)("AccountID"), Integer)
                        Me.AgencyId = CType(dt.Rows(0)("AgencyID"), Integer)
                        Me.AccountLedgerRelTId = CType(dt.Rows(0)("AccountLedgerRelTID"), Integer)
                    End If
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Updates are not available for this type: any call throws NotSupportedException, as does
        ''' InternalDelete above.
        ''' </summary>
        Protected Overrides Sub InternalUpdate(ByVal existingTransaction As System.Data.SqlClient.SqlTransaction)
            Throw New NotSupportedException
        End Sub

#End Region

    End Class

End Namespace
