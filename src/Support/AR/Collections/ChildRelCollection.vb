Imports TelmeTia.Support.Base.Generics

Namespace Support.AR.Collections
    ''' <summary>
    ''' Only the shared count query is defined here, and the editing behaviour is inherited from
    ''' EditableCollection(Of ChildRel).
    ''' </summary>
    Public NotInheritable Class ChildRelCollection
        Inherits EditableCollection(Of ChildRel)

        ''' <summary>
        ''' Counts ChildRel rows for the person and child school, inside the caller's transaction
        ''' when one is passed.
        ''' </summary>
        Public Shared Function GetCountChldRelByPersonIDChildSchoolID(ByVal personID As Integer, ByVal childSchoolId As Integer, Optional ByRef existingTransaction As SqlClient.SqlTransaction = Nothing) As Integer
            Dim returnCount As Integer
            Using dal As New SqlDataAccessLayer
                ' The optional transaction, Nothing by default, is handed to CreateConnection
                ' along with the connection string, and although it is taken ByRef it is never
                ' reassigned here.
                dal.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

                dal.CommandType = CommandType.StoredProcedure
                dal.CommandText = "AR_ChildRel_GetCountByPersonIDChildSchoolID"

                dal.AddParameter("@PersonID", personID)
                dal.AddParameter("@ChildSchoolID", childSchoolId)
                ' The procedure's scalar is returned as given, with no check for zero or a
                ' negative value.
                returnCount = dal.ExecuteScalarInt
            End Using
            Return returnCount
        End Function
    End Class
End Namespace
