' Loads a user row together with that person's name parts but cannot save it: InternalRead fills
' everything from one row keyed by ZalneVelUserId, while InternalInsert, InternalUpdate and
' InternalDelete throw NotSupportedException. Name, FullNameLastFirst and Initials are built on
' each get from the trimmed name fields, and the name setters notify Name and Initials. The shared
' Load builds an instance from a key and runs the inherited parameterless Load on it.
' RestoreOriginalValues works on the user fields and the loaded snapshot and leaves the name parts
' as they are.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.SqlClient


Namespace Support

    'This class includes concepts added to the ZalneVelUser.vb class that is in the employee object
    'model of ZalneVel.

    'The reason the class for ZalneVelUser.vb is here is so that you can have the full object model
    'in the shared folder. Otherwise, there is no reason to have it here, since you are not saving
    'users via CCRM.

    ''' <summary>
    ''' Represents a ZalneVel User. A ZalneVel User is a person and person of interest for whom
    ''' an EmployeeId is stored in the Zalnevel database.
    ''' </summary>
    ''' <remarks></remarks>
    Public NotInheritable Class ZalneVelUser : Inherits Global.TelmeTia.Support.Base.EditableDataType

#Region " Variables "
        ''' <summary>
        ''' Every string field here starts as Nothing, so the string getters return Nothing until
        ''' InternalRead or a setter assigns a value.
        ''' </summary>
        Private _zalneVelUserId As Integer
        Private _title As String
        Private _personId As Integer
        Private _identifier As String
        Private _username As String
        Private _userGroupTId As Integer
        Private _isActive As Boolean
        ''' <summary>
        ''' The name parts are kept apart from the user fields: RestoreOriginalValues does not copy
        ''' them.
        ''' </summary>
        Private _firstName As String
        Private _middleInit As String
        Private _lastName As String
#End Region


#Region " Properties "
        ''' <summary>
        ''' Setting the key here goes through ZalneVelUserId and clears the new flag when the value
        ''' changes.
        ''' </summary>
        Public Overrides Property PrimaryKey() As Integer
            Get
                Return ZalneVelUserId
            End Get
            Set(value As Integer)
                ZalneVelUserId = value
            End Set
        End Property

        Public Property ZalneVelUserId() As Integer
            Get
                Return _zalneVelUserId
            End Get
            Set(value As Integer)
                If Not value.Equals(_zalneVelUserId) Then
                    _zalneVelUserId = value
                    NotifyPropertyChanged("ZalneVelUserId")
                    SetNewFlag(False)
                End If
            End Set
        End Property

        Public Property Title() As String
            Get
                Return _title
            End Get
            Set(value As String)
                If value Is Nothing Then Throw New ArgumentNullException
                If Not value.Equals(_title) Then
                    _title = value
                    NotifyPropertyChanged("Title")
                End If
            End Set
        End Property

        Public Property PersonId() As Integer
            Get
                Return _personId
            End Get
            Set(value As Integer)
                ' Unlike the other setters, there is no equality check here, so every assignment,
                ' even of the same id, raises a notification.
                _personId = value
                NotifyPropertyChanged("PersonId")
            End Set
        End Property

        Public Property Identifier() As String
            Get
                Return _identifier
            End Get
            Set(value As String)
                If value Is Nothing Then Throw New ArgumentNullException
                If Not value.Equals(_identifier) Then
                    _identifier = value
                    NotifyPropertyChanged("Identifier")
                End If
            End Set
        End Property

        Public Property Username() As String
            Get
                Return _username
            End Get
            Set(value As String)
                If value Is Nothing Then Throw New ArgumentNullException
                If Not value.Equals(_username) Then
                    _username = value
                    NotifyPropertyChanged("Username")
                End If
            End Set
        End Property

        Public Property UserGroupTId() As Integer
            Get
                Return _userGroupTId
            End Get
            Set(value As Integer)
                If Not value.Equals(_userGroupTId) Then
                    _userGroupTId = value
                    NotifyPropertyChanged("UserGroupTId")
                End If
            End Set
        End Property

        Public Property IsActive() As Boolean
            Get
                Return _isActive
            End Get
            Set(value As Boolean)
                If Not value.Equals(_isActive) Then
                    _isActive = value
                    NotifyPropertyChanged("IsActive")
                End If
            End Set
        End Property

        '' Derived from People Table
        Public ReadOnly Property Name() As String
            Get
                ' Example: "Ann", "", "Lee" gives "Ann Lee", and with middle "B" it gives "Ann B
                ' Lee". The & operator treats a Nothing part as "", so an object that was never
                ' read yields a single space.
                If String.IsNullOrEmpty(_middleInit) Then
                    Return _firstName & " " & _lastName
                Else
                    Return _firstName & " " & _middleInit & " " & _lastName
                End If
            End Get
        End Property

        Public ReadOnly Property FullNameLastFirst() As String
            Get
                ' The same inputs give "Lee, Ann" or "Lee, Ann B"; the middle initial follows the
                ' first name.
                If String.IsNullOrEmpty(_middleInit) Then
                    Return _lastName & ", " & _firstName
                Else
                    Return _lastName & ", " & _firstName & " " & _middleInit
                End If
            End Get
        End Property

        Public ReadOnly Property Initials() As String
            Get
                If String.IsNullOrEmpty(_middleInit) Then
                    ' Substring(0, 1) needs non-empty first and last names: an empty one throws
                    ' ArgumentOutOfRangeException, and Nothing throws NullReferenceException.
                    ' Example: "Ann", "B", "Lee" gives "ABL"; the whole middle string is used, so
                    ' "Bo" would give "ABoL".
                    Return _firstName.Substring(0, 1) & _lastName.Substring(0, 1)
                Else
                    Return _firstName.Substring(0, 1) & _middleInit & _lastName.Substring(0, 1)
                End If
            End Get
        End Property

        Public Property FirstName() As String
            Get
                Return _firstName
            End Get
            Set(value As String)
                ' Trim runs before the value is stored, so Nothing throws NullReferenceException.
                ' The value is stored and announced even when unchanged, and only the derived Name
                ' and Initials are notified.
                _firstName = value.Trim()
                NotifyPropertyChanged("Name")
                NotifyPropertyChanged("Initials")
            End Set
        End Property

        Public Property MiddleInit() As String
            Get
                Return _middleInit
            End Get
            Set(value As String)
                _middleInit = value.Trim()
                NotifyPropertyChanged("Name")
                NotifyPropertyChanged("Initials")
            End Set
        End Property

        Public Property LastName() As String
            Get
                Return _lastName
            End Get
            Set(value As String)
                _lastName = value.Trim()
                NotifyPropertyChanged("Name")
                NotifyPropertyChanged("Initials")
            End Set
        End Property


#End Region


#Region " Methods "

        ''' <summary>
        ''' Example: Load(42) sets PrimaryKey to 42, which changes ZalneVelUserId from 0 and calls
        ''' SetNewFlag(False) before the inherited Load runs; Load(0) leaves the flag untouched
        ''' because 0 equals the default.
        ''' </summary>
        Public Overloads Shared Function Load(ByVal zalnevelUserID As Integer) As ZalneVelUser
            Dim lZalneVelUser As New ZalneVelUser With {.PrimaryKey = zalnevelUserID}
            ' Calls the parameterless instance Load inherited from the base class; the object is
            ' returned as is, whatever that load finds.
            lZalneVelUser.Load()
            Return lZalneVelUser
        End Function

        Protected Overrides Sub InternalDelete(existingTransaction As SqlTransaction)
            ' Users cannot be deleted, inserted or updated through this type; each of these three
            ' overrides throws NotSupportedException.
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalInsert(existingTransaction As SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub InternalRead()
            Using da As New SqlDataAccessLayer
                ' The read uses its own connection with no caller transaction.
                da.CreateConnection(DatabaseHelper.ConnectionString)

                da(CommandType.StoredProcedure) = "G_ZalneVelUser_Read"
                da.AddParameter("@ZalneVelUserID", Me.ZalneVelUserId)

                Using dt As DataTable = da.ExecuteDataTable()

                    ' Anything other than exactly one row leaves all fields unchanged, without an
                    ' error.
                    If Not (dt Is Nothing) AndAlso (dt.Rows.Count = 1) Then

                        ' Each column must be non-null, because CStr, CInt and CBool throw
                        ' InvalidCastException on DBNull.
                        Title = CStr(dt.Rows(0)("Title"))
                        PersonId = CInt(dt.Rows(0)("PersonID"))
                        Identifier = CStr(dt.Rows(0)("Identifier"))
                        Username = CStr(dt.Rows(0)("UserName"))
                        UserGroupTId = CInt(dt.Rows(0)("UserGroupTID"))
                        IsActive = CBool(dt.Rows(0)("IsActive"))
                        ' The name setters trim what is read, so stored padding never reaches Name
                        ' or Initials; an empty MiddleInit selects the shorter name forms.
                        FirstName = CStr(dt.Rows(0)("FirstName"))
                        MiddleInit = CStr(dt.Rows(0)("MiddleInit"))
                        LastName = CStr(dt.Rows(0)("LastName"))

                    End If

                End Using
            End Using
        End Sub

        Protected Overrides Sub InternalUpdate(existingTransaction As SqlTransaction)
            Throw New NotSupportedException
        End Sub

        Protected Overrides Sub RestoreOriginalValues(obj As Object)
            If obj Is Nothing Then Exit Sub
            If TypeOf obj Is ZalneVelUser Then
                Dim existingObject As ZalneVelUser = CType(obj, ZalneVelUser)
                _zalneVelUserId = existingObject._zalneVelUserId
                _title = existingObject._title
                _personId = existingObject._personId
                _identifier = existingObject._identifier
                _username = existingObject._username
                _userGroupTId = existingObject._userGroupTId
                _isActive = existingObject._isActive
                ' Only the user fields and the loaded snapshot are copied, straight into the
                ' fields with no setter, so nothing is notified and the name parts keep their
                ' current values.
                StoreLoadedData(existingObject._originallyLoadedData)
            Else
                Throw New InvalidCastException
            End If
        End Sub

        ''' <summary>
        ''' Only the user fields are compared, so the name fields do not affect equality. Another
        ''' type returns False.
        ''' </summary>
        Public Overrides Function Equals(obj As Object) As Boolean
            If obj Is Nothing Then Return False
            If TypeOf obj Is ZalneVelUser Then
                Dim newObject As ZalneVelUser = CType(obj, ZalneVelUser)
                If Me.ZalneVelUserId = newObject.ZalneVelUserId AndAlso _
                    Me.Title = newObject.Title AndAlso _
                    Me.PersonId = newObject.PersonId AndAlso _
                    Me.Identifier = newObject.Identifier AndAlso _
                    Me.Username = newObject.Username AndAlso _
                    Me.UserGroupTId = newObject.UserGroupTId AndAlso _
                    Me.IsActive = newObject.IsActive Then

                    Return True
                End If
            Else
                Return False
            End If
        End Function

#End Region

    End Class

End Namespace
