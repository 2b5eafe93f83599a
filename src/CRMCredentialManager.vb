' Stores one user's CRM login and per-school CRM settings as rows of the G_ExtrasData table, all
' tagged with the same extra id. Instance members handle the credentials. LoadValues reads the
' current user's username and password rows and decrypts the password. SaveValues encrypts it and
' then inserts or updates each row, using the remembered data ids to choose. Those ids start at
' -1, so an instance must be loaded before saving if it is to update existing rows rather than add
' new ones. Shared members read and upsert per-school location-mapping and sync-flag rows and keep
' no state.
Imports TelmeTia.Support
Public Class CRMCredentialManager

#Region " Properties "
    Public Property UserName As String
        Get
            Return _UserName
        End Get
        Set(ByVal value As String)
            _UserName = value
        End Set
    End Property
    Private _UserName As String
    ''' <summary>
    ''' Holds plain text after LoadValues, but SaveValues with encrypt True replaces it with the
    ''' encrypted text, so a second SaveValues(True) on the same instance would encrypt the already
    ''' encrypted value.
    ''' </summary>
    Public Property Password As String
        Get
            Return _Password
        End Get
        Set(ByVal value As String)
            _Password = value
        End Set
    End Property
    Private _Password As String
    ''' <summary>
    ''' Id of the stored username row; -1 means no row is known yet and makes SaveValues insert one.
    ''' </summary>
    Public Property UserNameDataId As Integer
        Get
            Return _UserNameDataId
        End Get
        Set(ByVal value As Integer)
            _UserNameDataId = value
        End Set
    End Property
    Private _UserNameDataId As Integer
    Public Property PasswordDataId As Integer
        Get
            Return _PasswordDataId
        End Get
        Set(ByVal value As Integer)
            _PasswordDataId = value
        End Set
    End Property
    Private _PasswordDataId As Integer
    ''' <summary>
    ''' Kept in Data2 of the password row; LoadValues needs it to decrypt Password.
    ''' </summary>
    Public Property Salt As String
        Get
            Return _Salt
        End Get
        Set(ByVal value As String)
            _Salt = value
        End Set
    End Property
    Private _Salt As String

#End Region

    ''' <summary>
    ''' Empty strings keep the Trim and Length checks in HasValues and LoadValues off Nothing, and
    ''' -1 marks both rows as not yet stored.
    ''' </summary>
    Public Sub New()
        UserName = String.Empty
        Password = String.Empty
        UserNameDataId = -1
        PasswordDataId = -1
        Salt = String.Empty
    End Sub

    ''' <summary>
    ''' Reloads on every call, so any rows found in the database overwrite values set on this
    ''' instance. Trim makes whitespace-only text count as missing; for example, UserName "  "
    ''' returns False whatever the password is.
    ''' </summary>
    Public Function HasValues() As Boolean
        Call LoadValues()
        Return (Not UserName.Trim = String.Empty AndAlso Not Password.Trim = String.Empty)
    End Function

    ''' <summary>
    ''' Fields are not cleared first, so when no row matches, the earlier values stay.
    ''' </summary>
    Public Sub LoadValues()
        Using dalBase As New Support.SqlDataAccessLayer

            dalBase.CreateConnection(Support.DatabaseHelper.ConnectionString)
            dalBase.Command.CommandType = CommandType.StoredProcedure
            dalBase.Command.CommandText = "G_ExtrasData_GetInfoByExtraId"
            dalBase.AddParameter("@ExtraID", Support.Constants.EXTRA_ID)

            Using dtExtrasData As DataTable = dalBase.ExecuteDataTable()
                For Each dr As DataRow In dtExtrasData.Rows
                    Dim userId As Integer = -1
                    Dim recordType As Integer = 0
                    ' Rows whose RecordType is not an integer are skipped, and so are
                    ' location-mapping rows, which are keyed by school rather than by user.
                    If Integer.TryParse(dr("RecordType").ToString, recordType) AndAlso recordType <> CRMExtraRecordType.Location Then
                        ' Column 4 is read by position, not by name, and compared with the current
                        ' user id, the same value InsertRecord and UpdateRecord pass as @KeyValue;
                        ' a change to the procedure's column order would break this match.
                        If Integer.TryParse(dr(4).ToString, userId) AndAlso userId = FrmWaitListSchoolMaintenance.UserId Then
                            Select Case recordType
                                Case CRMExtraRecordType.UserName
                                    UserName = dr("Data1").ToString
                                    ' The data id is kept so that SaveValues updates this row
                                    ' instead of inserting a duplicate.
                                    UserNameDataId = CType(dr("ExtraDataID"), Integer)
                                Case CRMExtraRecordType.Password
                                    Password = dr("Data1").ToString
                                    Salt = dr("Data2").ToString
                                    PasswordDataId = CType(dr("ExtraDataID"), Integer)
                            End Select
                        End If

                        ' Stops scanning once both values are non-empty.
                        If UserName.Length > 0 AndAlso Password.Length > 0 Then
                            Exit For
                        End If
                    End If
                Next
            End Using
        End Using

        'Decrypt the password with the salt
        If Password.Length > 0 Then
            ' Runs only when a password was found. The salt from the same row must be set before
            ' Decrypt, and PlainText then replaces the stored text in Password.
            Dim encrypter As New Encryption
            encrypter.EncryptedText = Password
            encrypter.Salt = Salt
            encrypter.Decrypt()
            Password = encrypter.PlainText
        End If
    End Sub
    ''' <summary>
    ''' Pass False only when Password and Salt already hold encrypted text and its salt; they are
    ''' then written unchanged.
    ''' </summary>
    Public Sub SaveValues(Optional ByVal encrypt As Boolean = True)

        If encrypt Then
            'encrypt the password with a salt
            Dim encrypter As New Encryption
            encrypter.PlainText = Password
            encrypter.Encrypt()
            Password = encrypter.EncryptedText
            ' The salt is read from the encrypter after Encrypt, so each save stores the salt that
            ' belongs to the new encrypted text.
            Salt = encrypter.Salt
        End If

        ' A -1 id means no row exists yet. The id returned by the insert is kept so the next save
        ' updates that row. The username row has no salt, so its Data2 is empty.
        If UserNameDataId = -1 Then
            UserNameDataId = InsertRecord(CRMExtraRecordType.UserName, UserName, "")
        Else
            UpdateRecord(UserNameDataId, CRMExtraRecordType.UserName, UserName, "")
        End If

        ' The same insert-or-update choice applies to the password row, which stores the encrypted
        ' text in Data1 and the salt in Data2.
        If PasswordDataId = -1 Then
            PasswordDataId = InsertRecord(CRMExtraRecordType.Password, Password, Salt)
        Else
            UpdateRecord(PasswordDataId, CRMExtraRecordType.Password, Password, Salt)
        End If
    End Sub
    ''' <summary>
    ''' Writes one credential row inside its own transaction. SchoolID 0, together with KeyValue set
    ''' to the current user id, ties the row to the user rather than to a school, which matches the
    ''' filter in LoadValues.
    ''' </summary>
    Private Sub UpdateRecord(ByVal extraDataID As Integer, ByVal recordType As Integer, ByVal data1 As String, ByVal data2 As String)
        Using dalBase As New Support.SqlDataAccessLayer
            dalBase.CreateConnection(Support.DatabaseHelper.ConnectionString)
            dalBase.BeginTransaction()
            dalBase.Command.CommandType = CommandType.StoredProcedure
            dalBase.Command.CommandText = "G_ExtrasData_UpdateRecord"

            dalBase.AddParameter("@ExtraDataID", extraDataID)
            dalBase.AddParameter("@ExtraID", Support.Constants.EXTRA_ID)
            dalBase.AddParameter("@RecordType", recordType)
            dalBase.AddParameter("@SchoolID", 0)
            dalBase.AddParameter("@KeyValue", FrmWaitListSchoolMaintenance.UserId)
            dalBase.AddParameter("@Data1", data1)
            dalBase.AddParameter("@Data2", data2)

            dalBase.ExecuteNonQuery()
            dalBase.CommitTransaction()
        End Using
    End Sub
    ''' <summary>
    ''' Inserts a credential row with the same SchoolID and KeyValue scheme as UpdateRecord. It
    ''' returns the integer from ExecuteScalarInt, which SaveValues keeps as the row's data id.
    ''' </summary>
    Private Function InsertRecord(ByVal recordType As Integer, ByVal data1 As String, ByVal data2 As String) As Integer

        Using dalBase As New SqlDataAccessLayer

            dalBase.CreateConnection(DatabaseHelper.ConnectionString)
            dalBase.BeginTransaction()
            dalBase.Command.CommandType = CommandType.StoredProcedure
            dalBase.Command.CommandText = "G_ExtrasData_Insert"

            dalBase.AddParameter("@ExtraID", Support.Constants.EXTRA_ID)
            dalBase.AddParameter("@RecordType", recordType)
            dalBase.AddParameter("@SchoolID", 0)
            dalBase.AddParameter("@KeyValue", FrmWaitListSchoolMaintenance.UserId)
            dalBase.AddParameter("@Data1", data1)
            dalBase.AddParameter("@Data2", data2)

            dalBase.CommitTransaction()

            Return dalBase.ExecuteScalarInt
        End Using
    End Function

    ''' <summary>
    ''' Finds the school's location row whose key equals crmLocationId, with both sides trimmed, so
    ''' " 12 " matches "12". crmOrganizationId is cleared first and stays empty when nothing
    ''' matches, while crmCenterId keeps the caller's value.
    ''' </summary>
    Public Shared Sub LoadCenterValue(ByVal schoolId As Integer, ByVal crmLocationId As String, ByRef crmCenterId As Integer, ByRef crmOrganizationId As String)
        crmOrganizationId = String.Empty
        'Find current location cross reference mapping
        Using dalBase As New SqlDataAccessLayer
            dalBase.CreateConnection(DatabaseHelper.ConnectionString)
            dalBase.Command.CommandType = CommandType.StoredProcedure
            dalBase.Command.CommandText = "G_ExtrasData_GetInfoByExtraIdSchoolIdTypeId"

            dalBase.AddParameter("@ExtraID", Support.Constants.EXTRA_ID)
            dalBase.AddParameter("@SchoolID", schoolId)
            dalBase.AddParameter("@RecordType", CRMExtraRecordType.Location)

            Using dtrExtrasData As SqlClient.SqlDataReader = dalBase.ExecuteReader
                Do While dtrExtrasData.Read
                    ' Columns 4 to 6 are read by position, and GetString throws if a value is
                    ' DBNull or not text.
                    Dim prcLocationId As String = dtrExtrasData.GetString(4)

                    If Not String.IsNullOrEmpty(prcLocationId) AndAlso prcLocationId.Trim.Equals(crmLocationId.Trim) Then
                        ' The center id is held as text and converted with CType, so non-numeric
                        ' text throws InvalidCastException.
                        crmCenterId = CType(dtrExtrasData.GetString(5), Integer)
                        crmOrganizationId = dtrExtrasData.GetString(6)
                        ' Only the first matching row is used, and leaving from inside the Using
                        ' blocks still disposes the reader and the data layer.
                        Exit Sub
                    End If
                Loop
            End Using
        End Using
    End Sub
    ''' <summary>
    ''' Upserts the single location row for each extra id and school. The existence check leaves out
    ''' KeyValue, so saving a different crmLocationId overwrites the school's current mapping rather
    ''' than adding a second row.
    ''' </summary>
    Public Shared Sub InsertUpdateCenterValues(ByVal schoolId As Integer, ByVal crmLocationId As String, ByVal crmCenterId As Integer, ByVal crmOrganizationId As String)
        Dim cmdText As String = "--KeyValue is crmLocationId, Data1 is crmCenterId, Data2 is crmOrganizationId" & vbNewLine & vbNewLine
        cmdText &= "IF NOT EXISTS (SELECT Data1 FROM dbo.G_ExtrasData WHERE ExtraID=@ExtraID AND RecordType=@RecordType AND SchoolID=@SchoolID)" & vbNewLine
        cmdText &= "BEGIN" & vbNewLine
        cmdText &= vbTab & "INSERT INTO dbo.G_ExtrasData (ExtraID, RecordType, SchoolID, KeyValue, Data1, Data2)" & vbNewLine
        cmdText &= vbTab & "VALUES (@ExtraID, @RecordType, @SchoolID, @KeyValue, @Data1, @Data2);" & vbNewLine
        cmdText &= "END" & vbNewLine
        cmdText &= "ELSE" & vbNewLine
        cmdText &= "BEGIN" & vbNewLine
        cmdText &= "UPDATE [dbo].[G_ExtrasData]" & vbNewLine
        cmdText &= "   SET [Data1] = @Data1" & vbNewLine
        cmdText &= "      ,[Data2] = @Data2" & vbNewLine
        cmdText &= "      ,[KeyValue] = @KeyValue" & vbNewLine
        cmdText &= " WHERE ExtraID=@ExtraID AND RecordType=@RecordType AND SchoolID=@SchoolID;" & vbNewLine
        cmdText &= "END"
        Using dalBase As New SqlDataAccessLayer
            dalBase.CreateConnection(DatabaseHelper.ConnectionString)
            dalBase.BeginTransaction()
            dalBase.Command.CommandType = CommandType.StoredProcedure
            dalBase.Command.CommandText = cmdText

            ' The batch is inline SQL, so CommandType is switched to Text after the
            ' StoredProcedure assignment above; the later value is the one used.
            dalBase.Command.CommandType = CommandType.Text
            dalBase.AddParameter("@ExtraID", Support.Constants.EXTRA_ID)
            dalBase.AddParameter("@SchoolID", schoolId)
            dalBase.AddParameter("@RecordType", CRMExtraRecordType.Location)
            dalBase.AddParameter("@KeyValue", crmLocationId)
            dalBase.AddParameter("@Data1", crmCenterId)
            dalBase.AddParameter("@Data2", crmOrganizationId)
            dalBase.ExecuteNonQuery()

            dalBase.CommitTransaction()
        End Using
    End Sub

    ''' <summary>
    ''' Returns False when no Synch row for the school carries the key "CRM_Use_Old_Sync".
    ''' </summary>
    Public Shared Function LoadSyncValue(ByVal schoolId As Integer) As Boolean
        'Find sync value
        Using dalBase As New SqlDataAccessLayer
            dalBase.CreateConnection(DatabaseHelper.ConnectionString)
            dalBase.Command.CommandType = CommandType.StoredProcedure
            dalBase.Command.CommandText = "G_ExtrasData_GetInfoByExtraIdSchoolIdTypeId"

            dalBase.AddParameter("@ExtraID", Support.Constants.EXTRA_ID)
            dalBase.AddParameter("@SchoolID", schoolId)
            dalBase.AddParameter("@RecordType", CRMExtraRecordType.Synch)

            Using dtrExtrasData As SqlClient.SqlDataReader = dalBase.ExecuteReader
                Do While dtrExtrasData.Read
                    Dim keyvalue As String = dtrExtrasData.GetString(4)
                    If Not String.IsNullOrEmpty(keyvalue) AndAlso keyvalue.Trim.Equals("CRM_Use_Old_Sync") Then
                        Dim syncvalue As String = dtrExtrasData.GetString(5)
                        ' CType accepts "True" or "False" and numeric text, where zero gives
                        ' False; any other text throws InvalidCastException.
                        Return CType(syncvalue, Boolean)
                    End If
                Loop
            End Using
        End Using
        Return False
    End Function
    ''' <summary>
    ''' Upserts the school's Synch row. An insert writes the key text that LoadSyncValue looks for,
    ''' while an update changes only Data1, so an existing row keeps whatever KeyValue it already
    ''' has.
    ''' </summary>
    Public Shared Sub InsertUpdateSyncValue(ByVal schoolId As Integer, ByVal crmOldSync As Boolean)
        Dim cmdText As String = "--RecordType is 4, KeyValue is 'CRM_Use_Old_Sync', Data1 is True or False" & vbNewLine & vbNewLine
        cmdText &= "IF NOT EXISTS (SELECT Data1 FROM dbo.G_ExtrasData WHERE ExtraID=@ExtraID AND RecordType=@RecordType AND SchoolID=@SchoolID)" & vbNewLine
        cmdText &= "BEGIN" & vbNewLine
        cmdText &= vbTab & "INSERT INTO dbo.G_ExtrasData (ExtraID, RecordType, SchoolID, KeyValue, Data1)" & vbNewLine
        cmdText &= vbTab & "VALUES (@ExtraID, @RecordType, @SchoolID, @KeyValue, @Data1);" & vbNewLine
        cmdText &= "END" & vbNewLine
        cmdText &= "ELSE" & vbNewLine
        cmdText &= "BEGIN" & vbNewLine
        cmdText &= "UPDATE [dbo].[G_ExtrasData]" & vbNewLine
        cmdText &= "   SET [Data1] = @Data1" & vbNewLine
        cmdText &= " WHERE ExtraID=@ExtraID AND RecordType=@RecordType AND SchoolID=@SchoolID;" & vbNewLine
        cmdText &= "END"
        Using dalBase As New SqlDataAccessLayer
            dalBase.CreateConnection(DatabaseHelper.ConnectionString)
            dalBase.BeginTransaction()
            dalBase.Command.CommandType = CommandType.StoredProcedure
            dalBase.Command.CommandText = cmdText

            dalBase.Command.CommandType = CommandType.Text
            dalBase.AddParameter("@ExtraID", Support.Constants.EXTRA_ID)
            dalBase.AddParameter("@SchoolID", schoolId)
            dalBase.AddParameter("@RecordType", CRMExtraRecordType.Synch)
            dalBase.AddParameter("@KeyValue", "CRM_Use_Old_Sync")
            dalBase.AddParameter("@Data1", crmOldSync)
            dalBase.ExecuteNonQuery()

            dalBase.CommitTransaction()
        End Using
    End Sub

End Class
