Imports TelmeTia.CRMData
Imports TelmeTia.Support.Base
Imports TelmeTia.Support.Base.Generics

Namespace Support.TelmeTia.Collections
    Public NotInheritable Class CRMMappingCollections
        Inherits EditableCollection(Of CRMSchoolMappingItem)

        ''' <summary>
        ''' Returns every school, mapped or not. Reading has a side effect: for each school whose
        ''' location matches a cached center, the center and organization ids are also written
        ''' through CRMCredentialManager.
        ''' </summary>
        Public Shared Function LoadAllSchoolMappingItemsIncludeUnmappedSchools() As CRMMappingCollections
            Dim crmSchoolMappingItems As New CRMMappingCollections()
            Using objDAL As New SqlDataAccessLayer
                'connect to the database
                objDAL.CreateConnection(DatabaseHelper.ConnectionString)
                objDAL.CommandType = CommandType.StoredProcedure
                objDAL.CommandText = "CRM_ReadAllSchoolsWithCRMMapping"
                Using dt As DataTable = objDAL.ExecuteDataTable
                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim item As New CRMSchoolMappingItem()
                        item.SchoolId = CInt(dt.Rows(i).Item("SchoolID"))
                        item.CRMLocationId = CStr(dt.Rows(i).Item("CRMLocationID"))
                        If CRMCenterList.CRMCenters IsNot Nothing Then
                            Dim center As CRMCenter = CRMCenterList.CRMCenters.Find(Function(p) p.CRMLocationId = item.CRMLocationId)
                            If center IsNot Nothing Then
                                item.CRMOrganizationId = center.OrganizationId.ToString()
                                item.CRMCenterId = center.Id
                                ' This runs once per matched row on every load, not only when
                                ' values change.
                                CRMCredentialManager.InsertUpdateCenterValues(item.SchoolId, item.CRMLocationId, center.Id, center.OrganizationId.ToString())
                            End If
                        End If
                        crmSchoolMappingItems.Add(item)
                    Next
                End Using
            End Using
            Return crmSchoolMappingItems
        End Function

        ''' <summary>
        ''' Replaces all school mappings. Every mapping is deleted first, then only items with a
        ''' location id are inserted. Schools with an empty id end up unmapped. Center values are
        ''' refreshed for each saved mapping, and centers are fetched from the service when the
        ''' cache lacks them.
        ''' </summary>
        Public Shared Sub SaveSchoolMappingData(ByVal crmMappings As CRMMappingCollections, ByVal userId As Integer)
            Using objDAL As New SqlDataAccessLayer
                objDAL.CreateConnection(DatabaseHelper.ConnectionString)
                objDAL.BeginTransaction()
                objDAL.CommandType = CommandType.StoredProcedure
                ' The delete must come before the inserts; run afterwards, it would remove the
                ' rows just inserted.
                objDAL.CommandText = "CRM_SchoolMapping_DeleteAll"
                objDAL.ExecuteNonQuery()
                For Each mappingItem As CRMSchoolMappingItem In crmMappings
                    ' only save those that have been given a CRMLocationID
                    If String.Compare(mappingItem.CRMLocationId, "", False) <> 0 Then
                        ' The insert joins this transaction, so nothing is kept unless the commit
                        ' below is reached.
                        mappingItem.SpecialSave(objDAL.Transaction)
                        If CRMCenterList.CRMCenters IsNot Nothing Then
                            Dim center As CRMData.CRMCenter = CRMCenterList.CRMCenters.Find(Function(p) p.CRMLocationId = mappingItem.CRMLocationId)

                            If center IsNot Nothing Then
                                CRMCredentialManager.InsertUpdateCenterValues(mappingItem.SchoolId, mappingItem.CRMLocationId, center.Id, center.OrganizationId.ToString())
                            Else
                                ' don't think there is every going to be a time when this needs to be updated but putting the code in here case a bug causes it
                                CRMCenterList.CRMCenters = GetCRMCenters(mappingItem.CRMLocationId, mappingItem.SchoolId, userId)
                                ' The fetch can return Nothing, so the lookup is guarded.
                                If CRMCenterList.CRMCenters IsNot Nothing Then center = CRMCenterList.CRMCenters.Find(Function(p) p.CRMLocationId = mappingItem.CRMLocationId)
                                If center IsNot Nothing Then
                                    CRMCredentialManager.InsertUpdateCenterValues(mappingItem.SchoolId, mappingItem.CRMLocationId, center.Id, center.OrganizationId.ToString())
                                End If

                            End If
                        Else
                            ' With no cache, the centers are fetched here. The result becomes the
                            ' cache, so later items take the branch above.
                            CRMCenterList.CRMCenters = GetCRMCenters(mappingItem.CRMLocationId, mappingItem.SchoolId, userId)
                            Dim center As CRMData.CRMCenter = CRMCenterList.CRMCenters.Find(Function(p) p.CRMLocationId = mappingItem.CRMLocationId)
                            If center IsNot Nothing Then
                                CRMCredentialManager.InsertUpdateCenterValues(mappingItem.SchoolId, mappingItem.CRMLocationId, center.Id, center.OrganizationId.ToString())
                            End If
                        End If
                    End If
                Next

                objDAL.CommitTransaction()
            End Using
        End Sub

        ' this is implmented slightly differently in other places but when called from siteconfig mapping screen then they have already downloaded the centers into their screen so they may not require this call here
        ' for a download or if it was from the automated service/normal sync then they don't check for mapping so make another call here to get the centers and decide which to map on save of ALL to CRM
        ' the download if automated service would have occured before this if this method is called automatically
        Private Shared Function GetCRMCenters(ByVal crmLocationId As String, ByVal schoolId As Integer, ByVal userId As Integer) As List(Of CRMData.CRMCenter)
            ' Fetches centers for one location through the sync service. Any failure, including
            ' failed authentication, is rethrown as a new Exception. Its message adds school and
            ' location details, but the original exception is not attached as the inner one.
            Dim crmCenters As List(Of CRMData.CRMCenter) = Nothing
            Try
                Using service As New CRMSyncService(DatabaseHelper.ConnectionString, userId, "", "")
                    If service.Authenticated Then
                        crmCenters = service.GetCenters(crmLocationId)
                    Else
                        Throw New Exception(String.Format("CRM Sync Service: GetCRMCenters is unable to authenticate with {0}. Contact {1} Support to resolve this.", "TelmeTia", "TelmeTia"))
                    End If
                End Using
            Catch ex As Exception
                Dim additionalInfo As String = ErrorHelper.GetAdditionalInfo(schoolId, crmLocationId, String.Empty, String.Empty, -1)
                Throw New Exception(String.Format("An Error Occurred in CRMMappingCollections.vb: {0}{1}{2}", ex.Message, Environment.NewLine, additionalInfo))
            End Try
            ' remove any centers from the list with out required data
            If crmCenters IsNot Nothing Then
                ' Walks backwards so that RemoveAt does not skip the element following each
                ' removed one. A Nothing result is returned unchanged.
                For i As Integer = crmCenters.Count - 1 To 0 Step -1
                    If String.IsNullOrEmpty(crmCenters(i).CRMLocationId) OrElse String.IsNullOrEmpty(crmCenters(i).Name) Then crmCenters.RemoveAt(i)
                Next
            End If
            Return crmCenters
        End Function

    End Class
End Namespace
