''' <summary>
''' Represents one status mapping row, linking an enrollment status id to a CRM status id and a CRM
''' reason id. It is persisted through base-class hooks: insert and update each call a stored
''' procedure, while read and delete throw NotImplementedException. Setters raise change
''' notification only when the value really changes. Setting the id to anything but -1 marks the
''' item as not new, which is how loaded or inserted items become update candidates.
''' RestoreOriginalValues and Equals serve the base class's restore and comparison logic.
''' </summary>
Public Class CRMStatusMappingItem
    Inherits Support.Base.EditableDataType


#Region " Constructors "

    Public Sub New()

    End Sub

#End Region

#Region " Method Overrides "

    ''' <summary>
    ''' Deleting records from CRM_StatusMapping is not supported.
    ''' </summary>
    Protected Overrides Sub InternalDelete(existingTransaction As SqlClient.SqlTransaction)
        Throw New NotImplementedException
    End Sub


    ''' <summary>
    ''' Only the enrollment status id, CRM status and reason are sent; ZalnevelEnrollmentStatus is
    ''' not stored by this call.
    ''' </summary>
    Protected Overrides Sub InternalInsert(existingTransaction As SqlClient.SqlTransaction)
        Using oSDAL = New Support.SqlDataAccessLayer
            oSDAL.CreateConnection(Support.DatabaseHelper.ConnectionString, existingTransaction)
            ' CommitTransaction below is reached only if the procedure runs without throwing;
            ' otherwise the Using block disposes the layer without committing.
            oSDAL.BeginTransaction()

            oSDAL.CommandType = CommandType.StoredProcedure
            oSDAL.CommandText = "CRM_StatusMapping_Insert"
            oSDAL.AddParameter("@EnrollmentStatusTID", EnrollmentStatusTID)
            oSDAL.AddParameter("@CRMStatusId", CRMStatusId)
            oSDAL.AddParameter("@CRMReasonId", CRMReasonId)
            ' The procedure must return the new id as a scalar. For example, a new item with id 0
            ' that gets 57 back has its id set to 57, its new flag cleared, and its next Save goes
            ' to InternalUpdate.
            Me.CRMStatusMappingId = oSDAL.ExecuteScalarInt()
            oSDAL.CommitTransaction()
        End Using
    End Sub

    Protected Overrides Sub InternalRead()
        Throw New NotImplementedException
    End Sub

    ''' <summary>
    ''' The row to change is picked by CRMStatusMappingId, so the id must already hold a stored
    ''' value.
    ''' </summary>
    Protected Overrides Sub InternalUpdate(existingTransaction As SqlClient.SqlTransaction)
        Using oSDAL = New Support.SqlDataAccessLayer
            oSDAL.CreateConnection(Support.DatabaseHelper.ConnectionString, existingTransaction)
            oSDAL.BeginTransaction()

            oSDAL.CommandType = CommandType.StoredProcedure
            oSDAL.CommandText = "CRM_StatusMapping_Update"
            oSDAL.AddParameter("@CRMStatusMappingId", CRMStatusMappingId)
            oSDAL.AddParameter("@EnrollmentStatusTID", EnrollmentStatusTID)
            oSDAL.AddParameter("@CRMStatusId", CRMStatusId)
            oSDAL.AddParameter("@CRMReasonId", CRMReasonId)
            ' If the procedure changed no row for this id, DBConcurrencyException is thrown before
            ' the commit, so nothing is committed.
            If oSDAL.ExecuteNonQuery() = 0 Then Throw New System.Data.DBConcurrencyException

            oSDAL.CommitTransaction()
        End Using
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' The base class reads and assigns the key through this property, which maps straight onto
    ''' CRMStatusMappingId and so also triggers its new-flag logic.
    ''' </summary>
    Public Overrides Property PrimaryKey As Integer
        Get
            Return CRMStatusMappingId
        End Get
        Set(value As Integer)
            CRMStatusMappingId = value
        End Set
    End Property


    Private _CRMStatusMappingId As Integer
    Public Property CRMStatusMappingId As Integer
        Get
            Return _CRMStatusMappingId
        End Get
        Set(value As Integer)
            ' Assigning the current value is a no-op. Because a fresh item already holds 0,
            ' assigning 0 neither notifies nor clears the new flag.
            If Not value.Equals(_CRMStatusMappingId) Then
                _CRMStatusMappingId = value
                NotifyPropertyChanged("CRMStatusMappingId")
                'This must be checked to ensure items copied (and thereby having an enmpty Id) aren't marked as new items.
                If value <> -1 Then
                    SetNewFlag(False)
                End If
            End If
        End Set
    End Property

    Private _EnrollmentStatusTID As Integer
    Public Property EnrollmentStatusTID As Integer
        Get
            Return _EnrollmentStatusTID
        End Get
        Set(value As Integer)
            If Not value.Equals(_EnrollmentStatusTID) Then
                _EnrollmentStatusTID = value
                NotifyPropertyChanged("EnrollmentStatusTID")
            End If
        End Set
    End Property

    Private _ZalnevelEnrollmentStatus As String
    Public Property ZalnevelEnrollmentStatus As String
        Get
            Return _ZalnevelEnrollmentStatus
        End Get
        Set(value As String)
            ' The value must not be Nothing, because calling Equals on it throws
            ' NullReferenceException.
            If Not value.Equals(_ZalnevelEnrollmentStatus) Then
                _ZalnevelEnrollmentStatus = value
                NotifyPropertyChanged("ZalnevelEnrollmentStatus")
            End If
        End Set
    End Property

    Private _CRMStatusId As Integer
    Public Property CRMStatusId As Integer
        Get
            Return _CRMStatusId
        End Get
        Set(value As Integer)
            If Not value.Equals(_CRMStatusId) Then
                _CRMStatusId = value
                NotifyPropertyChanged("CRMStatusId")
            End If
        End Set
    End Property

    Private _CRMReasonId As Integer
    Public Property CRMReasonId As Integer
        Get
            Return _CRMReasonId
        End Get
        Set(value As Integer)
            If Not value.Equals(_CRMReasonId) Then
                _CRMReasonId = value
                NotifyPropertyChanged("CRMReasonId")
            End If
        End Set
    End Property

#End Region

#Region " Base Class Overrides "

    ''' <summary>
    ''' A Nothing argument leaves the item unchanged, and an argument of any other type throws
    ''' InvalidCastException. The stored original data is then handed back to the base class through
    ''' StoreLoadedData.
    ''' </summary>
    Protected Overrides Sub RestoreOriginalValues(obj As Object)
        If obj IsNot Nothing Then
            If TypeOf obj Is CRMStatusMappingItem = False Then Throw New InvalidCastException()

            With CType(obj, CRMStatusMappingItem)
                ' The field is written directly, bypassing the setter, so no PropertyChanged is
                ' raised and the new flag is left untouched.
                Me._CRMStatusMappingId = .CRMStatusMappingId
                Me.StoreLoadedData(._originallyLoadedData)
            End With
        End If
    End Sub


    ''' <summary>
    ''' Two items are equal when the id, CRM status and reason match. EnrollmentStatusTID and
    ''' ZalnevelEnrollmentStatus are not compared. An object of another type returns False.
    ''' </summary>
    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing Then
            Return False
        End If

        If TypeOf obj Is CRMStatusMappingItem = False Then
            Return False
        End If

        Dim x As CRMStatusMappingItem = CType(obj, CRMStatusMappingItem)

        ' For example, two items with id 5, status 2 and reason 3 are equal even if one has
        ' EnrollmentStatusTID 1 and the other 4.
        Return _
        Me.CRMStatusMappingId = x.CRMStatusMappingId AndAlso
        Me.CRMStatusId = x.CRMStatusId AndAlso
        Me.CRMReasonId = x.CRMReasonId
    End Function

#End Region

End Class
