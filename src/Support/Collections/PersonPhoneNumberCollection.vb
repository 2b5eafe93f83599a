' Keeps the phone numbers belonging to people and loads them from the database by stored
' procedure, either for one person or for everyone. The same ten-digit normalisation used by
' GetCellListByTypeId can be reused for texting lists. Delete relies on each item's own Delete
' under the caller's transaction and then empties the collection.
Imports System.Text.RegularExpressions
Imports TelmeTia.Support.Base.Generics
Imports TelmeTia.Support

Namespace Support.Collections
  Public NotInheritable Class PersonPhoneNumberCollection
    Inherits EditableCollection(Of PersonPhoneNumber)

#Region " Fields "
    ''' <summary>
    ''' Matches every non-digit character, so replacing its matches with an empty string leaves only
    ''' the digits 0 to 9.
    ''' </summary>
    Private Shared NumberOnlyRegEx As New Regex("[^0-9]", RegexOptions.Compiled)
#End Region

#Region " Methods "
    Public Function GetCellListByTypeId(ByVal typeId As Integer) As List(Of String)
      Dim cellList As New List(Of String)
      For Each phoneItem As PersonPhoneNumber In Me
        If phoneItem.PhoneNumberTId = typeId Then
          ' For example, AreaCode "(123)" and Phone "456-7890 ext 12" strip to "123456789012".
          ' That is cut to "1234567890". A result shorter than 10 digits is dropped entirely.
          Dim formatedNumber As String = phoneItem.AreaCode & phoneItem.Phone
          formatedNumber = NumberOnlyRegEx.Replace(formatedNumber, String.Empty)
          If formatedNumber.Length >= 10 Then
            formatedNumber = formatedNumber.Substring(0, 10)
            cellList.Add(formatedNumber)
          End If
        End If
      Next
      Return cellList
    End Function

    Public Overrides Sub Delete(existingTransaction As SqlClient.SqlTransaction)
      Dim phone As PersonPhoneNumber

      'delete all items that are no longer in the list
      For Each phone In Me.Items
        ' Each item deletes itself inside the caller's transaction, so if one fails the caller can
        ' roll back the whole set. The collection is cleared only after every delete has
        ' succeeded.
        phone.Delete(existingTransaction)
      Next

      ' clear the Items 
      Me.Clear()
    End Sub

    Public Shared Function Load(personId As Integer) As PersonPhoneNumberCollection
      Dim phoneCollection As New PersonPhoneNumberCollection
      Using objDAL As New SqlDataAccessLayer
        ' connect to the database
        objDAL.CreateConnection(DatabaseHelper.ConnectionString)
        ' set the type of command
        objDAL.CommandType = CommandType.StoredProcedure
        ' set the command text
        objDAL.CommandText = "G_PersonPhoneNumber_GetInfoListDetail_ByPersonID"
        ' add the parameters
        objDAL.AddParameter("@PersonID", personId)

        ' Each column is converted with CInt or CStr, so a database null in any read column raises
        ' a cast exception and the load stops. Rows are added in the order the procedure returns
        ' them.
        Using dt As DataTable = objDAL.ExecuteDataTable
          If dt IsNot Nothing Then
            For i As Integer = 0 To dt.Rows.Count - 1
              Dim item As New PersonPhoneNumber
              ' The person ID comes from the argument rather than the row, because this procedure
              ' is filtered by that ID.
              item.PersonId = personId
              item.PhoneId = CInt(dt.Rows(i).Item("PhoneID"))
              item.PhoneNumberTId = CInt(dt.Rows(i).Item("PhoneNumberTID"))
              item.AreaCode = CStr(dt.Rows(i).Item("AreaCode"))
              item.Phone = CStr(dt.Rows(i).Item("Phone"))
              item.Comment = CStr(dt.Rows(i).Item("Comment"))
              item.SortOrder = CInt(dt.Rows(i).Item("SortOrder"))
              ' add to the list
              phoneCollection.Add(item)

            Next
          End If
        End Using
      End Using
      Return phoneCollection
    End Function

    Public Shared Function LoadAll() As PersonPhoneNumberCollection
      Dim phoneCollection As New PersonPhoneNumberCollection()

      Using objDAL As New SqlDataAccessLayer
        ' connect to the database
        objDAL.CreateConnection(DatabaseHelper.ConnectionString)
        ' set the type of command
        objDAL.CommandType = CommandType.StoredProcedure
        ' set the command text
        objDAL.CommandText = "G_PersonPhoneNumber_GetAll"

        Using dt As DataTable = objDAL.ExecuteDataTable
          If dt IsNot Nothing Then
            For i As Integer = 0 To dt.Rows.Count - 1
              Dim item As New PersonPhoneNumber
              ' Unlike Load, the person ID is read from each row, because this procedure returns
              ' numbers for all people.
              item.PersonId = CInt(dt.Rows(i).Item("PersonID"))
              item.PhoneId = CInt(dt.Rows(i).Item("PhoneID"))
              item.PhoneNumberTId = CInt(dt.Rows(i).Item("PhoneNumberTID"))
              item.AreaCode = CStr(dt.Rows(i).Item("AreaCode"))
              item.Phone = CStr(dt.Rows(i).Item("Phone"))
              item.Comment = CStr(dt.Rows(i).Item("Comment"))
              item.SortOrder = CInt(dt.Rows(i).Item("SortOrder"))
              ' add to the list
              phoneCollection.Add(item)
            Next
          End If
        End Using
      End Using
      Return phoneCollection
    End Function

#End Region

  End Class
End Namespace
