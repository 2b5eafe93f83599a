' Builds lists of person addresses from the database and removes them again. Each of the three
' shared loaders opens its own connection through SqlDataAccessLayer and runs one stored
' procedure. It then copies every returned row into a new PersonAddress, in the order the rows
' come back. The loaders differ only in the procedure, its parameter and where PersonId comes
' from. Delete is the write path: it hands the caller's transaction to each item and empties the
' list afterwards, so commit or rollback stays with the caller.
Imports System.Data.SqlClient
Imports TelmeTia.Support.Base.Generics

Namespace Support.Collections
    Public NotInheritable Class PersonAddressCollection
        Inherits EditableCollection(Of PersonAddress)

        ''' <summary>
        ''' Each item is deleted inside the given transaction; if one throws, the loop stops, later
        ''' items are not deleted and the list is not cleared.
        ''' </summary>
        Public Overrides Sub Delete(ByVal existingTransaction As SqlTransaction)
            For Each item As PersonAddress In Items
                item.Delete(existingTransaction)
            Next
            ' Clearing only after the loop keeps Items unchanged while it is being enumerated;
            ' afterwards the collection no longer holds the deleted addresses.
            Clear()
        End Sub

        ''' <summary>
        ''' Returns an empty collection rather than Nothing when the procedure returns no rows for
        ''' the person.
        ''' </summary>
        Public Shared Function Load(ByVal personId As Integer) As PersonAddressCollection
            Dim c As New PersonAddressCollection()
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString)
                dal.Command.CommandType = CommandType.StoredProcedure
                dal.Command.CommandText = "G_PersonAddress_GetInfoListDetail_ByPersonID"
                dal.AddParameter("@PersonID", personId)

                ' The table is disposed when the loop ends; every column is cast directly with no
                ' NULL check, so a NULL in any of them throws InvalidCastException and aborts the
                ' whole load.
                Using dt As DataTable = dal.ExecuteDataTable
                    Dim obj As PersonAddress
                    For i As Integer = 0 To dt.Rows.Count - 1
                        obj = New PersonAddress
                        obj.AddressId = CType(dt.Rows(i)("AddressID"), Integer)
                        ' PersonId is taken from the argument rather than the row, since the
                        ' procedure is filtered by that value; no PersonID column is read here.
                        obj.PersonId = personId
                        obj.Address1 = CType(dt.Rows(i)("Address1"), String)
                        obj.Address2 = CType(dt.Rows(i)("Address2"), String)
                        obj.City = CType(dt.Rows(i)("City"), String)
                        obj.Region = CType(dt.Rows(i)("Region"), String)
                        obj.PostalCode = CType(dt.Rows(i)("PostalCode"), String)
                        obj.IsMailing = CType(dt.Rows(i)("isMailing"), Boolean)
                        obj.IsPrimaryPhysical = CType(dt.Rows(i)("isPrimaryPhysical"), Boolean)
                        obj.Comment = CType(dt.Rows(i)("Comment"), String)
                        obj.SortOrder = CType(dt.Rows(i)("SortOrder"), Integer)
                        c.Add(obj)
                    Next
                End Using
            End Using

            Return c
        End Function


        ''' <summary>
        ''' Same row mapping as Load, but rows are selected by account, so the addresses returned
        ''' may belong to different people.
        ''' </summary>
        Public Shared Function LoadAccountPrimaryPayorAddresses(ByVal accountId As Integer) As PersonAddressCollection
            Dim c As New PersonAddressCollection()
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString)
                dal.Command.CommandType = CommandType.StoredProcedure
                dal.Command.CommandText = "G_PersonAddress_GetInfoListDetail_ByAccountPrimaryPayor"
                dal.AddParameter("@AccountID", accountId)

                Using dt As DataTable = dal.ExecuteDataTable
                    Dim obj As PersonAddress
                    For i As Integer = 0 To dt.Rows.Count - 1
                        obj = New PersonAddress
                        obj.AddressId = CType(dt.Rows(i)("AddressID"), Integer)
                        ' Here PersonId must come from each row, because the results are keyed by
                        ' account rather than by one person.
                        obj.PersonId = CType(dt.Rows(i)("PersonID"), Integer)
                        obj.Address1 = CType(dt.Rows(i)("Address1"), String)
                        obj.Address2 = CType(dt.Rows(i)("Address2"), String)
                        obj.City = CType(dt.Rows(i)("City"), String)
                        obj.Region = CType(dt.Rows(i)("Region"), String)
                        obj.PostalCode = CType(dt.Rows(i)("PostalCode"), String)
                        obj.IsMailing = CType(dt.Rows(i)("isMailing"), Boolean)
                        obj.IsPrimaryPhysical = CType(dt.Rows(i)("isPrimaryPhysical"), Boolean)
                        obj.Comment = CType(dt.Rows(i)("Comment"), String)
                        obj.SortOrder = CType(dt.Rows(i)("SortOrder"), Integer)
                        c.Add(obj)
                    Next
                End Using
            End Using

            Return c
        End Function

        ''' <summary>
        ''' No parameter is passed, so every row the procedure returns is loaded; the same NULL rule
        ''' as Load applies to each column.
        ''' </summary>
        Public Shared Function LoadAll() As PersonAddressCollection
            Dim c As New PersonAddressCollection()
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString)
                dal.Command.CommandType = CommandType.StoredProcedure
                dal.Command.CommandText = "G_PersonAddress_GetAll"

                Using dt As DataTable = dal.ExecuteDataTable
                    Dim obj As PersonAddress
                    For i As Integer = 0 To dt.Rows.Count - 1
                        obj = New PersonAddress
                        obj.AddressId = CType(dt.Rows(i)("AddressID"), Integer)
                        obj.PersonId = CType(dt.Rows(i)("PersonID"), Integer)
                        obj.Address1 = CType(dt.Rows(i)("Address1"), String)
                        obj.Address2 = CType(dt.Rows(i)("Address2"), String)
                        obj.City = CType(dt.Rows(i)("City"), String)
                        obj.Region = CType(dt.Rows(i)("Region"), String)
                        obj.PostalCode = CType(dt.Rows(i)("PostalCode"), String)
                        obj.IsMailing = CType(dt.Rows(i)("isMailing"), Boolean)
                        obj.IsPrimaryPhysical = CType(dt.Rows(i)("isPrimaryPhysical"), Boolean)
                        obj.Comment = CType(dt.Rows(i)("Comment"), String)
                        obj.SortOrder = CType(dt.Rows(i)("SortOrder"), Integer)
                        c.Add(obj)
                    Next
                End Using
            End Using

            Return c
        End Function


    End Class
End Namespace
