Namespace Support.AR.Collections
    ''' <summary>
    ''' Holds only a shared loader, and the list it returns is a plain List rather than an editable
    ''' collection like the other loaders here.
    ''' </summary>
    Public Class AccountBriefReadOnlyItemList
        ''' <summary>
        ''' One item per returned row, in the procedure's order. A Nothing or empty table gives an
        ''' empty list.
        ''' </summary>
        Public Shared Function LoadAccountBriefReadOnlyList(ByVal schoolID As Integer) As List(Of AccountBriefReadOnlyItem)
            ' The list is created before the connection opens so it can still be returned after
            ' both Using blocks dispose the table and the data layer.
            Dim result As New List(Of AccountBriefReadOnlyItem)

            Using dal As New SqlDataAccessLayer

                dal.CreateConnection(DatabaseHelper.ConnectionString)

                dal.CommandType = CommandType.StoredProcedure
                dal.CommandText = "AR_Account_WithAllPayorNameBySchoolID"

                dal.AddParameter("@SchoolID", schoolID)

                Using dt As DataTable = dal.ExecuteDataTable

                    If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                        Dim temp As AccountBriefReadOnlyItem
                        For i As Integer = 0 To dt.Rows.Count - 1
                            temp = New AccountBriefReadOnlyItem
                            With temp
                                ' Every CInt, CStr and CBool here throws InvalidCastException on
                                ' DBNull, so one NULL in any mapped column aborts the whole load
                                ' and no partial list is returned.
                                .AccountId = CInt(dt.Rows(i)("AccountID"))
                                .SchoolId = CInt(dt.Rows(i)("SchoolID"))
                                .AccountKey = CStr(dt.Rows(i)("AccountKey"))
                                .IsHidden = CBool(dt.Rows(i)("IsHidden"))
                                ' CStr throws InvalidCastException on DBNull, so Comment and Alert
                                ' must never be NULL in the result.
                                .Comment = CStr(dt.Rows(i)("Comment"))
                                .Alert = CStr(dt.Rows(i)("Alert"))
                                ' Payor fields come from the PersonID and PersonName columns,
                                ' whose names differ from the properties they fill.
                                .PayorPersonID = CInt(dt.Rows(i)("PersonID"))
                                .PayorName = CStr(dt.Rows(i)("PersonName"))
                                ' SortOrder is only copied from the procedure's column and is not
                                ' used to reorder the list.
                                .SortOrder = CInt(dt.Rows(i)("SortOrder"))

                            End With
                            result.Add(temp)
                        Next
                    End If

                End Using

            End Using

            Return result
        End Function
    End Class
End Namespace
