' Blanks the stored CRM integration ID on the default option named "CRMOrganizationID". It does
' this only when that option exists and has a non-empty value, so calling it again when the value
' is already blank does nothing.
Namespace Support.TelmeTia
    Public NotInheritable Class CRMHelperMethods

        Public Shared Sub ClearCRMIntegrationID()
            Dim objDefault As OptionsDefault = OptionsDefault.LoadDefaultOption_ByDescription("CRMOrganizationID", True)
            If (objDefault IsNot Nothing AndAlso objDefault.Value <> "") Then
                Using objDAL As New Support.SqlDataAccessLayer
                    objDAL.CreateConnection(DatabaseHelper.ConnectionString)
                    objDAL.CommandType = CommandType.StoredProcedure
                    objDAL.CommandText = "CRM_UpdateCRMIntegrationID"
                    objDAL.AddParameter("@OptionsDefaultID", objDefault.OptionsDefaultId)
                    ' An empty string is written as the new integration ID, and the option is
                    ' identified by its OptionsDefaultId.
                    objDAL.AddParameter("@IntegrationID", "")
                    objDAL.ExecuteNonQuery()
                End Using

            End If


        End Sub
    End Class
End Namespace
