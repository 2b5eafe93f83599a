Imports TelmeTia.Support.Base.Generics

Namespace Support.AR.Collections

    ''' <summary>
    ''' A class that represents a collection of parent payor i.e. a collection of <c>AccountPayorRel</c> objects
    ''' </summary>
    Public NotInheritable Class AccountPayorRelCollection
        Inherits EditableCollection(Of AccountPayorRel)

        ''' <summary>
        ''' Gets the next sort order to be used for an account payor rel or next parent payor
        ''' </summary>
        Public Shared Function GetNextSortOrder(ByVal accountId As Integer, Optional ByVal existingTransaction As SqlClient.SqlTransaction = Nothing) As Integer
            ' Ids below 1 return 0 without querying the database.
            If accountId < 1 Then
                Return 0
            End If

            Dim result As Integer

            Using dal As New SqlDataAccessLayer
                ' Can run inside the caller's transaction when one is passed.
                dal.CreateConnection(DatabaseHelper.ConnectionString, existingTransaction)

                dal.CommandType = CommandType.StoredProcedure
                dal.CommandText = "AR_AccountPayorRel_GetNextSortOrderByAccountID"

                dal.AddParameter("@AccountID", accountId)

                result = dal.ExecuteScalarInt()
            End Using

            Return result

        End Function

    End Class
End Namespace
