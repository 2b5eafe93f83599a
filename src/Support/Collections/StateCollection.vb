' Reads the rows of the G_StateList_Load_All_Active procedure into State objects, one per row,
' calling StoreLoadedData on each before adding it to the collection.
Imports System.Data.SqlClient
Imports TelmeTia.Support.Base.Generics

Namespace Support.Collections
    Public NotInheritable Class StateCollection
        Inherits EditableCollection(Of State)

        Public Shared Function Load_All_Active() As StateCollection
            Dim c As New StateCollection
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString, Nothing)
                dal.Command.CommandType = CommandType.StoredProcedure
                dal.Command.CommandText = "G_StateList_Load_All_Active"

                ' An empty result gives an empty collection; a NULL in any of the four columns
                ' makes its cast throw.
                Using dt As DataTable = dal.ExecuteDataTable
                    Dim obj As State
                    For i As Integer = 0 To dt.Rows.Count - 1
                        obj = New State
                        obj.StateListId = CType(dt.Rows(i)("StateListID"), Integer)
                        obj.Abbreviation = CType(dt.Rows(i)("Abbreviation"), String)
                        obj.Active = CType(dt.Rows(i)("Active"), Boolean)
                        obj.LongName = CType(dt.Rows(i)("LongName"), String)
                        ' Runs after all four fields are set, so what it records matches the row.
                        obj.StoreLoadedData()
                        c.Add(obj)
                    Next
                End Using
            End Using

            Return c
        End Function

    End Class
End Namespace
