Imports TelmeTia.Support.Base.Generics

Namespace Support.AR.Collections
    Public NotInheritable Class ClassroomCollection
        Inherits EditableCollection(Of Classroom)

        ''' <summary>
        ''' These Shared fields exist once per application domain, so every caller and thread sees
        ''' the same two dictionaries and the same LoadedSchoolID, which starts at 0.
        ''' </summary>
        Public Shared PersonColl As New Dictionary(Of Integer, Person)
        Public Shared ChildColl As New Dictionary(Of Integer, ChildSchool)
        Public Shared LoadedSchoolID As Integer = 0

        ''' <summary>
        ''' Maps each row of the procedure's result to a Classroom in the procedure's order,
        ''' dropping rows whose isActive is False unless includeInactive is True.
        ''' </summary>
        Public Shared Function LoadBySchoolID(ByVal schoolID As Integer, ByVal Optional includeInactive As Boolean = False) As ClassroomCollection
            Dim result As New ClassroomCollection

            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString)

                dal.CommandType = CommandType.StoredProcedure
                dal.CommandText = "AR_Classroom_GetAllInfoBySchoolID"

                dal.AddParameter("@SchoolID", schoolID)

                ' No Nothing check is made here, so ExecuteDataTable must return a table, and zero
                ' rows leave the loop unrun.
                Using dt As DataTable = dal.ExecuteDataTable
                    Dim temp As Classroom
                    ' Example: with includeInactive False and isActive values True, False, True,
                    ' the first and third rows become Classrooms at positions 0 and 1.
                    For i As Integer = 0 To dt.Rows.Count - 1
                        ' Or evaluates both sides, so isActive is cast on every row even with
                        ' includeInactive; a NULL there throws.
                        If ((includeInactive = True) Or (CType((dt.Rows(i)("isActive")), Boolean) = True)) Then
                            temp = New Classroom
                            temp.WorkAreaId = CType(dt.Rows(i)("WorkAreaID"), Integer)
                            temp.ClassroomName = CType(dt.Rows(i)("WorkAreaName"), String)
                            ' Each CType here throws InvalidCastException on DBNull, so every
                            ' mapped column must be non-NULL for any row that passes the filter.
                            temp.ChildTeacherRatio = CType(dt.Rows(i)("ChildTeacherRatio"), Decimal)
                            temp.MaxChildren = CType(dt.Rows(i)("MaxChildren"), Integer)
                            temp.TotalInMinutes = CType(dt.Rows(i)("InMinute"), Integer)
                            ' An OutMinute of 0 becomes 1440 through the setter.
                            temp.TotalOutMinutes = CType(dt.Rows(i)("OutMinute"), Integer)
                            ' The classroom's SortOrder comes from the ClassroomSortOrder column,
                            ' and rows are not reordered by it.
                            temp.SortOrder = CType(dt.Rows(i)("ClassroomSortOrder"), Integer)
                            result.Add(temp)
                        End If
                    Next
                End Using
            End Using

            Return result
        End Function

        ''' <summary>
        ''' Same procedure and mapping as LoadBySchoolID. OrElse skips reading isActive when
        ''' includeInactive is True.
        ''' </summary>
        Public Shared Function LoadBySchoolIDNew(ByVal schoolID As Integer, ByVal Optional includeInactive As Boolean = False) As ClassroomCollection
            Dim result As New ClassroomCollection

            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString)

                dal.CommandType = CommandType.StoredProcedure
                dal.CommandText = "AR_Classroom_GetAllInfoBySchoolID"

                dal.AddParameter("@SchoolID", schoolID)

                Using dt As DataTable = dal.ExecuteDataTable
                    ' An empty table returns an empty collection.
                    If dt.Rows.Count > 0 Then
                        Dim temp As Classroom
                        For i As Integer = 0 To dt.Rows.Count - 1
                            ' Example: with includeInactive True, a row whose isActive is NULL is
                            ' kept without isActive being read, but with includeInactive False the
                            ' same row throws InvalidCastException.
                            If ((includeInactive = True) OrElse (CType((dt.Rows(i)("isActive")), Boolean) = True)) Then
                                temp = New Classroom
                                ' Rows that pass the filter are mapped column for column as in
                                ' LoadBySchoolID, except that SortOrder is set before the minute
                                ' fields.
                                temp.WorkAreaId = CType(dt.Rows(i)("WorkAreaID"), Integer)
                                temp.ClassroomName = CType(dt.Rows(i)("WorkAreaName"), String)
                                temp.ChildTeacherRatio = CType(dt.Rows(i)("ChildTeacherRatio"), Decimal)
                                temp.MaxChildren = CType(dt.Rows(i)("MaxChildren"), Integer)
                                temp.SortOrder = CType(dt.Rows(i)("ClassroomSortOrder"), Integer)
                                temp.TotalInMinutes = CType(dt.Rows(i)("InMinute"), Integer)
                                temp.TotalOutMinutes = CType(dt.Rows(i)("OutMinute"), Integer)
                                result.Add(temp)
                            End If
                        Next
                    End If
                End Using
            End Using

            ' Callers get a new ClassroomCollection on every call, and no result is stored in the
            ' Shared fields above.
            Return result
        End Function
    End Class
End Namespace
