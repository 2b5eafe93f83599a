' Models one state list entry that can only be read from the database: InternalRead loads it by id
' through the G_StateList_Read stored procedure, and insert, update and delete throw
' NotSupportedException. Property setters reject Nothing, trim strings and raise a change
' notification only when the stored value actually differs. Setting the id, through either
' StateListId or PrimaryKey, also clears the new flag. StateListId must be set before a read, and
' RestoreOriginalValues copies state from another instance straight into the fields.
Imports System.Data.SqlClient
Imports TelmeTia.Support

Public NotInheritable Class State
    Inherits Support.Base.EditableDataType
#Region " Class Members "

    Private _stateListId As Integer
    Private _abbreviation As String
    Private _longName As String
    Private _active As Boolean

#End Region

#Region " Constructors "
    Sub New()
    End Sub

#End Region

#Region " Class Properties "

    ''' <summary>
    ''' PrimaryKey forwards to StateListId, so base-class code that sets the key goes through the
    ''' same change check and new-flag handling.
    ''' </summary>
    Overrides Property PrimaryKey As Integer
        Get
            Return StateListId
        End Get
        Set(value As Integer)
            StateListId = value
        End Set
    End Property

    Public Property StateListId As Integer
        Get
            Return _stateListId
        End Get
        Set(ByVal value As Integer)
            ' Setting the same id again, such as 5 when it is already 5, raises no notification
            ' and leaves the new flag as it was.
            If Not value.Equals(_stateListId) Then
                _stateListId = value
                NotifyPropertyChanged("StateListId")
                ' Set the ObjectState to NotNew
                SetNewFlag(False)
            End If
        End Set
    End Property

    Public Property Abbreviation() As String
        Get
            Return _abbreviation
        End Get
        Set(ByVal value As String)
            ' Nothing is rejected before Trim is called, and trimming happens before the
            ' comparison, so " TX " stored over "TX" counts as no change and raises no
            ' notification.
            If value Is Nothing Then Throw New ArgumentNullException()
            value = value.Trim()
            If Not value.Equals(_abbreviation) Then
                _abbreviation = value
                NotifyPropertyChanged("Abbreviation")
            End If
        End Set
    End Property

    Public Property LongName() As String
        Get
            Return _longName
        End Get
        Set(ByVal Value As String)
            ' Same rules as Abbreviation: Nothing throws, and values that differ only in
            ' surrounding whitespace raise no notification.
            If Value Is Nothing Then Throw New ArgumentNullException()
            Value = Value.Trim()
            If Not Value.Equals(_longName) Then
                _longName = Value
                NotifyPropertyChanged("LongName")
            End If
        End Set
    End Property

    Public Property Active() As Boolean
        Get
            Return _active
        End Get
        Set(ByVal Value As Boolean)
            If Not Value.Equals(_active) Then
                _active = Value
                NotifyPropertyChanged("Active")
            End If
        End Set
    End Property
#End Region

#Region " Base Overrides "
    ''' <summary>
    ''' This type is read-only, so this method, InternalInsert and InternalUpdate all throw instead
    ''' of writing.
    ''' </summary>
    Protected Overrides Sub InternalDelete(ByVal existingTransaction As SqlTransaction)
        Throw New NotSupportedException()
    End Sub

    Protected Overrides Sub InternalInsert(ByVal existingTransaction As SqlTransaction)
        Throw New NotSupportedException()
    End Sub

    Protected Overrides Sub InternalRead()
        Using dataAccessLayer As New SqlDataAccessLayer
            dataAccessLayer.CreateConnection(DatabaseHelper.ConnectionString)
            dataAccessLayer.CommandType = CommandType.StoredProcedure
            dataAccessLayer.CommandText = "G_StateList_Read"
            ' The id is the only parameter, so it must already be set, either directly or through
            ' PrimaryKey.
            dataAccessLayer.AddParameter("@StateListID", Me.StateListId)

            Using dt As DataTable = dataAccessLayer.ExecuteDataTable()
                If dt IsNot Nothing Then
                    ' When zero rows or several rows come back, the current values stay untouched
                    ' and no error is raised.
                    If dt.Rows.Count = 1 Then
                        ' Values go through the setters, so they are trimmed and raise a
                        ' notification for each field that changes. A DBNull in any column fails
                        ' the DirectCast.
                        Abbreviation = DirectCast(dt.Rows(0)("Abbreviation"), String)
                        LongName = DirectCast(dt.Rows(0)("LongName"), String)
                        Active = DirectCast(dt.Rows(0)("Active"), Boolean)
                    End If
                End If
            End Using
        End Using
    End Sub

    Protected Overrides Sub InternalUpdate(ByVal existingTransaction As SqlTransaction)
        Throw New NotSupportedException()
    End Sub

    ''' <summary>
    ''' A Nothing argument does nothing, and any other non-State type throws. Fields are copied
    ''' directly, bypassing the setters, so no change notifications fire and the new flag is not
    ''' touched.
    ''' </summary>
    Protected Overrides Sub RestoreOriginalValues(ByVal obj As Object)
        If obj IsNot Nothing Then
            If Not TypeOf obj Is State Then Throw New InvalidCastException()
            Dim origState As State = DirectCast(obj, State)
            'Self values
            _stateListId = origState._stateListId
            _abbreviation = origState._abbreviation
            _longName = origState._longName
            _active = origState._active

            ' base values
            Me.StoreLoadedData(origState._originallyLoadedData)

        End If
    End Sub
#End Region

#Region " Base Overridable - Not common across all inheriting classes "
    ''' <summary>
    ''' Determines if an object is equal to another object
    ''' </summary>
    ''' <param name="obj">Object of Type State to check</param>
    ''' <returns>Boolean - True - Same / False - Not equal</returns>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' Equality compares the values, not the references. Two separate instances with id 3,
        ' abbreviation "TX", the same long name and the same Active value compare equal.
        If obj Is Nothing Then
            Return False
        Else
            ' check the class type
            If Not TypeOf obj Is State Then Return False

            Dim uobj As State = DirectCast(obj, State)

            Return (StateListId = uobj.StateListId) AndAlso _
                    (Abbreviation = uobj.Abbreviation) AndAlso
                   (LongName = uobj.LongName) AndAlso
                   (Active = uobj.Active)
        End If
    End Function

#End Region
End Class
