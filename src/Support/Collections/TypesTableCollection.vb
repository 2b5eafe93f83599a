Imports System.Data.SqlClient
Imports TelmeTia.Support.Base.Generics

Namespace Support.Collections
    ''' <summary>
    ''' Loads every type entry for one group by running a stored procedure and mapping each returned
    ''' row into a new TypesTable added to the collection. Callers start from the shared Load, and
    ''' IsAnyMemberDirty then checks the IsDirty flag of each loaded item.
    ''' </summary>
    Public NotInheritable Class TypesTableCollection
        Inherits EditableCollection(Of TypesTable)

        ''' <summary>
        ''' GroupName is set from the argument on every item and is not read from the row.
        ''' </summary>
        Public Shared Function Load(ByVal groupName As String) As TypesTableCollection
            ' If the procedure returns no rows, the collection comes back empty rather than
            ' Nothing.
            Dim c As New TypesTableCollection
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString)
                dal.Command.CommandType = CommandType.StoredProcedure
                dal.Command.CommandText = "G_TypesTable_GetInfoListDetailByGroupName"
                dal.AddParameter("@GroupName", groupName)

                Using dt As DataTable = dal.ExecuteDataTable
                    Dim obj As TypesTable
                    ' Items are added in the order the procedure returns rows; nothing here sorts
                    ' them by SortOrder.
                    For i As Integer = 0 To dt.Rows.Count - 1
                        obj = New TypesTable
                        ' CType throws on a DBNull value, so a null in any mapped column makes the
                        ' whole load fail.
                        obj.TypeId = CType(dt.Rows(i)("TypeID"), Integer)
                        obj.GroupName = groupName
                        obj.TypeDescription = CType(dt.Rows(i)("TypeDescription"), String)
                        obj.SortOrder = CType(dt.Rows(i)("SortOrder"), Integer)
                        obj.Comment = CType(dt.Rows(i)("Comment"), String)
                        obj.Active = CType(dt.Rows(i)("Active"), Boolean)
                        obj.SysItem = CType(dt.Rows(i)("SysItem"), Boolean)
                        c.Add(obj)
                    Next
                End Using
            End Using

            Return c
        End Function

        ''' <summary>
        ''' Stops at the first dirty member, and returns False for an empty collection.
        ''' </summary>
        <Obsolete("This should not be neded any more and should be phased out.")>
        Public ReadOnly Property IsAnyMemberDirty As Boolean
            Get
                For Each member As TypesTable In Me
                    If member.IsDirty Then Return True
                Next
                Return False
            End Get
        End Property

        ''' <summary>
        ''' Load uses this parameterless constructor to create an empty collection before filling
        ''' it.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
    End Class
End Namespace
