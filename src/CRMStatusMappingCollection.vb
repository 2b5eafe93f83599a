' Reads every status mapping row through the CRM_StatusMapping_ReadAll stored procedure and turns
' each row into a CRMStatusMappingItem. It returns them either as an editable collection or as a
' plain list. SaveAllStatuses writes back only the items whose dirty or new flag is set. Both
' loaders map the same five columns in the same way, so a column change has to be made in both.
Imports TelmeTia.Support.Base
Imports TelmeTia.Support

Public Class CRMStatusMappingCollection
    Inherits Base.Generics.EditableCollection(Of CRMStatusMappingItem)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Each row becomes one item, and an empty result gives an empty collection. CType throws
    ''' InvalidCastException on a DBNull, so every one of the five columns must come back non-null.
    ''' </summary>
    Public Shared Function LoadAllCRMStatusMappingItems() As CRMStatusMappingCollection

        Dim colAllCRMStatusMappings As New CRMStatusMappingCollection

        ' Get the mapping 
        Using oSDAL As New SqlDataAccessLayer
            oSDAL.CreateConnection(DatabaseHelper.ConnectionString)
            oSDAL.CommandType = CommandType.StoredProcedure
            oSDAL.CommandText = "CRM_StatusMapping_ReadAll"
            Using oDT As DataTable = oSDAL.ExecuteDataTable
                Dim oMapping As CRMStatusMappingItem
                For iCounter = 0 To oDT.Rows.Count - 1
                    oMapping = New CRMStatusMappingItem
                    ' Any id other than -1 clears the item's new flag in its setter, so loaded
                    ' rows are saved as updates, not inserts.
                    oMapping.CRMStatusMappingId = CType(oDT.Rows(iCounter)("CRMStatusMappingId"), Integer)
                    oMapping.EnrollmentStatusTID = CType(oDT.Rows(iCounter)("EnrollmentStatusTID"), Integer)
                    oMapping.ZalnevelEnrollmentStatus = CType(oDT.Rows(iCounter)("ZalnevelEnrollmentStatus"), String)
                    oMapping.CRMStatusId = CType(oDT.Rows(iCounter)("CRMStatusId"), Integer)
                    oMapping.CRMReasonId = CType(oDT.Rows(iCounter)("CRMReasonId"), Integer)
                    colAllCRMStatusMappings.Add(oMapping)
                Next
            End Using
        End Using

        Return colAllCRMStatusMappings
    End Function

    Public Shared Function SaveAllStatuses(CurrentCRMStatusMappingCollection As CRMStatusMappingCollection) As Boolean
        ' Items that are neither dirty nor new are skipped. No transaction spans the loop, so if
        ' one Save throws, the items already saved stay saved and the rest are not tried.
        For Each stat As CRMStatusMappingItem In CurrentCRMStatusMappingCollection.Where(Function(x) x.IsDirty Or x.IsNew)
            stat.Save()
        Next
        ' The result is True whenever the loop finishes. Failures reach the caller as exceptions,
        ' never as False.
        Return True
    End Function
    'This version does not contain the Status and Reason strings and is currently used by the Batch Update Service. 
    Public Shared Function LoadAllCRMStatusMappingItems_NoText() As List(Of CRMStatusMappingItem)

        ' Builds the same items from the same procedure and column mapping as
        ' LoadAllCRMStatusMappingItems, but returns them in a List instead of the editable
        ' collection.
        Dim colAllCRMStatusMappings As New List(Of CRMStatusMappingItem)

        ' Get the mapping 
        Using oSDAL As New SqlDataAccessLayer
            oSDAL.CreateConnection(DatabaseHelper.ConnectionString)
            oSDAL.CommandType = CommandType.StoredProcedure
            oSDAL.CommandText = "CRM_StatusMapping_ReadAll"
            Using oDT As DataTable = oSDAL.ExecuteDataTable
                Dim oMapping As CRMStatusMappingItem
                For iCounter = 0 To oDT.Rows.Count - 1
                    oMapping = New CRMStatusMappingItem
                    oMapping.CRMStatusMappingId = CType(oDT.Rows(iCounter)("CRMStatusMappingId"), Integer)
                    oMapping.EnrollmentStatusTID = CType(oDT.Rows(iCounter)("EnrollmentStatusTID"), Integer)
                    oMapping.ZalnevelEnrollmentStatus = CType(oDT.Rows(iCounter)("ZalnevelEnrollmentStatus"), String)
                    oMapping.CRMStatusId = CType(oDT.Rows(iCounter)("CRMStatusId"), Integer)
                    oMapping.CRMReasonId = CType(oDT.Rows(iCounter)("CRMReasonId"), Integer)
                    colAllCRMStatusMappings.Add(oMapping)
                Next
            End Using
        End Using

        Return colAllCRMStatusMappings
    End Function

End Class
