' Records which CRM identifiers are mapped to local records in the G_ExternalSystemMap and
' G_ExternalSystemKey tables. MappingKey makes sure a map row exists for an extra and key name,
' and returns its id. RetrieveMappingKeys uses it to fill the shared cached key behind
' PersonMappingKey. That map id is then passed to UpdatePersonAsEnrolled to store one key per CRM
' person, to GetPersonsAlreadyEnrolled to read stored keys back as ExternalSystemKeyInfo objects,
' and into the SQL text built by MapKeysQuery.
Imports System.Data.SqlClient

Namespace Support
Public NotInheritable Class ExternalSystemMapping

#Region " Variables "
  ''' <summary>
  ''' Cached result of RetrieveMappingKeys; it stays 0 until that method has run.
  ''' </summary>
  Private Shared _personMappingKey As Integer
#End Region

#Region " Properties "
  ''' <summary>
  ''' Shared by every caller in the process, so only one list is held at a time.
  ''' </summary>
  Public Shared Property PersonsAlreadyImportedList() As List(Of ExternalSystemKeyInfo)
  Public Shared ReadOnly Property PersonMappingKey() As Integer
    Get
      ' Only a positive id counts as cached; if the lookup yields 0 or less, each read of this
      ' property queries the database again.
      If _personMappingKey > 0 Then
        Return _personMappingKey
      Else
        RetrieveMappingKeys()
        Return _personMappingKey
      End If
    End Get
  End Property
#End Region

#Region " Methods "

  Public Shared Sub RetrieveMappingKeys()

    ' Registers the CRM person key under the extra with default map id 11 when no row for that
    ' extra and name exists. It keeps whatever id the table then holds, which may differ from 11
    ' if the row already existed.
    _personMappingKey = MappingKey(Constants.EXTRA_ID, "CCCRM PersonID", "G_Person", "11")
  End Sub

  Public Shared Function MapKeysQuery(ContactMappingKey As String) As String
    Dim mappingKeyValue As Integer
    Dim keyText As String = "NULL"
    ' A key that is not a whole number, such as "abc" or an empty string, becomes the SQL literal
    ' NULL; the join on G_ExternalSystemMap then compares with NULL, so the statement inserts
    ' nothing.
    If Integer.TryParse(ContactMappingKey, mappingKeyValue) Then keyText = mappingKeyValue.ToString()

    ' The text uses @SchoolID without declaring it, so the caller must supply that parameter. The
    ' LEFT JOIN with the IS NULL test picks only children of the school who have no key yet under
    ' this map, so running the statement twice adds no duplicates. Each new key stores ChildRelID
    ' as the internal id and PersonGlobalID as the value.
    Return String.Format(
        "
				DECLARE @ContactMappingKey INT = {0};                     

				INSERT into G_ExternalSystemKey(ExternalSystemMapID, SchoolID, InternalIntID, ExternalSystemKeyVal)
                SELECT @ContactMappingKey, @SchoolID, cr.ChildRelID, p.PersonGlobalID
                FROM AR_ChildRel cr
                JOIN AR_ChildSchool cs on cr.ChildSchoolID = cs.ChildSchoolID
				INNER JOIN dbo.G_Person p ON p.PersonID = cr.PersonID
                LEFT OUTER JOIN G_ExternalSystemKey esk on cr.ChildRelID = esk.InternalIntID
						AND esk.SchoolID = @SchoolID AND esk.ExternalSystemMapID = @ContactMappingKey
				JOIN G_ExternalSystemMap esm on esm.ExternalSystemMapID = @ContactMappingKey
                WHERE esk.InternalIntID is null 
				AND cs.SchoolID = @SchoolID; 
            ", keyText)
  End Function


  Public Shared Function MappingKey(extraId As Integer, keyName As String, internalTable As String, defaultExternalSystemMapID As String) As Integer
    Dim mID As Integer
    ' Doubling single quotes lets the name sit inside the quoted SQL literals below; Nothing
    ' becomes an empty string.
    Dim safeKeyName As String = If(keyName, String.Empty).Replace("'", "''")
    Dim safeInternalTable As String = If(internalTable, String.Empty).Replace("'", "''")
    ' CInt turns "11" into 11; text that is not numeric throws here before any SQL runs.
    Dim safeDefaultMapID As Integer = CInt(defaultExternalSystemMapID)
    ' The insert runs only when no row matches both the extra and the key name, so repeated calls
    ' keep a single map row.
    Dim sql As String = String.Format("if not exists (select 1 from G_ExternalSystemMap where ExtraID = {0} and ExternalKeyName = '{1}')
                 INSERT INTO[dbo].[G_ExternalSystemMap]([ExternalSystemMapID],[ExtraID],[ExternalKeyName],[InternalTable])
                 VALUES ({2},{3},'{4}','{5}')", extraId, safeKeyName, safeDefaultMapID, extraId, safeKeyName, safeInternalTable)
    Using exts As New SqlDataAccessLayer
      exts.CreateConnection(DatabaseHelper.ConnectionString)
      exts.SetCommand(CommandType.Text, sql)
      exts.ExecuteNonQuery()

      ' The id is read back in a second statement, so the id of an existing row is returned as
      ' well as that of a newly inserted one.
      sql = String.Format("select ExternalSystemMapID from G_ExternalSystemMap where ExtraID = {0} and ExternalKeyName = '{1}'", extraId, safeKeyName)
      exts.SetCommand(CommandType.StoredProcedure, sql)
      mID = exts.ExecuteScalar()
    End Using

    Return mID
  End Function

  Public Shared Function GetExtrasMappingId(extraId As Integer, schoolId As Integer, externalKeyName As String) As Integer
    ' The id is cast to text so the scalar can be read into a String and parsed below.
    Dim sql As String =
                  "SELECT cast(ExternalSystemMapID as varchar(10)) 
                            FROM G_ExternalSystemMap 
                            WHERE ExtraID = @ExtraID
                            AND SchoolID = @SchoolID
                            AND ExternalKeyName = @ExternalKeyName"
    Dim result As String

    Using exts As New SqlDataAccessLayer
      exts.CreateConnection(DatabaseHelper.ConnectionString)
      exts.SetCommand(CommandType.Text, sql)
      exts.AddParameter("@ExtraID", extraId)
      exts.AddParameter("@SchoolID", schoolId)
      exts.AddParameter("@ExternalKeyName", externalKeyName)

      result = exts.ExecuteScalar()
      Dim intResult As Integer = -1
      ' TryParse sets its output to 0 when parsing fails, so no matching row gives 0 rather than
      ' the -1 set above.
      Integer.TryParse(result, intResult)
      Return intResult
    End Using

  End Function

  Public Shared Function UpdatePersonAsEnrolled(schoolId As Integer, externalSystemMapID As Integer, zalnevelPersonId As Integer, crmPersonId As String) As Integer
    Dim rowsaffected As Integer
    ' The existence test checks only the CRM id and the map id, not the school, so a CRM person
    ' already stored for any school under this map is not inserted again.
    Dim sql As String =
                      "if not exists (select 1 from G_ExternalSystemKey esk where esk.ExternalSystemKeyVal = @CRMPersonID and ExternalSystemMapId = @ExternalSystemMapID)
	                        BEGIN
                                INSERT INTO [dbo].[G_ExternalSystemKey]
                                           ([ExternalSystemMapID]
                                           ,[SchoolID]
                                           ,[InternalIntID]
                                           ,[ExternalSystemKeyVal]
                                           ,[CreatedDate])
                                     VALUES
                                           (@ExternalSystemMapID
                                           ,@SchoolID
                                           ,@ZalnevelPersonId
                                           ,@CRMPersonId
                                           ,GetDate())
                            END
                            "
    Using exts As New SqlDataAccessLayer
      exts.CreateConnection(DatabaseHelper.ConnectionString)
      exts.SetCommand(CommandType.Text, sql)
      exts.AddParameter("@ZalnevelPersonId", zalnevelPersonId)
      exts.AddParameter("@CRMPersonID", crmPersonId)
      exts.AddParameter("@SchoolID", schoolId)
      exts.AddParameter("@ExternalSystemMapID", externalSystemMapID)
      ' Returns what ExecuteNonQuery reports, so an insert and a skipped insert give different
      ' counts.
      rowsaffected = exts.ExecuteNonQuery()
    End Using

    Return rowsaffected
  End Function

  Public Shared Function GetPersonsAlreadyEnrolled(schoolId As Integer, externalSystemMapID As Integer) As List(Of ExternalSystemKeyInfo)
    Dim listPersonsEnrolled As List(Of ExternalSystemKeyInfo) = New List(Of ExternalSystemKeyInfo)
    Dim sql As String =
                  "SELECT ExternalSystemMapID,  SchoolID, InternalIntId, ExternalSystemKeyVal
                            FROM G_ExternalSystemKey 
                            WHERE SchoolID = @SchoolID
                            AND ExternalSystemMapID = @ExternalSystemMapID"
    Dim result As DataTable
    Using exts As New SqlDataAccessLayer
      exts.CreateConnection(DatabaseHelper.ConnectionString)
      exts.SetCommand(CommandType.Text, sql)
      exts.AddParameter("@SchoolID", schoolId)
      exts.AddParameter("@ExternalSystemMapID", externalSystemMapID)

      result = exts.ExecuteDataTable()

      ' Each row must carry the four columns that the ExternalSystemKeyInfo row constructor reads;
      ' a query with no rows gives an empty list, never Nothing.
      For Each r As DataRow In result.Rows
        listPersonsEnrolled.Add(New ExternalSystemKeyInfo(r))
      Next

    End Using

    Return listPersonsEnrolled
  End Function

  ''' <summary>
  ''' Turns the imported flag into 1 for True and 0 for False.
  ''' </summary>
  Public Shared Function ReturnEnrolledMappingValue(isAlreadyImported As Boolean) As Integer
    Dim mappedValue As Integer
    If isAlreadyImported Then
      mappedValue = 1
    Else mappedValue = 0
    End If

    Return mappedValue
  End Function

#End Region

End Class
End Namespace
