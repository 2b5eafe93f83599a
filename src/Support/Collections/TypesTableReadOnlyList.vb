' Builds, at construction, the list of type-table entries for one group name. The entries are read
' through a stored procedure into TypesTableReadOnly objects whose private fields are set
' directly. The constructor loads first and only then, if asked, puts a placeholder entry at index
' 0, so the blank always comes before the loaded rows.
Namespace Support.Collections
    Public NotInheritable Class TypesTableReadOnlyList
        Inherits System.Collections.Generic.List(Of TypesTableReadOnly)

        ''' <summary>
        ''' The placeholder has TypeId -1, SortOrder -1 and empty strings, and is marked active and
        ''' as a system item.
        ''' </summary>
        Private Sub AddBlankItem(groupName As String)
            Dim obj As New TypesTableReadOnly
            obj._typeId = -1
            obj._groupName = groupName
            obj._typeDescription = String.Empty
            obj._sortOrder = -1
            obj._comment = String.Empty
            obj._isActive = True
            obj._sysItem = True
            obj._inactiveDescription = String.Empty
            ' Insert at 0 rather than Add puts the placeholder ahead of every loaded row.
            Me.Insert(0, obj)
        End Sub

        Public Sub New(ByVal groupName As String, Optional ByVal addBlank As Boolean = False)
            LoadAll(groupName)
            If addBlank Then
                AddBlankItem(groupName)
            End If
        End Sub

        Private Sub LoadAll(ByVal groupName As String)
            Using dal As New SqlDataAccessLayer
                dal.CreateConnection(DatabaseHelper.ConnectionString)
                dal.Command.CommandType = CommandType.StoredProcedure
                dal.Command.CommandText = "G_TypesTable_GetInfoListDetailByGroupName"
                dal.AddParameter("@GroupName", groupName)

                Using dt As DataTable = dal.ExecuteDataTable
                    ' A Nothing table leaves the list empty, but the constructor still adds the
                    ' placeholder when addBlank is True.
                    If dt Is Nothing Then
                        Exit Sub
                    End If

                    For i As Integer = 0 To dt.Rows.Count - 1
                        Dim obj As New TypesTableReadOnly
                        obj._typeId = CType(dt.Rows(i)("TypeID"), Integer)
                        obj._groupName = groupName
                        obj._typeDescription = CType(dt.Rows(i)("TypeDescription"), String)
                        obj._sortOrder = CType(dt.Rows(i)("SortOrder"), Integer)
                        obj._comment = CType(dt.Rows(i)("Comment"), String)
                        obj._isActive = CType(dt.Rows(i)("Active"), Boolean)
                        obj._sysItem = CType(dt.Rows(i)("SysItem"), Boolean)
                        ' Only inactive rows get this text; for active rows the field is not
                        ' assigned here.
                        If Not obj._isActive Then
                            obj._inactiveDescription = "Inactive"
                        End If
                        Me.Add(obj)
                    Next

                End Using
            End Using
        End Sub

    End Class
End Namespace
