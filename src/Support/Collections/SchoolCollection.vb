' Loads every school in one stored-procedure call and turns each row into a School that has
' StoreLoadedData called on it before it is added. Logos are fetched only when includeLogos is
' True. That flag goes both to the procedure and to the row loop, so the Logo column is read only
' when it was asked for.
Imports TelmeTia.Support.Base.Generics
Imports TelmeTia.Support

Namespace Support.Collections
    Public NotInheritable Class SchoolCollection
        Inherits EditableCollection(Of School)

        ''' <summary>
        ''' Always returns a collection, never Nothing; with the default False, Logo is left unset
        ''' on every School.
        ''' </summary>
        Public Shared Function LoadAll(Optional ByVal includeLogos As Boolean = False) As SchoolCollection
            Dim c As New SchoolCollection
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString, Nothing)
                dal.Command.CommandType = CommandType.StoredProcedure
                dal.Command.CommandText = "G_Schools_GetInfoDetailAll"

                dal.AddParameter("@IncludeLogos", includeLogos)

                Using dt As DataTable = dal.ExecuteDataTable
                    ' A Nothing table jumps past both Using blocks to ExitMethod; leaving through
                    ' GoTo still disposes dal, and the empty collection is returned.
                    If dt Is Nothing Then
                        GoTo ExitMethod
                    End If
                    Dim obj As School
                    For i As Integer = 0 To dt.Rows.Count - 1
                        obj = New School
                        ' These columns go through CType, CInt or CStr with no NULL check, so a
                        ' NULL in any of them throws and stops the load; only Logo is guarded.
                        obj.RegionId = CType(dt.Rows(i)("regionId"), Integer)
                        obj.SchoolId = CInt(dt.Rows(i)("SchoolID"))
                        obj.Code = CStr(dt.Rows(i)("Code"))
                        obj.Director = CStr(dt.Rows(i)("Director"))
                        obj.EmailAddress = CStr(dt.Rows(i)("EmailAddress"))
                        obj.SchoolName = CStr(dt.Rows(i)("SchoolName"))
                        obj.Address1 = CStr(dt.Rows(i)("Address1"))
                        obj.Address2 = CStr(dt.Rows(i)("Address2"))
                        obj.City = CStr(dt.Rows(i)("City"))
                        obj.Region = CStr(dt.Rows(i)("Region"))
                        obj.PostalCode = CStr(dt.Rows(i)("PostalCode"))
                        obj.AreaCode1 = CStr(dt.Rows(i)("AreaCode1"))
                        obj.PhoneNumber1 = CStr(dt.Rows(i)("PhoneNumber1"))
                        obj.AreaCode2 = CStr(dt.Rows(i)("AreaCode2"))
                        obj.PhoneNumber2 = CStr(dt.Rows(i)("PhoneNumber2"))
                        obj.AreaCodeFax = CStr(dt.Rows(i)("AreaCodeFax"))
                        obj.FaxNumber = CStr(dt.Rows(i)("FaxNumber"))
                        obj.SortOrder = CInt(dt.Rows(i)("SortOrder"))
                        obj.MTMealIDs = CType(dt.Rows(i)("MTMealIDs"), String)
                        obj.MTMealAbbs = CType(dt.Rows(i)("MTMealAbbs"), String)
                        If includeLogos Then
                            ' Casting DBNull to Byte() would throw, so a NULL logo simply leaves
                            ' Logo unset.
                            If Not dt.Rows(i).IsNull("Logo") Then
                                obj.Logo = CType(dt.Rows(i)("Logo"), Byte())
                            End If
                        End If
                        ' Called only after all fields are assigned, so whatever it records
                        ' reflects the complete row.
                        obj.StoreLoadedData()
                        c.Add(obj)
                    Next
                End Using
            End Using
ExitMethod:
            Return c
        End Function

    End Class
End Namespace
