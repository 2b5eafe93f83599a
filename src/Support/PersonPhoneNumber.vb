' Holds one phone number that belongs to a person and saves it through stored procedures via
' SqlDataAccessLayer, using the same EditableDataType overrides as the address type. Setters
' change a field only when the value differs and then call NotifyPropertyChanged, string setters
' reject Nothing, and a changed PhoneId, set directly or through PrimaryKey, also calls
' SetNewFlag(False). InternalInsert takes the new key from the procedure's scalar result,
' InternalRead fills fields from a single row keyed by PhoneId, and InternalUpdate sends current
' values with those of LoadedData. Delete and update treat zero affected rows as
' DBConcurrencyException.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient


Namespace Support

    ''' <summary>
    ''' Represents a person's phone number.
    ''' </summary>
    ''' <remarks></remarks>
    Public NotInheritable Class PersonPhoneNumber : Inherits Global.TelmeTia.Support.Base.EditableDataType : Implements ISortable


#Region " Variables "
        Private _phoneId As Integer
        Private _personId As Integer
        Private _phoneNumberTId As Integer
        ''' <summary>
        ''' _areaCode and _phone start as Nothing, unlike _comment, until a setter or InternalRead
        ''' assigns them; the first real value always counts as a change, because String.Equals
        ''' against Nothing returns False.
        ''' </summary>
        Private _areaCode As String
        Private _phone As String
        Private _comment As String = ""
        Private _sortOrder As Integer
#End Region


#Region " Properties "
        Public Overrides Property PrimaryKey() As Integer
            Get
                Return PhoneId
            End Get
            Set(value As Integer)
                PhoneId = value
            End Set
        End Property


        Public Property PhoneId() As Integer
            Get
                Return _phoneId
            End Get
            Set(value As Integer)
                If Not value.Equals(_phoneId) Then
                    _phoneId = value
                    NotifyPropertyChanged("PhoneId")
                    ' Any different key, including the one InternalInsert assigns, marks the
                    ' object as no longer new; setting the same id again does nothing.
                    SetNewFlag(False)
                End If
            End Set
        End Property

        Public Property PersonId() As Integer
            Get
                Return _personId
            End Get
            Set(value As Integer)
                If Not value.Equals(_personId) Then
                    _personId = value
                    NotifyPropertyChanged("PersonId")
                End If
            End Set
        End Property

        Public Property PhoneNumberTId() As Integer
            Get
                Return _phoneNumberTId
            End Get
            Set(value As Integer)
                If Not value.Equals(_phoneNumberTId) Then
                    _phoneNumberTId = value
                    NotifyPropertyChanged("PhoneNumberTId")
                End If
            End Set
        End Property

        Public Property AreaCode() As String
            Get
                Return _areaCode
            End Get
            Set(value As String)
                ' The guard precedes Equals, so Nothing raises ArgumentNullException rather than
                ' NullReferenceException.
                If value Is Nothing Then Throw New ArgumentNullException
                If Not value.Equals(_areaCode) Then
                    _areaCode = value
                    NotifyPropertyChanged("AreaCode")
                End If
            End Set
        End Property

        Public Property Phone() As String
            Get
                Return _phone
            End Get
            Set(value As String)
                If value Is Nothing Then Throw New ArgumentNullException
                If Not value.Equals(_phone) Then
                    _phone = value
                    NotifyPropertyChanged("Phone")
                End If
            End Set
        End Property

        Public Property Comment() As String
            Get
                Return _comment
            End Get
            Set(value As String)
                If value Is Nothing Then Throw New ArgumentNullException
                If Not value.Equals(_comment) Then
                    _comment = value
                    NotifyPropertyChanged("Comment")
                End If
            End Set
        End Property

        Public Property SortOrder() As Integer Implements ISortable.SortOrder
            Get
                Return _sortOrder
            End Get
            Set(value As Integer)
                If Not value.Equals(_sortOrder) Then
                    _sortOrder = value
                    NotifyPropertyChanged("SortOrder")
                End If
            End Set
        End Property
#End Region

#Region " Methods "

        ''' <summary>
        ''' Follows the same flow as the address delete: the caller's transaction is handed over, a
        ''' transaction is begun, and the row keyed by PhoneId is removed.
        ''' </summary>
        Protected Overrides Sub InternalDelete(existingTransaction As SqlTransaction)
            Using da As New SqlDataAccessLayer

                da.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
                da.BeginTransaction()

                da(CommandType.StoredProcedure) = "G_PersonPhoneNumber_Delete"
                da.AddParameter("@PhoneID", Me.PhoneId)

                Dim rowsAffected As Integer = da.ExecuteNonQuery()

                ' Zero rows, for example when the PhoneId was already removed, throws before
                ' CommitTransaction, which is then never called.
                If rowsAffected = 0 Then
                    Throw New DBConcurrencyException
                End If

                da.CommitTransaction()

            End Using

        End Sub

        Protected Overrides Sub InternalInsert(existingTransaction As SqlTransaction)
            Using da As New SqlDataAccessLayer

                da.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
                da.BeginTransaction()

                da(CommandType.StoredProcedure) = "G_PersonPhoneNumber_Insert"
                da.AddParameter("@PersonId", Me.PersonId)
                da.AddParameter("@PhoneNumberTId", Me.PhoneNumberTId)
                ' AreaCode and Phone are sent as they are, with no trimming or moving of values,
                ' and may still be Nothing if they were never set.
                da.AddParameter("@AreaCode", Me.AreaCode)
                da.AddParameter("@Phone", Me.Phone)
                da.AddParameter("@Comment", Me.Comment)
                da.AddParameter("@SortOrder", Me.SortOrder)

                ' Example: an object with PhoneId 0 that gets 12 back stores 12 and clears the new
                ' flag; a returned 0 would change nothing.
                Me.PhoneId = da.ExecuteScalarInt()

                da.CommitTransaction()

            End Using

        End Sub

        Protected Overrides Sub InternalRead()
            Using da As New SqlDataAccessLayer
                ' Reads on its own connection, with no caller transaction, BeginTransaction or
                ' commit.
                da.CreateConnection(DatabaseHelper.ConnectionString)

                da(CommandType.StoredProcedure) = "G_PersonPhoneNumber_Read"
                da.AddParameter("@PhoneID", Me.PhoneId)

                Using dataTable As DataTable = da.ExecuteDataTable()

                    ' Any result other than exactly one row leaves every field as it was, with no
                    ' error.
                    If (dataTable IsNot Nothing) AndAlso (dataTable.Rows.Count = 1) Then
                        ' CInt and CStr throw InvalidCastException on DBNull, so each column read
                        ' here must hold a value.
                        PersonId = CInt(dataTable.Rows(0)("PersonID"))
                        PhoneNumberTId = CInt(dataTable.Rows(0)("PhoneNumberTID"))
                        AreaCode = CStr(dataTable.Rows(0)("AreaCode"))
                        Phone = CStr(dataTable.Rows(0)("Phone"))
                        Comment = CStr(dataTable.Rows(0)("Comment"))
                        SortOrder = CInt(dataTable.Rows(0)("SortOrder"))
                    End If

                End Using
            End Using

        End Sub

        Protected Overrides Sub InternalUpdate(existingTransaction As SqlTransaction)
            ' LoadedData must be a PersonPhoneNumber, or CType throws InvalidCastException before
            ' any connection is opened.
            Dim loadedPhone As PersonPhoneNumber = CType(Me.LoadedData, PersonPhoneNumber)

            Using da As New SqlDataAccessLayer

                da.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
                da.BeginTransaction()

                da(CommandType.StoredProcedure) = "G_PersonPhoneNumber_Update"
                da.AddParameter("@PhoneId", Me.PhoneId)
                da.AddParameter("@PersonId", Me.PersonId)
                da.AddParameter("@PhoneNumberTId", Me.PhoneNumberTId)
                da.AddParameter("@AreaCode", Me.AreaCode)
                da.AddParameter("@Phone", Me.Phone)
                da.AddParameter("@Comment", Me.Comment)
                da.AddParameter("@SortOrder", Me.SortOrder)

                ' The originals pair each current value with its loaded counterpart; PhoneId has
                ' none because it identifies the row.
                da.AddParameter("@originalPersonId", loadedPhone.PersonId)
                da.AddParameter("@originalPhoneNumberTId", loadedPhone.PhoneNumberTId)
                da.AddParameter("@originalAreaCode", loadedPhone.AreaCode)
                da.AddParameter("@originalPhone", loadedPhone.Phone)
                da.AddParameter("@originalComment", loadedPhone.Comment)
                da.AddParameter("@originalSortOrder", loadedPhone.SortOrder)

                Dim rowsAffected As Integer = da.ExecuteNonQuery()

                ' Zero affected rows becomes DBConcurrencyException, thrown before
                ' CommitTransaction.
                If rowsAffected = 0 Then
                    Throw New DBConcurrencyException
                End If

                da.CommitTransaction()

            End Using
        End Sub

        ''' <summary>
        ''' Copies the fields directly without any setter, so there are no notifications and no
        ''' SetNewFlag call; Nothing is ignored, and any other type throws InvalidCastException.
        ''' </summary>
        Protected Overrides Sub RestoreOriginalValues(obj As Object)
            If obj Is Nothing Then Exit Sub
            If TypeOf obj Is PersonPhoneNumber Then
                Dim existingObject As PersonPhoneNumber = CType(obj, PersonPhoneNumber)
                _phoneId = existingObject._phoneId
                _personId = existingObject._personId
                _phoneNumberTId = existingObject._phoneNumberTId
                _areaCode = existingObject._areaCode
                _phone = existingObject._phone
                _comment = existingObject._comment
                _sortOrder = existingObject._sortOrder
                ' The source's loaded-data snapshot goes to StoreLoadedData as well, so the
                ' baseline used for the original parameters moves with the values.
                StoreLoadedData(existingObject._originallyLoadedData)
            Else
                Throw New InvalidCastException
            End If
        End Sub

        ''' <summary>
        ''' All fields count, the key included, and a mismatch returns the default False. Another
        ''' type returns False. Strings compare with VB =, so Nothing equals
        ''' "".
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If TypeOf obj Is PersonPhoneNumber Then
                Dim newObject As PersonPhoneNumber = CType(obj, PersonPhoneNumber)

                If Me.PhoneId = newObject.PhoneId AndAlso _
                    Me.PersonId = newObject.PersonId AndAlso _
                    Me.PhoneNumberTId = newObject.PhoneNumberTId AndAlso _
                    Me.AreaCode = newObject.AreaCode AndAlso _
                    Me.Phone = newObject.Phone AndAlso _
                    Me.Comment = newObject.Comment AndAlso _
                    Me.SortOrder = newObject.SortOrder Then
                    Return True
                End If
            Else
                Return False
            End If
        End Function

#End Region

    End Class

End Namespace
