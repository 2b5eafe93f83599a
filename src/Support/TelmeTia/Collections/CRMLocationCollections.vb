' Reads all CRM locations into a bindable list and fills each one's organisation ID from the
' cached CRMCenterList.CRMCenters when a center matches. It also syncs the database after a
' download, using one shared transaction. Locations that are present locally but not in the
' downloaded set are deleted, and then every downloaded location is saved. Any failure rolls back
' the whole sync.
Imports System.ComponentModel
Imports TelmeTia.Support.Base
Imports TelmeTia.Support.TelmeTia

Namespace Support.TelmeTia.Collections

    Public NotInheritable Class CRMLocationCollections

        Public Shared Function LoadAllCRMLocationItems() As BindingList(Of CRMLocationItem)
            Dim crmLocations As New BindingList(Of CRMLocationItem)
            Using objDAL As New SqlDataAccessLayer
                'connect to the database
                objDAL.CreateConnection(DatabaseHelper.ConnectionString)
                objDAL.CommandType = CommandType.StoredProcedure
                objDAL.CommandText = "CRM_Locations_ReadAll"
                'load data
                Using dt As DataTable = objDAL.ExecuteDataTable
                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim item As New CRMLocationItem()
                        item.CRMLocationId = CStr(dt.Rows(i).Item("CRMLocationsID"))
                        item.CRMLocationName = CStr(dt.Rows(i).Item("CRMLocationName"))
                        ' The center cache may be Nothing, in which case CRMOrganizationId stays
                        ' unset.
                        If CRMCenterList.CRMCenters IsNot Nothing Then
                            Dim center As CRMData.CRMCenter = CRMCenterList.CRMCenters.Find(Function(p) p.CRMLocationId = item.CRMLocationId)
                            If center IsNot Nothing Then item.CRMOrganizationId = center.OrganizationId.ToString()
                        End If
                        ' Rows whose ID or name is blank are skipped, and a database null in
                        ' either column throws in the CStr conversion or the setter.
                        If item.CRMLocationId.Trim.Length <> 0 AndAlso item.CRMLocationName.Trim.Length <> 0 Then crmLocations.Add(item)
                    Next
                End Using
            End Using
            Return crmLocations
        End Function

        Public Shared Sub LoadUpdateCRMLocationsAfterDownload(ByVal currentCRMLocationList As BindingList(Of CRMLocationItem), ByVal dictCRMLocations As Dictionary(Of String, CRMLocationItem))
            Dim objDAL As New SqlDataAccessLayer
            Try
                objDAL.CreateConnection(DatabaseHelper.ConnectionString)
                objDAL.BeginTransaction()
                For Each crmLocationItem As CRMLocationItem In currentCRMLocationList
                    ' Deletes only those locations missing from the download. A blank ID is
                    ' excluded, so a blank entry in the current list is never used to delete.
                    If dictCRMLocations.ContainsKey(crmLocationItem.CRMLocationId) = False AndAlso String.Compare(crmLocationItem.CRMLocationId.Trim(), "", False) <> 0 Then
                        crmLocationItem.DeleteLocationWithSchoolMapping(objDAL)
                    End If
                Next
                ' Every downloaded location is saved after the deletes, so both steps share the
                ' open transaction.
                For Each kvp As KeyValuePair(Of String, CRMLocationItem) In dictCRMLocations
                    kvp.Value.SaveLocation(objDAL)
                Next
                objDAL.CommitTransaction()
            Catch Ex As Exception
                ' Rolls back the deletes and saves together, then rethrows the original exception
                ' to the caller.
                objDAL.RollbackTransaction()
                Throw
            Finally
                If objDAL IsNot Nothing Then
                    ' Closes the connection only if it is still open.
                    If objDAL.Connection.State = ConnectionState.Open Then objDAL.Connection.Close()
                End If
            End Try
        End Sub

    End Class

End Namespace
