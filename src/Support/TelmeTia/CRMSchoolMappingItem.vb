Imports TelmeTia.Support.Base

Namespace Support.TelmeTia

  ''' <summary>
  ''' One school's link to a CRM location. Only SpecialSave and InternalRead reach the database;
  ''' base-class insert, update and delete throw NotSupportedException. Mappings are replaced in
  ''' bulk through CRMMappingCollections.SaveSchoolMappingData.
  ''' </summary>
  Public NotInheritable Class CRMSchoolMappingItem
    Inherits EditableDataType

#Region " Fields "
    ' in DB these will be integers, Strings will remain open incase future integration with another type of CRM
    Private _schoolId As Integer
    Private _crmLocationId As String = ""
    Private _crmOrganizationId As String = ""
    ''' <summary>
    ''' -1 means no center; the setter accepts -1 and above.
    ''' </summary>
    Private _crmCenterId As Integer = -1

#End Region

#Region " Properties "
    ''' <summary>
    ''' The key is the school id, so each school has at most one mapping.
    ''' </summary>
    Public Overrides Property PrimaryKey As Integer
      Get
        Return Me.SchoolId
      End Get
      Set(value As Integer)
        Me.SchoolId = value
      End Set
    End Property

    ''' <summary>
    ''' Gets or sets the ID of the school
    ''' </summary>
    Public Property SchoolId As Integer
      Get
        Return Me._schoolId
      End Get
      Set(value As Integer)
        ' only if item changes
        If Not value.Equals(Me._schoolId) Then
          Me._schoolId = value
          ' flag property has changed
          Me.NotifyPropertyChanged("SchoolId")
          ' set new flag to false as this value must have come from the db
          Me.SetNewFlag(False)
        End If
      End Set
    End Property

    Public Property CRMLocationId As String
      Get
        Return _crmLocationId
      End Get
      Set(value As String)
        If value Is Nothing Then Throw New ArgumentNullException
        ' always Trim, Trim values returned from the users
        value = value.Trim()
        ' only if item changes
        If Not value.Equals(_crmLocationId) Then
          _crmLocationId = value
          Me.NotifyPropertyChanged("CRMLocationId")
        End If
      End Set
    End Property

    Public Property CRMOrganizationId As String
      Get
        Return _crmOrganizationId
      End Get
      Set(value As String)
        If value Is Nothing Then Throw New ArgumentNullException
        ' always Trim, Trim values returned from the users
        value = value.Trim()
        ' only if item changes
        If Not value.Equals(_crmOrganizationId) Then
          _crmOrganizationId = value
          Me.NotifyPropertyChanged("CRMOrganizationId")
        End If
      End Set
    End Property

    Public Property CRMCenterId As Integer
      Get
        Return _crmCenterId
      End Get
      Set(value As Integer)
        ' Values below -1 are rejected, leaving -1 as the no-center marker.
        If value < -1 Then Throw New ArgumentOutOfRangeException
        ' only if item changes
        If Not value.Equals(_crmCenterId) Then
          _crmCenterId = value
          Me.NotifyPropertyChanged("CRMCenterId")
        End If
      End Set
    End Property

#End Region

#Region " Methods "
    ''' <summary>
    ''' Insert the current instance to the database
    ''' </summary>
    Public Sub SpecialSave(existingTransaction As SqlClient.SqlTransaction)
      ' Joins existingTransaction and neither begins nor commits, so the caller decides whether
      ' the insert is kept. The Return still disposes the data layer on leaving the Using block.
      Using objDAL As New SqlDataAccessLayer
        objDAL.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
        objDAL.CommandType = CommandType.StoredProcedure
        objDAL.CommandText = "CRM_SchoolMapping_Insert"
        objDAL.AddParameter("@SchoolID", Me.SchoolId)
        objDAL.AddParameter("@CRMLocationsId", Me.CRMLocationId)
        objDAL.ExecuteNonQuery()

        Return
      End Using
    End Sub

    Protected Overrides Sub InternalDelete(existingTransaction As SqlClient.SqlTransaction)
      Throw New NotSupportedException
    End Sub

    Protected Overrides Sub InternalInsert(existingTransaction As SqlClient.SqlTransaction)
      Throw New NotSupportedException
    End Sub

    ''' <summary>
    ''' Populates the current instance with data from the database
    ''' </summary>
    Protected Overrides Sub InternalRead()
      Using objDAL As New SqlDataAccessLayer
        objDAL.CreateConnection(DatabaseHelper.ConnectionString)
        objDAL.CommandType = CommandType.StoredProcedure
        objDAL.CommandText = "CRM_SchoolMapping_Read"
        objDAL.AddParameter("@SchoolID", Me.SchoolId)
        Using dt As DataTable = objDAL.ExecuteDataTable

          ' The location id is replaced only when exactly one row comes back.
          If (dt IsNot Nothing AndAlso dt.Rows.Count = 1) Then
            CRMLocationId = CStr(dt.Rows(0).Item("CRMLocationsID"))
          End If
        End Using
      End Using
    End Sub

    Protected Overrides Sub InternalUpdate(existingTransaction As SqlClient.SqlTransaction)
      Throw New NotSupportedException
    End Sub

    ''' <summary>
    ''' Restores the school id, location id and loaded data only; the organization and center ids
    ''' keep their current values. Writing fields directly bypasses the setters, so no change
    ''' notification is raised and the new flag is not touched.
    ''' </summary>
    Protected Overrides Sub RestoreOriginalValues(obj As Object)
      If obj IsNot Nothing Then
        If Not TypeOf obj Is CRMSchoolMappingItem Then
          Throw New InvalidCastException
        End If

        Dim sourceItem As CRMSchoolMappingItem = DirectCast(obj, CRMSchoolMappingItem)
        ' save the ID regardless
        Me._schoolId = sourceItem._schoolId
        ' replace the original values
        Me._crmLocationId = sourceItem._crmLocationId
        ' replace the loaded data
        Me.StoreLoadedData(sourceItem._originallyLoadedData)
      End If
    End Sub

    ''' <summary>
    ''' Two mappings are equal when both school and location ids match. Comparing with another type
    ''' returns False.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      If obj Is Nothing Then
        Return False
      End If

      If Not TypeOf obj Is CRMSchoolMappingItem Then
        Return False
      End If

      Dim myObj As CRMSchoolMappingItem = DirectCast(obj, CRMSchoolMappingItem)
      Return (Me.SchoolId = myObj.SchoolId AndAlso Me.CRMLocationId = myObj.CRMLocationId)
    End Function
#End Region

  End Class
End Namespace
