' Holds one postal address that belongs to a person and saves it through stored procedures via
' SqlDataAccessLayer, by overriding the EditableDataType hooks. Property setters reject Nothing
' for strings and change a field only when the new value differs, and then call
' NotifyPropertyChanged. A changed AddressId, set directly or through PrimaryKey, also calls
' SetNewFlag(False). InternalRead fills the properties from one row keyed by AddressId, and
' InternalInsert stores a new row and adopts the key it returns. InternalUpdate sends the current
' values alongside those held in LoadedData, and both update and delete treat zero affected rows
' as a DBConcurrencyException. Read, insert and update each move a lone Address2 into an empty
' Address1 first.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient


Namespace Support

    ''' <summary>
    ''' Represents a person's address.
    ''' </summary>
    ''' <remarks></remarks>
    Public NotInheritable Class PersonAddress : Inherits Global.TelmeTia.Support.Base.EditableDataType : Implements ISortable


#Region " Variables "
        ''' <summary>
        ''' Key of the address row, 0 until InternalInsert stores the value returned by the insert
        ''' procedure or a caller assigns one; changing it through the AddressId setter is what
        ''' clears the new flag.
        ''' </summary>
        Private _addressId As Integer
        Private _personId As Integer
        ''' <summary>
        ''' The string fields start as "" rather than Nothing, and every string setter rejects
        ''' Nothing, so the Trim and Equals calls on them in the save methods never meet a null
        ''' reference.
        ''' </summary>
        Private _address1 As String = ""
        Private _address2 As String = ""
        Private _city As String = ""
        Private _region As String = ""
        Private _postalCode As String = ""
        Private _isMailing As Boolean
        Private _isPrimaryPhysical As Boolean
        Private _comment As String = ""
        ''' <summary>
        ''' Exposed through ISortable.SortOrder and saved, restored and compared like every other
        ''' column.
        ''' </summary>
        Private _sortOrder As Integer
#End Region


#Region " Properties "
        ''' <summary>
        ''' Routes the base type's key to AddressId, so setting PrimaryKey has the same new-flag
        ''' side effect as setting AddressId.
        ''' </summary>
        Public Overrides Property PrimaryKey() As Integer
            Get
                Return AddressId
            End Get
            Set(ByVal Value As Integer)
                AddressId = Value
            End Set
        End Property


        Public Property AddressId() As Integer
            Get
                Return _addressId
            End Get
            Set(Value As Integer)
                ' Integer Equals compares by value, so assigning the same id again raises no
                ' notification and leaves the new flag as it is; for example, setting 0 on a fresh
                ' object changes nothing.
                If Not Value.Equals(_addressId) Then
                    _addressId = Value
                    NotifyPropertyChanged("AddressId")
                    ' Any different value marks the object as no longer new, including one
                    ' assigned by hand before a save.
                    SetNewFlag(False)
                End If
            End Set
        End Property

        Public Property PersonId() As Integer
            Get
                Return _personId
            End Get
            Set(Value As Integer)
                If Not Value.Equals(_personId) Then
                    _personId = Value
                    NotifyPropertyChanged("PersonId")
                End If
            End Set
        End Property

        Public Property Address1() As String
            Get
                Return _address1
            End Get
            Set(Value As String)
                ' The check runs before Equals because calling Equals on Nothing would raise
                ' NullReferenceException; callers get ArgumentNullException instead.
                If Value Is Nothing Then Throw New ArgumentNullException
                ' String.Equals is ordinal and case-sensitive, so "Main St" replacing "main st"
                ' counts as a change and notifies, while an identical string does nothing.
                If Not Value.Equals(_address1) Then
                    _address1 = Value
                    NotifyPropertyChanged("Address1")
                End If
            End Set
        End Property

        Public Property Address2() As String
            Get
                Return _address2
            End Get
            Set(Value As String)
                If Value Is Nothing Then Throw New ArgumentNullException
                If Not Value.Equals(_address2) Then
                    _address2 = Value
                    NotifyPropertyChanged("Address2")
                End If
            End Set
        End Property

        Public Property City() As String
            Get
                Return _city
            End Get
            Set(Value As String)
                If Value Is Nothing Then Throw New ArgumentNullException
                If Not Value.Equals(_city) Then
                    _city = Value
                    NotifyPropertyChanged("City")
                End If
            End Set
        End Property

        Public Property Region() As String
            Get
                Return _region
            End Get
            Set(Value As String)
                If Value Is Nothing Then Throw New ArgumentNullException
                If Not Value.Equals(_region) Then
                    _region = Value
                    NotifyPropertyChanged("Region")
                End If
            End Set
        End Property

        Public Property PostalCode() As String
            Get
                Return _postalCode
            End Get
            Set(Value As String)
                If Value Is Nothing Then Throw New ArgumentNullException
                If Not Value.Equals(_postalCode) Then
                    _postalCode = Value
                    NotifyPropertyChanged("PostalCode")
                End If
            End Set
        End Property

        Public Property IsMailing As Boolean
            Get
                Return _isMailing
            End Get
            Set(value As Boolean)
                If Not value.Equals(_isMailing) Then
                    _isMailing = value
                    NotifyPropertyChanged("IsMailing")
                End If
            End Set
        End Property

        Public Property IsPrimaryPhysical As Boolean
            Get
                Return _isPrimaryPhysical
            End Get
            Set(value As Boolean)
                If Not value.Equals(_isPrimaryPhysical) Then
                    _isPrimaryPhysical = value
                    NotifyPropertyChanged("IsPrimaryPhysical")
                End If
            End Set
        End Property

        Public Property Comment() As String
            Get
                Return _comment
            End Get
            Set(Value As String)
                If Value Is Nothing Then Throw New ArgumentNullException
                If Not Value.Equals(_comment) Then
                    _comment = Value
                    NotifyPropertyChanged("Comment")
                End If
            End Set
        End Property

        Public Property SortOrder() As Integer Implements ISortable.SortOrder
            Get
                Return _sortOrder
            End Get
            Set(Value As Integer)
                If Not Value.Equals(_sortOrder) Then
                    _sortOrder = Value
                    NotifyPropertyChanged("SortOrder")
                End If
            End Set
        End Property
#End Region


#Region " Methods "

        ''' <summary>
        ''' Removes the row keyed by AddressId inside a transaction begun on the data layer.
        ''' </summary>
        Protected Overrides Sub InternalDelete(existingTransaction As SqlTransaction)
            Try
                Using dataAccessLayer As New SqlDataAccessLayer
                    Dim rowsAffected As Integer

                    ' CreateConnection runs before BeginTransaction, so the data layer has both
                    ' the connection string and the caller's transaction before any transaction
                    ' starts.
                    dataAccessLayer.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
                    dataAccessLayer.BeginTransaction()

                    dataAccessLayer(CommandType.StoredProcedure) = "G_PersonAddress_Delete"
                    dataAccessLayer.AddParameter("@AddressID", Me.AddressId)

                    rowsAffected = dataAccessLayer.ExecuteNonQuery()

                    ' Zero rows means no row had this AddressId, for instance one that was already
                    ' deleted; the exception is thrown before CommitTransaction, so the commit is
                    ' never reached.
                    If rowsAffected = 0 Then
                        Throw New DBConcurrencyException
                    End If

                    dataAccessLayer.CommitTransaction()

                End Using
            Catch ex As Exception
                ' A bare Throw rethrows the same exception with its original stack trace, so
                ' callers see the data-layer error unchanged.
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Inserts a new row for PersonId and adopts the key that the procedure returns as its
        ''' scalar result.
        ''' </summary>
        Protected Overrides Sub InternalInsert(existingTransaction As SqlTransaction)
            Try
                Using dataAccessLayer As New SqlDataAccessLayer
                    dataAccessLayer.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
                    dataAccessLayer.BeginTransaction()

                    dataAccessLayer(CommandType.StoredProcedure) = "G_PersonAddress_Insert"
                    dataAccessLayer.AddParameter("@PersonId", Me.PersonId)

                    'I have encountered a few addresses who exist in database with "" in Address1 and an actual address in address2, and the address was not displayed in the Zalnevel grid because the front end ignored the null "" value in Address1.

                    'This is in reference to the Person form shown in Contacts in Zalnevel.

                    'Hence, I have added the following to address1 and address2 before insterting it into the db.

                    If Address1.Trim.Length = 0 And Address2.Trim.Length > 0 Then
                        ' Example: Address1 "  " with Address2 "12 Elm St" becomes Address1 "12
                        ' Elm St" and Address2 "". And evaluates both Trim calls, which cannot
                        ' fail because neither field can be Nothing. The assignments go through
                        ' the setters, so the object itself changes, not just the values sent.
                        Address1 = Address2
                        Address2 = ""
                    End If

                    ' These parameters are read after the move, so the stored row receives the
                    ' adjusted Address1 and Address2.
                    dataAccessLayer.AddParameter("@Address1", Me.Address1)
                    dataAccessLayer.AddParameter("@Address2", Me.Address2)
                    dataAccessLayer.AddParameter("@City", Me.City)
                    dataAccessLayer.AddParameter("@Region", Me.Region)
                    dataAccessLayer.AddParameter("@PostalCode", Me.PostalCode)
                    dataAccessLayer.AddParameter("@isMailing", Me.IsMailing)
                    dataAccessLayer.AddParameter("@isPrimaryPhysical", Me.IsPrimaryPhysical)
                    dataAccessLayer.AddParameter("@Comment", Me.Comment)
                    dataAccessLayer.AddParameter("@SortOrder", Me.SortOrder)

                    ' Example: a new object with AddressId 0 gets 57 back, so the setter stores 57
                    ' and calls SetNewFlag(False); a returned 0 would equal the current value and
                    ' leave the flag untouched.
                    Me.AddressId = dataAccessLayer.ExecuteScalarInt()

                    ' Reached only when the insert and the scalar read both succeed; any exception
                    ' skips the commit.
                    dataAccessLayer.CommitTransaction()
                End Using
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Loads the row keyed by AddressId; the key itself is never reassigned here.
        ''' </summary>
        Protected Overrides Sub InternalRead()
            Try
                Using dataAccessLayer As New SqlDataAccessLayer
                    ' The read opens its own connection with no caller transaction and no
                    ' BeginTransaction or commit.
                    dataAccessLayer.CreateConnection(DatabaseHelper.ConnectionString)

                    dataAccessLayer(CommandType.StoredProcedure) = "G_PersonAddress_Read"
                    dataAccessLayer.AddParameter("@AddressID", Me.AddressId)

                    Using dataTable As DataTable = dataAccessLayer.ExecuteDataTable()

                        ' If no table comes back, or the table has anything other than exactly one
                        ' row, nothing is assigned and the object keeps its current values without
                        ' an error.
                        If (dataTable IsNot Nothing) AndAlso _
                            (dataTable.Rows.Count = 1) Then

                            ' The values go through the setters, so each differing field calls
                            ' NotifyPropertyChanged. CStr, CInt and CBool throw
                            ' InvalidCastException on a DBNull column, so the procedure must
                            ' return a value for every column read here.
                            PersonId = CInt(dataTable.Rows(0)("PersonID"))
                            Address1 = CStr(dataTable.Rows(0)("Address1"))
                            Address2 = CStr(dataTable.Rows(0)("Address2"))

                            'I have encountered a few addresses who exist in database with "" in Address1 and an actual address in address2, and the address was not displayed in the Zalnevel grid because the front end ignored the null "" value in Address1.

                            'This is in reference to the Person form shown in Contacts in Zalnevel.

                            If Address1.Trim.Length = 0 And Address2.Trim.Length > 0 Then
                                ' This is the same move the save methods make, applied to freshly
                                ' read values; only the in-memory object changes until an update
                                ' writes it back.
                                Address1 = Address2
                                Address2 = ""
                            End If

                            City = CStr(dataTable.Rows(0)("City"))
                            Region = CStr(dataTable.Rows(0)("Region"))
                            PostalCode = CStr(dataTable.Rows(0)("PostalCode"))
                            IsMailing = CBool(dataTable.Rows(0)("isMailing"))
                            IsPrimaryPhysical = CBool(dataTable.Rows(0)("isPrimaryPhysical"))
                            Comment = CStr(dataTable.Rows(0)("Comment"))
                            SortOrder = CInt(dataTable.Rows(0)("SortOrder"))
                        End If
                    End Using
                End Using
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Writes the current values together with the values held in LoadedData, and treats zero
        ''' affected rows as a concurrency conflict.
        ''' </summary>
        Protected Overrides Sub InternalUpdate(existingTransaction As SqlTransaction)
            Try
                ' LoadedData must hold a PersonAddress; CType throws InvalidCastException for any
                ' other type before a connection is opened.
                Dim loadedAddress As PersonAddress = CType(Me.LoadedData, PersonAddress)

                Using dataAccessLayer As New SqlDataAccessLayer
                    dataAccessLayer.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
                    dataAccessLayer.BeginTransaction()

                    dataAccessLayer(CommandType.StoredProcedure) = "G_PersonAddress_Update"
                    dataAccessLayer.AddParameter("@AddressId", Me.AddressId)
                    dataAccessLayer.AddParameter("@PersonId", Me.PersonId)

                    'I have encountered a few addresses who exist in database with "" in Address1 and an actual address in address2, and the address was not displayed in the Zalnevel grid because the front end ignored the null "" value in Address1.

                    'This is in reference to the Person form shown in Contacts in Zalnevel.

                    'Hence, I have added the following to address1 and address2 before insterting it into the db.

                    If Address1.Trim.Length = 0 And Address2.Trim.Length > 0 Then
                        ' This is the same move as in InternalInsert, and it runs before the
                        ' current-value parameters are added, so the new values are sent already
                        ' adjusted.
                        Address1 = Address2
                        Address2 = ""
                    End If

                    dataAccessLayer.AddParameter("@Address1", Me.Address1)
                    dataAccessLayer.AddParameter("@Address2", Me.Address2)
                    dataAccessLayer.AddParameter("@City", Me.City)
                    dataAccessLayer.AddParameter("@Region", Me.Region)
                    dataAccessLayer.AddParameter("@PostalCode", Me.PostalCode)
                    dataAccessLayer.AddParameter("@isMailing", Me.IsMailing)
                    dataAccessLayer.AddParameter("@isPrimaryPhysical", Me.IsPrimaryPhysical)
                    dataAccessLayer.AddParameter("@Comment", Me.Comment)
                    dataAccessLayer.AddParameter("@SortOrder", Me.SortOrder)

                    ' The original parameters come from loadedAddress rather than Me, pairing each
                    ' current value with its loaded counterpart; AddressId has no original because
                    ' it identifies the row.
                    dataAccessLayer.AddParameter("@originalPersonId", loadedAddress.PersonId)
                    dataAccessLayer.AddParameter("@originalAddress1", loadedAddress.Address1)
                    dataAccessLayer.AddParameter("@originalAddress2", loadedAddress.Address2)
                    dataAccessLayer.AddParameter("@originalCity", loadedAddress.City)
                    dataAccessLayer.AddParameter("@originalRegion", loadedAddress.Region)
                    dataAccessLayer.AddParameter("@originalPostalCode", loadedAddress.PostalCode)
                    dataAccessLayer.AddParameter("@originalisMailing", loadedAddress.IsMailing)
                    dataAccessLayer.AddParameter("@originalisPrimaryPhysical", loadedAddress.IsPrimaryPhysical)
                    dataAccessLayer.AddParameter("@originalComment", loadedAddress.Comment)
                    dataAccessLayer.AddParameter("@originalSortOrder", loadedAddress.SortOrder)

                    Dim rowsAffected As Integer = dataAccessLayer.ExecuteNonQuery()

                    ' Zero affected rows is reported as DBConcurrencyException, and
                    ' CommitTransaction is not reached.
                    If rowsAffected = 0 Then
                        Throw New DBConcurrencyException
                    End If

                    dataAccessLayer.CommitTransaction()
                End Using
            Catch ex As Exception
                Throw
            End Try
        End Sub

        ''' <summary>
        ''' Copies every field straight from another PersonAddress and bypasses the setters, so no
        ''' notifications fire and SetNewFlag is not called. Nothing is ignored, and any other type
        ''' throws InvalidCastException.
        ''' </summary>
        Protected Overrides Sub RestoreOriginalValues(obj As Object)
            If obj Is Nothing Then Exit Sub
            If TypeOf obj Is PersonAddress Then
                Dim existingObject As PersonAddress = CType(obj, PersonAddress)
                _addressId = existingObject._addressId
                _personId = existingObject._personId
                _address1 = existingObject._address1
                _address2 = existingObject._address2
                _city = existingObject._city
                _region = existingObject._region
                _postalCode = existingObject._postalCode
                _isMailing = existingObject._isMailing
                _isPrimaryPhysical = existingObject._isPrimaryPhysical
                _comment = existingObject._comment
                _sortOrder = existingObject._sortOrder
                ' The source's loaded-data snapshot is handed to StoreLoadedData too, so the
                ' restored object carries the source's baseline along with its field values.
                StoreLoadedData(existingObject._originallyLoadedData)
            Else
                Throw New InvalidCastException
            End If
        End Sub

        ''' <summary>
        ''' Every field counts, the key included, and any difference falls through to the default
        ''' False. A non-null object of another type returns False. VB string = treats Nothing and "" as equal.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If TypeOf obj Is PersonAddress Then
                Dim newObject As PersonAddress = CType(obj, PersonAddress)
                ' AndAlso stops at the first differing property; for example, two objects that
                ' differ only in SortOrder, 1 against 2, pass every earlier test and fail on the
                ' last.
                If Me.AddressId = newObject.AddressId AndAlso _
                     Me.PersonId = newObject.PersonId AndAlso _
                     Me.Address1 = newObject.Address1 AndAlso _
                     Me.Address2 = newObject.Address2 AndAlso _
                     Me.City = newObject.City AndAlso _
                     Me.Region = newObject.Region AndAlso _
                     Me.PostalCode = newObject.PostalCode AndAlso _
                     Me.IsMailing = newObject.IsMailing AndAlso _
                     Me.IsPrimaryPhysical = newObject.IsPrimaryPhysical AndAlso _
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
