' Represents one CRM location identified by a string ID, with its name and organisation ID. It
' reads and writes the location through stored procedures. DeleteLocationWithSchoolMapping and
' SaveLocation run on a data layer and transaction owned by the caller, so many items can share
' one batch. Delete, Insert, Update and Read each open their own connection, and the first three
' also begin and commit their own transaction.
Imports TelmeTia.Support

Namespace Support.TelmeTia
    Public NotInheritable Class CRMLocationItem
        Private _crmLocationId As String
        Private _crmLocationName As String
        Private _crmOrganizationId As String

        Public Property CRMLocationId As String
            Get
                Return _crmLocationId
            End Get
            Set(value As String)
                ' Every setter rejects Nothing and trims the value, so a value of "  A1 " is
                ' stored as "A1".
                If value Is Nothing Then Throw New ArgumentNullException()
                value = value.Trim()
                If Not value.Equals(_crmLocationId) Then _crmLocationId = value
            End Set
        End Property
        Public Property CRMLocationName As String
            Get
                Return _crmLocationName
            End Get
            Set(value As String)
                If value Is Nothing Then Throw New ArgumentNullException()
                value = value.Trim()
                If Not value.Equals(_crmLocationName) Then _crmLocationName = value
            End Set
        End Property

        ''' <summary>
        ''' The organisation ID is kept in memory only; none of the database methods below send it.
        ''' </summary>
        Public Property CRMOrganizationId As String
            Get
                Return _crmOrganizationId
            End Get
            Set(value As String)
                If value Is Nothing Then Throw New ArgumentNullException()
                value = value.Trim()
                If Not value.Equals(_crmOrganizationId) Then _crmOrganizationId = value
            End Set
        End Property

        Public Sub DeleteLocationWithSchoolMapping(objDAL As SqlDataAccessLayer)
            ' with delete location need to delete all references in school mapping
            objDAL.CommandType = CommandType.StoredProcedure
            objDAL.CommandText = "CRM_Locations_DeleteAndSchoolMapping"
            ' Parameters are cleared first because the caller reuses the same data layer for
            ' several items, and otherwise the previous item's parameters would still be attached.
            objDAL.Parameters.Clear()
            objDAL.AddParameter("@CRMLocationsID", CRMLocationId)
            ' A result of zero affected rows raises DBConcurrencyException, which makes the
            ' caller's batch roll back.
            If objDAL.ExecuteNonQuery() = 0 Then Throw New Data.DBConcurrencyException()
        End Sub

        Public Sub SaveLocation(objDAL As SqlDataAccessLayer)
            objDAL.CommandType = CommandType.StoredProcedure
            objDAL.CommandText = "CRM_Locations_Save"
            objDAL.Parameters.Clear()
            objDAL.AddParameter("@CRMLocationsID", CRMLocationId)
            objDAL.AddParameter("@CRMLocationName", CRMLocationName)
            If objDAL.ExecuteNonQuery() = 0 Then Throw New Data.DBConcurrencyException()
        End Sub

        Public Overloads Sub Delete(existingTransaction As SqlClient.SqlTransaction)
            Using objDAL As New SqlDataAccessLayer
                objDAL.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
                objDAL.CommandType = CommandType.StoredProcedure
                objDAL.CommandText = "CRM_Locations_Delete"
                objDAL.AddParameter("@CRMLocationsID", CRMLocationId)
                ' The row-count check runs before CommitTransaction, so a delete that matches
                ' nothing throws and never reaches the commit.
                objDAL.BeginTransaction()
                If objDAL.ExecuteNonQuery = 0 Then Throw New Data.DBConcurrencyException()
                objDAL.CommitTransaction()
            End Using
        End Sub

        Public Overloads Sub Insert(existingTransaction As SqlClient.SqlTransaction)
            Using objDAL As New SqlDataAccessLayer
                objDAL.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
                objDAL.CommandType = CommandType.StoredProcedure
                objDAL.CommandText = "CRM_Locations_Insert"
                objDAL.AddParameter("@CRMLocationName", CRMLocationName)
                objDAL.AddParameter("@CRMLocationsID", CRMLocationId)
                objDAL.BeginTransaction()
                ' The scalar result is discarded, and no row count is checked here.
                objDAL.ExecuteScalar()
                objDAL.CommitTransaction()
            End Using
        End Sub


        Public Sub Read()
            Using objDAL As New SqlDataAccessLayer
                objDAL.CreateConnection(DatabaseHelper.ConnectionString)
                objDAL.CommandType = CommandType.StoredProcedure
                objDAL.CommandText = "CRM_Locations_Read"
                objDAL.AddParameter("@CRMLocationsID", CRMLocationId)
                Using dt As DataTable = objDAL.ExecuteDataTable
                    ' The name is overwritten only when exactly one row comes back; with zero rows
                    ' or several, the current name is left unchanged.
                    If (dt IsNot Nothing AndAlso dt.Rows.Count = 1) Then
                        CRMLocationName = CStr(dt.Rows(0).Item("CRMLocationName"))
                    End If
                End Using
            End Using
        End Sub

        Public Overloads Sub Update(existingTransaction As SqlClient.SqlTransaction)
            Using objDAL As New SqlDataAccessLayer
                objDAL.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)
                objDAL.CommandType = CommandType.StoredProcedure
                objDAL.CommandText = "CRM_Locations_Update"
                objDAL.AddParameter("@CRMLocationsId", CRMLocationId)
                objDAL.AddParameter("@CRMLocationName", CRMLocationName)
                objDAL.BeginTransaction()
                ' Unlike Delete, an update that affects no rows raises no error.
                objDAL.ExecuteNonQuery()
                objDAL.CommitTransaction()
            End Using
        End Sub
    End Class
End Namespace
