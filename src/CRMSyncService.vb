' Talks to a remote CRM REST API. The constructor logs in once and keeps a bearer token. The
' public methods then push local account, center and classroom data, mark families and children as
' exported, or page through lists read back from the server. Every sync or export first asks the
' settings endpoint whether syncing is on for the location in _CrmLocationId, so that field must
' be assigned before the check. Each request records its URL in ErrorHelper.Url, and HandleError
' and HandleExportError quote it when they turn exceptions into failed result objects.
Imports System.IO
Imports System.Net
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Converters
Imports System.Text
Imports System.Windows.Forms
Imports TelmeTia.Support

Public Class CRMSyncService
    Implements IDisposable

#Region "members"
    ''' <summary>
    ''' Root of every request URL; each method appends one of the path constants below. The
    ''' constructor fills it from the CrmDataSyncApiBaseUrl setting, or from _ProductionUrl when
    ''' that setting is empty.
    ''' </summary>
    Private _CrmApiBaseUrl As String = ""

    ''' <summary>
    ''' Used only when the CrmDataSyncApiBaseUrl setting is empty or missing.
    ''' </summary>
    Private Const _ProductionUrl As String = "https://live.telmetia.com/api/v3"

    ' other constants
    Private Const _LoginPath As String = "/login"
    ''' <summary>
    ''' Paths are appended to _CrmApiBaseUrl as they are. Those holding {0} or {1} are first filled
    ''' by String.Format. For example, _CompleteChildExportPath with family 12 and child 34 gives
    ''' "/families/12/children/34/complete-export".
    ''' </summary>
    Private Const _UpdatePath As String = "/integrations/zalnevel/updates"
    ''' <summary>
    ''' PostAccountDataByStatus fills {0} with the CRM status id, so status 5 produces a path ending
    ''' in "/statuses/5".
    ''' </summary>
    Private Const _UpdatePathByStatus As String = "/integrations/zalnevel/updates/statuses/{0}"
    Private Const _UpdateCentersPath As String = "/integrations/zalnevel/updates/centers"
    Private Const _UpdateClassroomsPath As String = "/integrations/zalnevel/updates/centers/{0}/classrooms"
    ''' <summary>
    ''' CheckCRMSettings appends "/" and the current location id to this path.
    ''' </summary>
    Private Const _SettingsPath As String = "/integrations/zalnevel/info"
    Private Const _CentersPath As String = "/centers"
    ''' <summary>
    ''' GetFamilies adds org_id plus offset and limit to this path as query parameters.
    ''' </summary>
    Private Const _FamiliesPath As String = "/families/pending-exports"
    Private Const _EnrollmentsPath As String = "/enrollments"
    Private Const _CompleteGuardianExportPath As String = "/families/{0}/complete-export"
    Private Const _CompleteChildExportPath As String = "/families/{0}/children/{1}/complete-export"
    Private Const _EnrollmentStatusPath As String = "/statuses"
    ''' <summary>
    ''' Both GetEnrollmentStatusReasons and EnrollmentStatusHasReasons fill {0} with the status id
    ''' and then append paging parameters.
    ''' </summary>
    Private Const _EnrollmentStatusReasonPath As String = "/types/reasons/statuses/{0}"

    ''' <summary>
    ''' _SchoolId and _CrmLocationId are per-call state that DataSync, DataSyncNewSync and
    ''' CompleteExportsInCRM overwrite on each call. CheckCRMSettings reads _CrmLocationId, so it
    ''' must be assigned before that check runs.
    ''' </summary>
    Private _SchoolId As Integer
    Private _CrmLocationId As String
    ''' <summary>
    ''' Result of the single login made in the constructor. Every later request sends its Token as a
    ''' bearer header, and nothing in this class logs in again for the same instance.
    ''' </summary>
    Private _Authorization As CRMData.CRMAuthorizationResponse
    ''' <summary>
    ''' Credentials sent at login. HandleError and HandleExportError log its Username with each
    ''' error, and leave it out while this is still Nothing.
    ''' </summary>
    Private _userInfo As CRMData.CRMAuthorizationRequest
    ''' <summary>
    ''' Kept so DataSyncNewSync can build a second instance of this class for the same user to make
    ''' its status lookups.
    ''' </summary>
    Private _zalnevelUserId As Integer

    ''' <summary>
    ''' Owned by this instance and released in Dispose.
    ''' </summary>
    Private _Logger As CRMLogManager

    Private _Authenticated As Boolean

#End Region

#Region "properties"
    ''' <summary>
    ''' True for every instance whose construction finished, because Authenticate throws instead of
    ''' returning a Nothing or empty token.
    ''' </summary>
    Public ReadOnly Property Authenticated() As Boolean
        Get
            Return _Authenticated
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Resolves the base URL, validates the arguments, creates the logger and logs in, all before
    ''' returning. Any failure here throws out of New rather than being turned into a result object.
    ''' Passing either a user name or a password selects the account-linking login, which then
    ''' requires both; passing neither uses the stored credentials.
    ''' </summary>
    Public Sub New(ByVal connectionString As String, ByVal zalnevelUserId As Integer, Optional ByVal userName As String = "", Optional ByVal password As String = "")

        _CrmApiBaseUrl = My.Settings.CrmDataSyncApiBaseUrl

        If String.IsNullOrEmpty(_CrmApiBaseUrl) Then
            _CrmApiBaseUrl = _ProductionUrl
        End If

        ' VB string equality treats Nothing as equal to String.Empty, so a Nothing connection
        ' string is rejected here as well.
        If connectionString = String.Empty Then
            Throw New ArgumentNullException("connectionString", "CRMLogManager: connectionString parameter cannot be empty")
        End If

        ' Zero and negative ids are refused. The id is stored because DataSyncNewSync reuses it to
        ' construct a nested instance.
        If zalnevelUserId < 1 Then
            Throw New ArgumentNullException("zalnevelUserId", "CRMLogManager: zalnevelUserID parameter must be greater than 0")
        End If

        _zalnevelUserId = zalnevelUserId

        _Logger = New CRMLogManager(connectionString, zalnevelUserId, -1)

        ' A single non-empty value is enough to take the login path. For example, user "a" with an
        ' empty password goes to CheckAndSetAuthForLogin, which then throws because both values
        ' are required there.
        If userName <> "" Or password <> "" Then
            CheckAndSetAuthForLogin(userName, password)
        Else
            CheckAndSetAuth()
        End If

        ' Reached only after Authenticate has returned a token that is neither Nothing nor empty,
        ' so this always evaluates to True.
        _Authenticated = _Authorization.Token.Length > 0

    End Sub

#Region "PrivateMethods"

    ''' <summary>
    ''' used only during Account Linking
    ''' </summary>
    ''' <param name="userName"></param>
    ''' <param name="password"></param>
    ''' <remarks>CredentialManager acts as a conduit to the security system of this OS.</remarks>
    Private Sub CheckAndSetAuthForLogin(ByVal userName As String, ByVal password As String)
        ' Runs the supplied credentials through CRMCredentialManager and logs in with them. Both
        ' values must be non-blank after trimming. If assigning them throws, the exception text is
        ' appended to the message and rethrown. If either value is blank, the same message is
        ' thrown without extra text.
        Dim credentials As New CRMCredentialManager()
        Dim valid As Boolean = False
        _userInfo = New CRMData.CRMAuthorizationRequest()
        Dim message As String = "CRM Sync Service: CredentialManager was not provided with credentials. Contact Zalnevel Software Support."

        Try
            credentials.UserName = userName
            credentials.Password = password
            ' Trim makes whitespace-only input, such as a password of three spaces, count as
            ' missing.
            valid = credentials.UserName.Trim() <> String.Empty AndAlso credentials.Password.Trim() <> String.Empty
        Catch ex As Exception
            valid = False
            message += String.Format(" Error: {0}", ex.Message)

            Throw New Exception(message)
        End Try

        If Not valid Then
            Throw New Exception(message)
        End If

        ' The trimmed values are what gets sent, so a password entered as " pw " logs in as "pw".
        _userInfo.Username = credentials.UserName.Trim()
        _userInfo.Password = credentials.Password.Trim()

        _Authorization = Authenticate(_userInfo)
    End Sub

    ''' <summary>
    ''' existing logic for Sync, Export, etc.
    ''' </summary>
    ''' <remarks>CredentialManager acts as a conduit to the security system of this OS.</remarks>
    Private Sub CheckAndSetAuth()
        ' Uses credentials already held by CRMCredentialManager instead of arguments, with
        ' HasValues deciding whether any exist. The messages thrown here start with "CRM Sync
        ' Service:". When this runs for the nested instance inside DataSyncNewSync, HandleError
        ' therefore passes those messages on unchanged.
        Dim credentialManager As New CRMCredentialManager()
        Dim valid As Boolean = False
        _userInfo = New CRMData.CRMAuthorizationRequest()
        Dim message As String = "CRM Sync Service: CredentialManager failed to find user info in Zalnevel Database. Contact Zalnevel Software Support."

        Try
            valid = credentialManager.HasValues()
        Catch ex As Exception
            valid = False
            message += String.Format(" Error: {0}", ex.Message)

            Throw New Exception(message)
        End Try

        If Not valid Then
            Throw New Exception(message)
        End If

        ' Trimmed the same way as in the login path before Authenticate sends them.
        _userInfo.Username = credentialManager.UserName.Trim()
        _userInfo.Password = credentialManager.Password.Trim()

        _Authorization = Authenticate(_userInfo)
    End Sub

    ''' <summary>
    ''' Creates the LogFiles folder under the application directory on first use. Returns a file
    ''' path stamped with the current local time down to the second. File.WriteAllText replaces an
    ''' existing file, so two dumps written within the same second end up as one file holding only
    ''' the later content.
    ''' </summary>
    Private Function GetLogFileName() As String
        Dim sDir As String = Path.Combine(My.Application.Info.DirectoryPath, "LogFiles\")

        If Not Directory.Exists(sDir) Then
            Directory.CreateDirectory(sDir)
        End If

        Return Path.Combine(sDir, String.Format("TransmissionData-{0:yyyyMMdd-HHmmss}.json", DateTime.Now))
    End Function

#End Region

#Region "Public"

    ''' <summary>
    ''' Validates the inputs and checks that syncing is enabled. It then makes one PUT for the
    ''' primary guardian and one PUT per child listed in crmChildrenInfo, counting each call that
    ''' returns. crmSponsorID is used only in the optional log dump. Any exception, including a
    ''' failed validation, becomes a failed result through HandleExportError. Calls already
    ''' completed before the failure are not undone here.
    ''' </summary>
    Public Function CompleteExportsInCRM(crmLocationId As String, 
                                                    crmFamilyId As Integer, 
                                                    crmChildrenInfo As String, 
                                                    crmSponsorID As String, 
                                                    zalnevelSponsorPersonID As String) As CRMExportServiceResult

        Try
            ' VB's = also matches Nothing here. The exception text contains "crmLocationId
            ' parameter cannot be empty", which HandleExportError turns into the location-mapping
            ' advice.
            If (crmLocationId = String.Empty) Then
                Throw New ArgumentNullException("crmLocationId", "crmLocationId parameter cannot be empty")
            End If

            ' The family id goes into the complete-export URL path, so zero and negative values
            ' are refused before any request is made.
            If (crmFamilyId <= 0) Then
                Throw New ArgumentNullException("crmFamilyId", "crmFamilyId parameter is invalid")
            End If

            If (String.IsNullOrEmpty(crmChildrenInfo)) Then
                Throw New ArgumentNullException("crmChildrenInfo", "crmChildrenInfo parameter cannot be empty")
            End If

            If (String.IsNullOrEmpty(zalnevelSponsorPersonID)) Then
                Throw New ArgumentNullException("zalnevelSponsorPersonID", "zalnevelSponsorPersonID parameter cannot be empty")
            End If

            Dim result As New CRMExportServiceResult()
            ' The result starts as a success. When syncing is disabled, the branch below only logs
            ' a warning, so the caller still sees Succeeded True and no counts are set.
            result.Succeeded = True

            ' Must be stored before CheckCRMSettings, which builds its URL from this field.
            _CrmLocationId = crmLocationId

            'First, check whether syncing is allowed
            If CheckCRMSettings(_Authorization.Token) = True Then
                ' The guardian and each child are sent the same CRMExportData shape; only Id
                ' differs between calls.
                Dim enrollmentInfo = New CRMData.CRMExportData

                enrollmentInfo.Id = zalnevelSponsorPersonID
                enrollmentInfo.IntegrationPartnerId = 1

                Try
                    If My.Settings.CreateDataSyncLogFile Then
                        ' The dump has two lines: first a JSON-encoded text naming the family and
                        ' sponsor ids, then the serialized payload.
                        Dim guardianIDs As String = JsonConvert.SerializeObject(String.Format("CRM Family ID: {0}, CRM SPonsor ID: {1}", crmFamilyId, crmSponsorId), Formatting.None)

                        guardianIDs = String.Format("{0}{1}{2}", guardianIDs, Environment.NewLine, JsonConvert.SerializeObject(enrollmentInfo, Formatting.None))

                        File.WriteAllText(GetLogFileName(), guardianIDs)
                    End If
                Catch ex As Exception
                    'catching and moving on on purpose, we don;t want to mess up the flow if we can't log the export info
                End Try

                'export primary guardian
                CompletePrimaryGuardianExport(_Authorization.Token, crmFamilyId, enrollmentInfo)
                ' Set to 1 because exactly one guardian call is made, and this line is reached
                ' only if that call did not throw.
                result.TotalGuardians = 1
                result.TotalChildren = 0

                ' crmChildrenInfo is a comma-separated list of "crmChildId|zalnevelChildId" pairs.
                ' For example, "101|A7,102|B9" marks two children: CRM 101 with Id "A7" and CRM
                ' 102 with Id "B9".
                Dim familyChildrenID As String() = crmChildrenInfo.Split(","c)
                Dim currChildInfo() As String
                Dim currChildCrmID As Integer
                Dim currChildZalnevelID As String

                ' A piece without "|", such as "101", fails when index 1 is read. A trailing
                ' comma, as in "101|A7,", yields an empty piece that fails in CInt. Either
                ' exception leaves the loop for HandleExportError after the earlier calls have
                ' already been made.
                For i As Integer = 0 To familyChildrenID.Length - 1
                    currChildInfo = familyChildrenID(i).Split("|"c)
                    currChildCrmID = CInt(currChildInfo(0))

                    currChildZalnevelID = currChildInfo(1)

                    enrollmentInfo = New CRMData.CRMExportData

                    enrollmentInfo.Id = currChildZalnevelID
                    enrollmentInfo.IntegrationPartnerId = 1

                    Try
                        If My.Settings.CreateDataSyncLogFile Then
                            Dim guardianIDs As String = JsonConvert.SerializeObject(String.Format("CRM Family ID: {0}, CRM Child ID: {1}", crmFamilyId, currChildCrmID), Formatting.None)

                            guardianIDs = String.Format("{0}{1}{2}", guardianIDs, Environment.NewLine, JsonConvert.SerializeObject(enrollmentInfo, Formatting.None))

                            File.WriteAllText(GetLogFileName(), guardianIDs)
                        End If
                    Catch ex As Exception
                        'catching and moving on on purpose, we don;t want to mess up the flow if we can't log the export info
                    End Try

                    CompleteChildExport(_Authorization.Token, crmFamilyId, currChildCrmID, enrollmentInfo)
                    ' Incremented only after CompleteChildExport returns without throwing.
                    result.TotalChildren += 1
                Next

                result.IsSyncOn = True

                _Logger.Info(String.Format("CRM Sync Service: Exports process with TelmeTia succeeded. {0} Guardians marked as exported, {1} Children marked as exported.", result.TotalGuardians, result.TotalChildren))
            Else
                Dim message As String = "CRM Sync Service: Syncing is not enabled for this user. You must enable Data Syncing on telmetia.com."
                _Logger.Warn(message)
            End If

            Return result
        Catch ex As Exception
            Return HandleExportError(ex)
        End Try
    End Function

#Region "Data Sync"

    ''' <summary>
    ''' Full-payload sync. CRMDataSyncHelper.GetData builds everything, and PostData sends it in one
    ''' POST to _UpdatePath. Both validation messages are meant for HandleError. The schoolId text
    ''' starts with "CRM Sync Service:" and is kept as it is, while the location text produces the
    ''' mapping advice. With syncing off, the result is Succeeded with zero counts and IsSyncOn
    ''' False. DataSyncNewSync also falls back to this method.
    ''' </summary>
    Public Function DataSync(ByVal schoolId As Integer, ByVal crmLocationId As String) As CRMSyncServiceResult

        Try
            If schoolId <= 0 Then
                Throw New ArgumentNullException("schoolId", "CRM Sync Service: schoolId parameter must be greater than 0")
            End If

            If crmLocationId = String.Empty Then
                Throw New ArgumentNullException("crmLocationId", "crmLocationId parameter cannot be empty")
            End If

            _SchoolId = schoolId
            _CrmLocationId = crmLocationId
            ' The school id is given to the logger as well as the field, so both reflect the
            ' latest call.
            _Logger.SchoolId = _SchoolId

            Dim result As New CRMSyncServiceResult()
            result.Succeeded = True

            'First, check whether syncing is allowed
            If CheckCRMSettings(_Authorization.Token) = True Then

                SharedEventHelper.OnMessageSent("Syncing accounts...")

                Dim helper = New CRMDataSyncHelper(_SchoolId, _CrmLocationId)

                ' GetData runs before any logging or posting. If it throws, nothing is sent and
                ' HandleError builds the result.
                Dim data As CRMData.CRMPostData = helper.GetData()

                Try
                    If My.Settings.CreateDataSyncLogFile Then
                        Dim dataJson = JsonConvert.SerializeObject(data, Formatting.None)
                        File.WriteAllText(GetLogFileName(), dataJson)
                    End If
                Catch ex As Exception
                    'catching and moving on on purpose, we don;t want to mess up the flow if we can't log the export info
                End Try

                ' Counts are copied into the result only after PostData returns, so a failed post
                ' reports the error result from HandleError instead of partial counts.
                PostData(_Authorization.Token, data)

                result.TotalAccounts = data.TotalAccounts
                result.TotalPayors = data.TotalPayors

                result.IsSyncOn = True

                _Logger.Info(String.Format("CRM Sync Service: DataSync process with TelmeTia succeeded. {0} Accounts synced.", data.Accounts.Count))

                SharedEventHelper.OnMessageSent(String.Format("Syncing completed.{0}{1} Accounts synced.", Environment.NewLine, data.Accounts.Count))
            Else
                result.TotalAccounts = 0
                result.TotalPayors = 0
                result.IsSyncOn = False

                Dim message As String = "CRM Sync Service: Syncing is not enabled for this user. You must enable Data Syncing on telmetia.com."

                _Logger.Warn(message)

            End If

            Return result
        Catch ex As Exception
            Return HandleError(ex)
        End Try


    End Function

    ''' <summary>
    ''' this is the new sync that will eventually replace the existing sync
    ''' </summary>
    ''' <param name="schoolId"></param>
    ''' <param name="crmLocationId"></param>
    ''' <param name="crmCenterId"></param>
    ''' <returns></returns>
    Public Function DataSyncNewSync(schoolId As Integer, 
                                    crmLocationId As String, 
                                    crmCenterId As Integer, 
                                    Optional crmStatusMappings As List(Of CRMStatusMappingItem) = Nothing) As CRMSyncServiceResult

        ' Per-status sync. It posts centers, then classrooms for crmCenterId, then one account
        ' batch for each local enrollment status that has a CRM mapping. With no mappings it warns
        ' and falls back to DataSync before its own argument checks, so crmCenterId is not
        ' validated in that case. A failed status batch is recorded in Warnings and the loop
        ' continues; failures anywhere else end in HandleError.
        Try
            If crmStatusMappings Is Nothing OrElse crmStatusMappings.Count = 0 Then
                Dim message As String = String.Format("Warning: Extra is configured for sync by enrollment status, {0}" &
                                                      "but no Zalnevel/CRM enrollment status mappings exist. {1}" &
                                                      "Reverting to old sync.",
                                                      Environment.NewLine, Environment.NewLine)

                _Logger.Warn(message)
                SharedEventHelper.OnMessageSent(message)

                Return DataSync(schoolId, crmLocationId)
            End If

            If schoolId <= 0 Then
                Throw New ArgumentNullException("schoolId", "DataSyncNewSync: schoolId parameter must be greater than 0")
            End If

            If crmLocationId = String.Empty Then
                Throw New ArgumentNullException("crmLocationId", "DataSyncNewSync: crmLocationId parameter cannot be empty")
            End If

            If crmCenterId <= 0 Then
                Throw New ArgumentNullException("crmCenterId", "DataSyncNewSync: crmCenterId parameter must be greater than 0")
            End If

            _SchoolId = schoolId
            _CrmLocationId = crmLocationId
            _Logger.SchoolId = _SchoolId

            Dim result As New CRMSyncServiceResult()
            result.Succeeded = True

            Dim warnings As String = String.Empty

            Dim totalAccounts As Integer = 0
            Dim totalPayors As Integer = 0

            'First, check whether syncing is allowed
            If CheckCRMSettings(_Authorization.Token) = True Then
                Dim helper = New CRMDataSyncHelper(_SchoolId, _CrmLocationId)

                ' A second, separately authenticated instance built from the stored credentials,
                ' because empty user name and password select CheckAndSetAuth. It serves only the
                ' status and reason lookups below and is disposed with its logger at End Using. If
                ' its login throws, the whole sync ends in HandleError.
                Using crmSyncService = New CRMSyncService(DatabaseHelper.ConnectionString, _zalnevelUserId, "", "")
                    Dim currentDate As Date = Today.Date


                    ' Without a CRMEnrollmentDaysBack option, or with an empty value, the start
                    ' date is 30 days before today. A value of "45" gives 45 days before today. A
                    ' value that does not parse as an integer leaves the date at today.
                    Dim daysBackOD As OptionsDefault = OptionsDefault.LoadDefaultOption_ByDescription("CRMEnrollmentDaysBack", False)
                    If daysBackOD Is Nothing OrElse String.IsNullOrEmpty(daysBackOD.Value) Then
                        currentDate = DateAdd(DateInterval.Day, -30, Today.Date)
                    Else
                        Dim numDaysBack As Integer = 30

                        If Integer.TryParse(daysBackOD.Value, numDaysBack) Then
                            currentDate = DateAdd(DateInterval.Day, -numDaysBack, Today.Date)
                        End If
                    End If

                    SharedEventHelper.OnMessageSent("Getting account data...")
                    ' need to load infos into the Helper
                    helper.PreloadNewSync(currentDate)

                    SharedEventHelper.OnMessageSent("Getting center data...")
                    Dim centerData As CRMData.CRMPostDataCentersOnly = helper.GetCentersData()

                    SharedEventHelper.OnMessageSent("Getting classrooms data...")
                    Dim classroomData As CRMData.CRMClassroomsPostData = helper.GetClassroomData()

                    SharedEventHelper.OnMessageSent("Syncing center...")
                    ' Both counts are read before posting so the progress events report how many
                    ' items were sent. A failure in either the centers post or the classrooms post
                    ' ends the whole sync, unlike the per-status posts below.
                    Dim numCenters As Integer = centerData.SchoolInfoList.Count
                    PostCentersData(_Authorization.Token, centerData)
                    SharedEventHelper.OnCentersCompleted(numCenters)

                    SharedEventHelper.OnMessageSent("Syncing classrooms...")
                    Dim numClassrooms As Integer = classroomData.Classrooms.Count
                    ' Classrooms are always posted under crmCenterId, and only after the centers
                    ' post has returned.
                    PostClassroomData(_Authorization.Token, classroomData, crmCenterId)
                    SharedEventHelper.OnClassroomsCompleted(numClassrooms, crmCenterId)

                    SharedEventHelper.OnMessageSent("Syncing accounts...")
                    ' One post is made per Zalnevel enrollment status that maps to a CRM status.
                    ' Unmapped statuses are skipped without a warning.
                    For Each kvp In helper.EnrollmentStatusChildList

                        ' Reset before each status so that no totals from an earlier status remain
                        ' in the helper when GetAccountData runs.
                        helper.TotalAccounts = 0
                        helper.TotalPayors = 0

                        Dim enrollmentStatusCrmId As Integer = -1
                        ' After the mapping checks, reasonId becomes Nothing when the mapping
                        ' carries no reason (-1), or otherwise the mapped reason id.
                        Dim reasonId As New Nullable(Of Integer)(-1)

                        ' Find returns the first mapping whose EnrollmentStatusTID equals the
                        ' status key, so any later duplicate mapping for the same status is
                        ' ignored.
                        Dim statusItem As CRMStatusMappingItem = crmStatusMappings.Find(Function(s) s.EnrollmentStatusTID = kvp.Key)
                        ' no mapping for status found... skip it
                        If statusItem IsNot Nothing Then
                            ' Through the nested instance, the checks below call the server once
                            ' per mapped status. A status that has reasons but no mapped reason is
                            ' skipped with a warning. A status without reasons has its mapped
                            ' reason reset to -1, which changes the item inside crmStatusMappings
                            ' itself. A non-404 error from EnrollmentStatusHasReasons is not
                            ' caught inside the loop and ends the sync.
                            enrollmentStatusCrmId = statusItem.CRMStatusId

                            ' check that the status supports and has a reason... don't send -1 for reason
                            ' - only need to check once per status
                            If crmSyncService.Authenticated Then
                                ' # status #
                                If crmSyncService.EnrollmentStatusHasReasons(enrollmentStatusCrmId) Then
                                    ' status has reasons, but we have no reason mapping... skip it
                                    If statusItem.CRMReasonId = -1 Then
                                        ' Fetched only for the warning text. An empty name drops
                                        ' the name part of the message.
                                        Dim statusName As String = CRMStatusName(crmSyncService, enrollmentStatusCrmId)

                                        Dim message As String = String.Format("Accounts not synced for CRM Status Id: {0} {1}. " &
                                                                              "Status needs to have a Reason mapped with it.{2}",
                                                                              enrollmentStatusCrmId,
                                                                              IIf(Not String.IsNullOrEmpty(statusName), String.Format(",CRM Status Name: {0}", statusName), ""),
                                                                              Environment.NewLine)

                                        enrollmentStatusCrmId = -1 ' make it skip this status
                                        reasonId = -1

                                        ' Warnings accumulate across all statuses and are returned
                                        ' in result.Warnings at the end.
                                        warnings &= message

                                        _Logger.Warn(message)
                                    End If
                                Else
                                    ' status doesn't have reasons, so set it to -1
                                    If statusItem.CRMReasonId <> -1 Then ' status does NOT have reasons, but we have a reason mapping for it
                                        statusItem.CRMReasonId = -1
                                    End If
                                End If
                            End If

                            ' For example, a mapping with CRMReasonId 7 sends reason 7, while one
                            ' with -1 sends Nothing, so no reason is passed for that status.
                            If statusItem.CRMReasonId = -1 Then
                                reasonId = Nothing
                            Else
                                reasonId = statusItem.CRMReasonId
                            End If
                        Else
                            ' status doesn't map to an Extra status
                            enrollmentStatusCrmId = -1
                            reasonId = -1
                        End If

                        Dim data As CRMData.CRMPostDataByStatus = Nothing

                        ' Only positive CRM status ids are posted. The -1 set by either skip path
                        ' moves straight on to the next status.
                        If enrollmentStatusCrmId > 0 Then
                            ' This call sits outside the per-status Try below, so an exception
                            ' while building the data ends the whole sync in HandleError.
                            data = helper.GetAccountData(kvp.Key, enrollmentStatusCrmId, reasonId)

                            Try
                                If My.Settings.CreateDataSyncLogFile Then
                                    Dim dataJson = JsonConvert.SerializeObject(data, Formatting.None)
                                    File.WriteAllText(GetLogFileName(), dataJson)
                                End If
                            Catch ex As Exception
                                'catching and moving on on purpose, we don;t want to mess up the flow if we can't log the export info
                            End Try

                            Dim accountsSent As Integer = 0
                            ' The name lookup is a separate GET. CRMStatusName returns an empty
                            ' string on any error, and the progress text then shows only the id.
                            Dim statusName As String = CRMStatusName(crmSyncService, enrollmentStatusCrmId)

                            SharedEventHelper.OnMessageSent(String.Format("Sending accounts for {0}" &
                                                                          "CRM Status Id: {1}{2}{3}...",
                                                                          Environment.NewLine,
                                                                          enrollmentStatusCrmId,
                                                                          Environment.NewLine,
                                                                          IIf(Not String.IsNullOrEmpty(statusName), String.Format("CRM Status Name: {0}", statusName), "")))

                            ' Errors from this post are caught per status so the remaining
                            ' statuses still run.
                            Try
                                PostAccountDataByStatus(_Authorization.Token, data, enrollmentStatusCrmId)

                                accountsSent += data.TotalAccounts

                                ' accountsSent starts at 0 for each status, so the event receives
                                ' this batch's TotalAccounts together with GrandTotalAccounts.
                                SharedEventHelper.OnBatchCompleted(accountsSent, data.GrandTotalAccounts, enrollmentStatusCrmId)

                                result.TotalAccounts = data.TotalAccounts
                                result.TotalPayors = data.TotalPayors

                                ' These running sums, not the per-batch values assigned just
                                ' above, become the result totals after the loop.
                                totalAccounts += data.TotalAccounts
                                totalPayors += data.TotalPayors

                                result.IsSyncOn = True
                                _Logger.Info(String.Format("CRM Sync Service: DataSyncNewSync process with TelmeTia succeeded. {0} Accounts synced for CRM Status Id: {1}.", data.Accounts.Count, enrollmentStatusCrmId))
                            Catch ex As Exception
                                ' we want to catch an error here and move on to the next status. Log the error and do not throw an error back
                                Dim statusName1 As String = CRMStatusName(crmSyncService, enrollmentStatusCrmId)

                                warnings &= String.Format("Accounts not synced for CRM Status Id: {0} {1}. Error returned: {2}{3}",
                                                          enrollmentStatusCrmId,
                                                          IIf(Not String.IsNullOrEmpty(statusName1), String.Format(",CRM Status Name: {0}", statusName1), ""),
                                                          ex.Message,
                                                          Environment.NewLine)

                                ' The whole accumulated warnings text is logged each time, so
                                ' earlier warnings appear again in later log entries.
                                _Logger.Warn(warnings)
                            End Try
                        End If
                    Next

                    SharedEventHelper.OnMessageSent("Syncing completed.")
                End Using
            Else
                result.TotalAccounts = 0
                result.TotalPayors = 0
                result.IsSyncOn = False

                Dim message As String = String.Format("Warning: Syncing is not enabled for this user. {0}" &
                                                          "You must enable Data Syncing on telmetia.com.", Environment.NewLine)

                SharedEventHelper.OnMessageSent(message)

                _Logger.Warn(message)
            End If

            ' Applies to both branches; when syncing is off, the sums are still 0.
            result.TotalPayors = totalPayors
            result.TotalAccounts = totalAccounts

            result.Warnings = warnings

            Return result
        Catch ex As Exception
            Return HandleError(ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the status name from the given instance's GetEnrollmentStatus, or an empty string on
    ''' any exception. Callers can therefore build messages without their own error handling.
    ''' </summary>
    Private Function CRMStatusName(crmSyncService As CRMSyncService, statusId As Integer) As String
        Dim result As String

        Try
            result = crmSyncService.GetEnrollmentStatus(statusId).Name
        Catch ex As Exception
            result = String.Empty
        End Try

        Return result
    End Function

#Region "Private Methods"

    ''' <summary>
    ''' Turns any exception from DataSync or DataSyncNewSync into a failed result. It logs the error
    ''' with the last URL from ErrorHelper.Url, and with the user name when known, then adds advice
    ''' found by searching the message text. Branches are tested in order and the first match wins,
    ''' so a message containing both "500" and "404" gets only the 500 advice. Most branches append
    ''' to ex.Message. The unrecognised-school and location-mapping branches replace it instead.
    ''' </summary>
    Private Function HandleError(ByVal ex As Exception) As CRMSyncServiceResult

        Dim result As New CRMSyncServiceResult
        result.Succeeded = False
        result.ErrorMessage = ex.Message

        Dim baseMessage As String = String.Format(" Last CRM url hit: {0}.", ErrorHelper.Url)

        If _userInfo IsNot Nothing Then
            _Logger.Error(String.Format("Error for CRM user {0}.{1} Error message: {2}", _userInfo.Username, baseMessage, ex.Message), ex)
        Else
            _Logger.Error(String.Format("{0} Error message: {1}", baseMessage, ex.Message), ex)
        End If

        ' Matching is a plain substring search anywhere in the text, including any URL quoted
        ' inside the message.
        If ex.Message.Contains("500") Then
            result.ErrorMessage &= " Contact TelmeTia if problem persists."
        ElseIf ex.Message.Contains("401") Then
            result.ErrorMessage &= String.Format(" Have you changed your TelmeTia password recently?{0}", Environment.NewLine) &
                                            "If so, restart the Extra and click the 'Reenter Password' button to update your password."
        ElseIf ex.Message.Contains("403") Then
            result.ErrorMessage &= String.Format("{0}Your user account with TelmeTia.com currently does not have ", Environment.NewLine) &
                                            String.Format("sufficient privileges {0}to initiate a Data Sync. Contact TelmeTia Support to resolve this.", Environment.NewLine)
        ElseIf ex.Message.Contains("404") Then
            result.ErrorMessage &= " The resource you are trying to access is unknown. Contact TelmeTia if problem persists."
        ElseIf ex.Message.Contains("PostData Update Failure") Then
            result.ErrorMessage = "The school you are trying update is not recognized by TelmeTia. Contact TelmeTia Support to resolve this issue."
        ElseIf ex.Message.Contains("CRM Sync Service:") OrElse ex.Message.Contains("CRMLogManager") Then
            'just log the message. Do not reset the message.
        ElseIf ex.Message.Contains("crmLocationId parameter cannot be empty") Then
            result.ErrorMessage = String.Format("It appears you are attempting to Sync Data without mapping Locations with TelmeTia. Please restart the Extra{0}", Environment.NewLine) &
                                            "and in the Map TelmeTia Dialog, ensure locations are properly set."
        Else
            result.ErrorMessage &= String.Format("{0}Something has gone wrong. If this is the first time syncing with TelmeTia or if it has been a long time since ", Environment.NewLine) &
                                            "the last sync, you may have to restart the process a few times due to the volume of data transferred." &
                                            String.Format("{0}If the problem persists, contact Zalnevel Software Support.", Environment.NewLine)
        End If

        Return result

    End Function

#End Region

#End Region

#End Region

#Region "Export"

    ''' <summary>
    ''' Export version of HandleError, with the same ordered substring checks, returning a
    ''' CRMExportServiceResult. Its 500 and 404 advice also repeats the last URL from
    ''' ErrorHelper.Url. It has no branch for PostData messages, since exports never call PostData.
    ''' </summary>
    Private Function HandleExportError(ByVal ex As Exception) As CRMExportServiceResult

        Dim result As New CRMExportServiceResult
        result.Succeeded = False
        result.ErrorMessage = ex.Message

        Dim baseMessage As String = String.Format(" Last CRM url hit: {0}.", ErrorHelper.Url)

        If _userInfo IsNot Nothing Then
            _Logger.Error(String.Format("Error for CRM user {0}. {1} Error message: {2}", _userInfo.Username, baseMessage, ex.Message), ex)
        Else
            _Logger.Error(String.Format("{0} Error measseg: {1}", baseMessage, ex.Message), ex)
        End If

        If ex.Message.Contains("500") Then
            result.ErrorMessage &= String.Format(" Contact TelmeTia if problem persists.{0}Here was the last CRM url contacted: {1}", vbCrLf, ErrorHelper.Url)
        ElseIf ex.Message.Contains("401") Then
            result.ErrorMessage &= String.Format(" Have you changed your TelmeTia password recently?{0}", Environment.NewLine) &
                                          "If so, restart the Extra and click the 'Reenter Password' button to update your password."
        ElseIf ex.Message.Contains("403") Then
            result.ErrorMessage &= String.Format("{0}Your user account with TelmeTia.com currently does not have ", Environment.NewLine) &
                                           String.Format("sufficient privileges {0}to initiate contact with CRM. Contact TelmeTia Support to resolve this.", Environment.NewLine)
        ElseIf ex.Message.Contains("404") Then
            result.ErrorMessage &= String.Format(" The resource you are trying to access is unknown. Contact TelmeTia if problem persists.{0}Here was the last CRM url contacted: {1}", vbCrLf, ErrorHelper.Url)
        ElseIf ex.Message.Contains("CRM Sync Service:") OrElse ex.Message.Contains("CRMLogManager") Then
            'just log the message. Do not reset the message.
        ElseIf ex.Message.Contains("crmLocationId parameter cannot be empty") Then
            result.ErrorMessage = String.Format("It appears you are attempting to Export Data without mapping Locations with TelmeTia. Please restart the Extra{0}", Environment.NewLine) &
                                          "and in the Map TelmeTia Dialog, ensure locations are properly set."
        Else
            result.ErrorMessage &= String.Format("{0}Something has gone wrong.{1}If the problem persists, contact Zalnevel Software Support.", Environment.NewLine, Environment.NewLine)
        End If

        Return result

    End Function

#End Region

#Region "Shared"
    ' This function handles the authentication of the user with TelmeTia
    Private Function Authenticate(ByVal authInfo As CRMData.CRMAuthorizationRequest) As CRMData.CRMAuthorizationResponse

        ' Posts the credentials as UTF-8 JSON to the login path without a bearer header, and reads
        ' the whole reply into the response object. A Nothing result, or a token equal to
        ' String.Empty (which in VB also matches Nothing), throws a message starting with "CRM
        ' Sync Service:". Error statuses surface earlier, as exceptions from GetResponse.
        Dim json As String = JsonConvert.SerializeObject(authInfo)
        Dim byteArray() As Byte = Encoding.UTF8.GetBytes(json)
        Dim response As HttpWebResponse

        ErrorHelper.Url = String.Empty

        ' ErrorHelper.Url is written before the request so that, if GetResponse throws, the error
        ' handlers report this login URL.
        Dim url As String = _CrmApiBaseUrl & _LoginPath

        ErrorHelper.Url = url

        'POST to get the SmdToken
        Dim req As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
        req.Method = "POST"
        ' ContentLength uses the UTF-8 byte count rather than the character count, so non-ASCII
        ' characters in the credentials are measured correctly.
        req.ContentLength = byteArray.Length
        req.ContentType = "application/json"

        Using dataStream As Stream = req.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
        End Using

        response = DirectCast(req.GetResponse(), HttpWebResponse)

        Dim smdAuthorization As CRMData.CRMAuthorizationResponse

        Using responseStream As Stream = response.GetResponseStream()
            Dim reader As New StreamReader(responseStream)
            Dim responseFromServer As String = reader.ReadToEnd()
            smdAuthorization = JsonConvert.DeserializeObject(Of CRMData.CRMAuthorizationResponse)(responseFromServer)
        End Using

        If smdAuthorization Is Nothing OrElse smdAuthorization.Token = String.Empty Then
            Throw New Exception(String.Format("CRM Sync Service: TelmeTia API {0} returned data in a format unknown to Zalnevel. For assistance, please Contact TelmeTia.", url))
        End If

        If Not response Is Nothing Then
            response.Close()
        End If

        Return smdAuthorization

    End Function

    ' Checks whether data syncing is enabled for the current location
    Private Function CheckCRMSettings(ByVal token As String) As Boolean

        ' The URL is base + "/integrations/zalnevel/info/" + _CrmLocationId; with an empty id it
        ' ends in "/info/".
        ErrorHelper.Url = String.Empty

        ' Every sync and export path decides whether to proceed on the SyncEnabled value returned
        ' here. GetResponse already throws on error statuses, so the StatusCode test only rejects
        ' codes it lets through, such as 204.
        Dim response As HttpWebResponse

        Dim url As String = String.Format("{0}{1}/{2}", _CrmApiBaseUrl, _SettingsPath, _CrmLocationId)

        ErrorHelper.Url = url

        Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
        request.Method = "GET"

        request.Headers.Add("Authorization", "Bearer " & token)

        response = DirectCast(request.GetResponse(), HttpWebResponse)

        If response.StatusCode <> HttpStatusCode.OK Then
            Throw New Exception(String.Format("CheckCRMSettings: GET Failed. Received HTTP status from {0}: {1}", url, response.StatusCode))
        End If

        Dim settings As CRMData.CRMSettingsResponse
        ' IsoDateTimeConverter reads ISO 8601 date fields in the settings reply.
        Dim dateConverter As New IsoDateTimeConverter()

        Using responseStream As Stream = response.GetResponseStream()
            Dim reader As New StreamReader(responseStream)
            Dim responseFromServer As String = reader.ReadToEnd()
            settings = JsonConvert.DeserializeObject(Of CRMData.CRMSettingsResponse)(responseFromServer, dateConverter)
        End Using

        If settings Is Nothing Then
            Throw New Exception(String.Format("CRM Sync Service: TelmeTia API {0} returned data in a format unknown to Zalnevel. For assistance, please Contact TelmeTia.", url))
        End If

        If Not response Is Nothing Then
            response.Close()
        End If

        ' A reply that parses but has SyncEnabled False sends callers into their sync-disabled
        ' branch rather than into an error.
        Return settings.SyncEnabled

    End Function

#End Region

#Region "Export"

    ''' <summary>
    ''' Export primary guardian
    ''' </summary>
    ''' <param name="token">bearer token</param>
    ''' <param name="crmFamilyId">The integer ID set in CRM for the family</param>
    ''' <param name="data">A collection of family info and Child ID's</param>
    ''' <remarks></remarks>
    Private Sub CompletePrimaryGuardianExport(ByVal token As String, ByVal crmFamilyId As Integer, ByVal data As CRMData.CRMExportData)

        ' Sends the export data as JSON with PUT. Failures while building or writing the request
        ' are rethrown as "Service: url failed". Failures from GetResponse get a 404-specific
        ' message when the text contains "404", and otherwise have their text wrapped. The non-200
        ' exception thrown inside the second Try is caught by that same Catch, so callers see it
        ' in the wrapped form.
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing

        'Make sure all required fields are available
        If data Is Nothing Then Throw New Exception(String.Format("CompletePrimaryGuardianExport: No data to post."))
        If String.IsNullOrEmpty(token) Then Throw New Exception(String.Format("CompletePrimaryGuardianExport: Bearer token was empty. Could not post data."))

        ErrorHelper.Url = String.Empty

        ' For example, crmFamilyId 42 gives base + "/families/42/complete-export".
        Dim url As String = _CrmApiBaseUrl & String.Format(_CompleteGuardianExportPath, crmFamilyId)

        ErrorHelper.Url = url

        Try
            Dim json As String = JsonConvert.SerializeObject(data)
            Dim byteArray() As Byte = Encoding.UTF8.GetBytes(json)

            request = DirectCast(WebRequest.Create(url), HttpWebRequest)
            request.Method = "PUT"
            request.ContentLength = byteArray.Length
            request.ContentType = "application/json"

            'Add bearer token for authorization purposes
            request.Headers.Add("Authorization", "Bearer " & token)
            Using dataStream As Stream = request.GetRequestStream()
                dataStream.Write(byteArray, 0, byteArray.Length)
            End Using
        Catch ex As Exception
            Throw New Exception(String.Format("Service: {0} failed. Error: {1}", url, ex.Message))
        End Try

        Try
            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode <> HttpStatusCode.OK Then
                Throw New Exception(String.Format("CompletePrimaryGuardianExport: POST Failed for service: {0}. Received HTTP code: {1}", url, response.StatusCode))
            End If
        Catch ex As Exception

            If ex.Message.Contains("404") Then
                Throw New Exception(String.Format("CompletePrimaryGuardianExport Update Failure (404 Not Found) for service: {0}.", url))
            End If

            Throw New Exception(String.Format("Service: {0} failed. Error: {1}", url, ex.Message))
        Finally
            ' Runs in Finally, so the response is closed whether or not the status check threw.
            If Not response Is Nothing Then
                response.Close()
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Export a specific child
    ''' </summary>
    ''' <param name="token">bearer token</param>
    ''' <param name="crmFamilyId">The integer ID set in CRM for the family</param>
    ''' <param name="crmChildId">The integer ID set in CRM for a child</param>
    ''' <param name="data">A collection of family info and Child ID's</param>
    ''' <remarks></remarks>
    Private Sub CompleteChildExport(ByVal token As String, ByVal crmFamilyId As Integer, crmChildId As Integer, ByVal data As CRMData.CRMExportData)

        ' Same request and error handling as CompletePrimaryGuardianExport, against the child
        ' path; family 42 and child 101 give base + "/families/42/children/101/complete-export".
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing

        'Make sure all required fields are available
        If data Is Nothing Then Throw New Exception(String.Format("CompleteChildExport: No data to post."))
        If String.IsNullOrEmpty(token) Then Throw New Exception(String.Format("CompleteChildExport: Bearer token was empty. Could not post data."))

        ErrorHelper.Url = String.Empty

        Dim url As String = _CrmApiBaseUrl & String.Format(_CompleteChildExportPath, crmFamilyId, crmChildId)

        ErrorHelper.Url = url

        Try
            Dim json As String = JsonConvert.SerializeObject(data)
            Dim byteArray() As Byte = Encoding.UTF8.GetBytes(json)

            request = DirectCast(WebRequest.Create(url), HttpWebRequest)
            request.Method = "PUT"
            request.ContentLength = byteArray.Length
            request.ContentType = "application/json"

            ' Add bearer token for authorization purposes
            request.Headers.Add("Authorization", "Bearer " & token)
            Using dataStream As Stream = request.GetRequestStream()
                dataStream.Write(byteArray, 0, byteArray.Length)
            End Using
        Catch ex As Exception
            Throw New Exception(String.Format("Service: {0} failed. Error: {1}", url, ex.Message))
        End Try

        Try
            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode <> HttpStatusCode.OK Then
                Throw New Exception(String.Format("CompleteChildExport: POST Failed for service: {0}. Received HTTP code: {1}", url, response.StatusCode))
            End If
        Catch ex As Exception

            If ex.Message.Contains("404") Then
                Throw New Exception(String.Format("CompleteChildExport Update Failure (404 Not Found) for service: {0}.", url))
            End If

            Throw New Exception(String.Format("Service: {0} failed. Error: {1}", url, ex.Message))
        Finally
            If Not response Is Nothing Then
                response.Close()
            End If
        End Try

    End Sub

#End Region

#Region "data sync"

    Private Sub PostData(ByVal token As String, ByVal data As CRMData.CRMPostData)

        ' Single POST of the whole CRMPostData payload built by DataSync. Its messages quote
        ' ErrorHelper.Url, which equals url here because it is set just before the request. Its
        ' 404 message starts with "PostData Update Failure".
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing

        'Make sure all required fields are available
        If data Is Nothing Then Throw New Exception(String.Format("PostData: No data to post."))
        If String.IsNullOrEmpty(token) Then Throw New Exception(String.Format("PostData: Bearer token was empty. Could not post data."))

        ErrorHelper.Url = String.Empty

        Dim url As String = _CrmApiBaseUrl & _UpdatePath

        ErrorHelper.Url = url

        Try
            Dim json As String = JsonConvert.SerializeObject(data)
            Dim byteArray() As Byte = Encoding.UTF8.GetBytes(json)

            request = DirectCast(WebRequest.Create(url), HttpWebRequest)
            request.Method = "POST"
            request.ContentLength = byteArray.Length
            request.ContentType = "application/json"

            ' Add bearer token for authorization purposes
            request.Headers.Add("Authorization", "Bearer " & token)
            Using dataStream As Stream = request.GetRequestStream()
                dataStream.Write(byteArray, 0, byteArray.Length)
            End Using
        Catch ex As Exception
            Throw New Exception(String.Format("Service: {0} failed. Error: {1}", ErrorHelper.Url, ex.Message))
        End Try

        Try

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode <> HttpStatusCode.OK Then
                Throw New Exception(String.Format("PostData: POST Failed for service: {0}. Received HTTP code: {1}", ErrorHelper.Url, response.StatusCode))
            End If

        Catch ex As Exception

            If ex.Message.Contains("404") Then
                Throw New Exception(String.Format("PostData Update Failure (404 Not Found) for service: {0}.", ErrorHelper.Url))
            End If

            Throw New Exception(String.Format("Service: {0} failed. Error: {1}", ErrorHelper.Url, ex.Message))
        Finally
            If Not response Is Nothing Then
                response.Close()
            End If
        End Try

    End Sub

    Private Sub PostAccountDataByStatus(ByVal token As String, ByVal data As CRMData.CRMPostDataByStatus, ByVal crmStatusId As Integer)

        ' Posts one status batch. Unlike PostData, it logs the full JSON whenever building,
        ' writing or sending fails. It allows 200000 ms (200 seconds) before timing out, twice the
        ' HttpWebRequest default of 100 seconds. The validation checks throw before
        ' ErrorHelper.Url is updated.
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing

        'Make sure all required fields are available
        If crmStatusId <= 0 Then Throw New Exception(String.Format("PostDataByStatus: Must have valid CRM Enrollment Status."))
        If data Is Nothing Then Throw New Exception(String.Format("PostDataByStatus: No data to post."))
        If String.IsNullOrEmpty(token) Then Throw New Exception(String.Format("PostDataByStatus: Bearer token was empty. Could not post data."))

        ErrorHelper.Url = String.Empty

        Dim url As String = _CrmApiBaseUrl & String.Format(_UpdatePathByStatus, crmStatusId)

        ErrorHelper.Url = url

        ' Declared outside the Try so both Catch blocks can log it. If serialization itself fails,
        ' the logged JSON is empty.
        Dim json As String = String.Empty

        Try
            json = JsonConvert.SerializeObject(data)
            Dim byteArray() As Byte = Encoding.UTF8.GetBytes(json)

            request = DirectCast(WebRequest.Create(url), HttpWebRequest)
            request.Method = "POST"
            request.ContentLength = byteArray.Length
            request.ContentType = "application/json"

            ' Add bearer token for authorization purposes
            request.Headers.Add("Authorization", "Bearer " & token)
            request.Timeout = 200000

            Using dataStream As Stream = request.GetRequestStream()
                dataStream.Write(byteArray, 0, byteArray.Length)
            End Using
        Catch ex As Exception

            _Logger.Error(String.Format("The service: {0} failed. Here is the json sent:{1}{2}", url, Environment.NewLine, json), ex)

            Throw New Exception(String.Format("Service: {0} failed. Error: {1}", url, ex.Message))
        End Try

        Try

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode <> HttpStatusCode.OK Then
                Throw New Exception(String.Format("PostDataByStatus: POST Failed for service: {0}. Received HTTP code: {1}", url, response.StatusCode))
            End If

        Catch ex As Exception

            _Logger.Error(String.Format("The service: {0} failed. Here is the json sent:{1}{2}", url, Environment.NewLine, json), ex)

            If ex.Message.Contains("404") Then
                Throw New Exception(String.Format("PostDataByStatus Update Failure (404 Not Found) for service: {0}.", url))
            End If

            Throw New Exception(String.Format("Service: {0} failed. Error: {1}", url, ex.Message))
        Finally
            If Not response Is Nothing Then
                response.Close()
            End If
        End Try

    End Sub

    Private Sub PostCentersData(ByVal token As String, ByVal data As CRMData.CRMPostDataCentersOnly)

        ' Posts the centers-only payload to _UpdateCentersPath. It logs the JSON on failure like
        ' PostAccountDataByStatus, but keeps the default request timeout.
        Dim request As HttpWebRequest
        Dim response As HttpWebResponse = Nothing

        'Make sure all required fields are available
        If data Is Nothing Then Throw New Exception(String.Format("PostCentersData: No data to post."))
        If String.IsNullOrEmpty(token) Then Throw New Exception(String.Format("PostCentersData: Bearer token was empty. Could not post data."))

        ErrorHelper.Url = String.Empty

        Dim url As String = _CrmApiBaseUrl & _UpdateCentersPath

        ErrorHelper.Url = url

        Dim json As String = String.Empty

        Try
            json = JsonConvert.SerializeObject(data)
            Dim byteArray() As Byte = Encoding.UTF8.GetBytes(json)

            request = DirectCast(WebRequest.Create(url), HttpWebRequest)
            request.Method = "POST"
            request.ContentLength = byteArray.Length
            request.ContentType = "application/json"

            ' Add bearer token for authorization purposes
            request.Headers.Add("Authorization", "Bearer " & token)
            Using dataStream As Stream = request.GetRequestStream()
                dataStream.Write(byteArray, 0, byteArray.Length)
            End Using
        Catch ex As Exception

            _Logger.Error(String.Format("The service: {0} failed. Here is the json sent:{1}{2}", url, Environment.NewLine, json), ex)

            Throw New Exception(String.Format("Service: {0} failed. Error: {1}", url, ex.Message))
        End Try

        Try

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode <> HttpStatusCode.OK Then
                Throw New Exception(String.Format("PostCentersData: POST Failed for service: {0}. Received HTTP code: {1}", url, response.StatusCode))
            End If

        Catch ex As Exception

            _Logger.Error(String.Format("The service: {0} failed. Here is the json sent:{1}{2}", url, Environment.NewLine, json), ex)

            If ex.Message.Contains("404") Then
                Throw New Exception(String.Format("PostCentersData Update Failure (404 Not Found) for service: {0}.", url))
            End If

            Throw New Exception(String.Format("Service: {0} failed. Error: {1}", url, ex.Message))
        Finally
            If Not response Is Nothing Then
                response.Close()
            End If
        End Try

    End Sub

#End Region

#Region "Centers"

    Public Function GetCenters(ByVal crmLocationId As String) As List(Of CRMData.CRMCenter)

        ' Reads centers in pages of 100 by offset and adds each page to the list. With a non-empty
        ' crmLocationId, it stops as soon as a center with that CRMLocationId is in the list and
        ' returns what has been read so far. Otherwise it reads until the offset reaches
        ' X-Total-Count or a page comes back empty.
        Dim response As HttpWebResponse = Nothing

        ErrorHelper.Url = String.Empty

        ' Starting guess for the total, replaced after the first page when the X-Total-Count
        ' header is present.
        Dim total As Integer = 500
        Dim itemCount As Integer = 0

        Dim url As String = String.Format("{0}{1}?{2}", _CrmApiBaseUrl, _CentersPath, GetPagination(0, 100))

        ErrorHelper.Url = url

        Dim centers As New List(Of CRMData.CRMCenter)

        Do While itemCount <= total

            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
            request.Method = "GET"

            ' Like the other readers, this takes the token from _Authorization, whereas the Post
            ' methods receive it as an argument.
            request.Headers.Add("Authorization", "Bearer " & _Authorization.Token)

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode <> HttpStatusCode.OK Then
                Throw New Exception(String.Format("GetCenters: GET Failed. Received HTTP status from {0}: {1}", ErrorHelper.Url, response.StatusCode))
            End If

            Dim headerValue As String = response.Headers.Get("X-Total-Count")

            If Not String.IsNullOrEmpty(headerValue) Then
                ' CInt throws on a non-numeric header, which ends the read with an exception.
                total = CInt(headerValue)
            End If

            Dim centerPage As List(Of CRMData.CRMCenter)

            Using responseStream As Stream = response.GetResponseStream()
                Dim reader As New StreamReader(responseStream)
                Dim responseFromServer As String = reader.ReadToEnd()
                centerPage = JsonConvert.DeserializeObject(Of List(Of CRMData.CRMCenter))(responseFromServer)
            End Using

            If centerPage Is Nothing Then
                Throw New Exception(String.Format("CRM Sync Service: TelmeTia API {0} returned data in a format unknown to Zalnevel. For assistance, please Contact TelmeTia.", ErrorHelper.Url))
            End If

            centers.AddRange(centerPage)

            ' For example, if the wanted location is on the first page, the method returns after
            ' one request with at most 100 centers instead of the whole list.
            If Not String.IsNullOrEmpty(crmLocationId) AndAlso centers.Find(Function(p) p.CRMLocationId = crmLocationId) IsNot Nothing Then
                If Not response Is Nothing Then
                    response.Close()
                End If

                Return centers
            End If

            itemCount += centerPage.Count

            ' The next offset is the number of items read so far, so it follows the page sizes the
            ' server actually returned. With X-Total-Count 230, requests go to offsets 0, 100 and
            ' 200, and after the third page 230 >= 230 ends the loop.
            Dim offSet As Integer = itemCount

            ' An empty page ends the read as well: without X-Total-Count the total stays 500.
            If offSet >= total OrElse centerPage.Count = 0 Then
                Exit Do
            End If

            url = String.Format("{0}{1}?{2}", _CrmApiBaseUrl, _CentersPath, GetPagination(offSet, 100))
            ErrorHelper.Url = url
        Loop

        If Not response Is Nothing Then
            response.Close()
        End If

        Return centers

    End Function

#End Region

#Region "Common functions"

    ''' <summary>
    ''' Builds the query part without a leading "?" or "&amp;", which callers add themselves;
    ''' GetPagination(200, 100) returns "offset=200&amp;limit=100".
    ''' </summary>
    Private Function GetPagination(ByVal offSet As Integer, ByVal limit As Integer) As String

        Return String.Format("offset={0}&limit={1}", offSet, limit)

    End Function

#End Region

#Region "Enrollments"

    Public Function GetEnrollments(Optional ByVal centerId As Integer = -1) As List(Of CRMData.CRMEnrollments)
        ' Reads every enrollment in pages of 100. The center_ids filter is added only when
        ' centerId is positive, so the default -1 returns enrollments for all centers. Each page's
        ' URL is rebuilt from scratch with the new offset and the same filter.
        Dim response As HttpWebResponse = Nothing

        Dim total As Integer = 500
        Dim itemCount As Integer = 0

        ErrorHelper.Url = String.Empty

        Dim url As String = String.Format("{0}{1}", _CrmApiBaseUrl, _EnrollmentsPath)

        If centerId > 0 Then
            ' For example, centerId 8 gives "/enrollments?center_ids=8&offset=0&limit=100".
            url = String.Format("{0}?center_ids={1}&{2}", url, centerId, GetPagination(0, 100))
        Else
            url = String.Format("{0}?{1}", url, GetPagination(0, 100))
        End If

        ErrorHelper.Url = url

        Dim enrollments As New List(Of CRMData.CRMEnrollments)

        Do While itemCount <= total

            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
            request.Method = "GET"

            request.Headers.Add("Authorization", "Bearer " & _Authorization.Token)

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode <> HttpStatusCode.OK Then
                Throw New Exception(String.Format("GetEnrollments (List): GET Failed. Received HTTP status from {0}: {1}", ErrorHelper.Url, response.StatusCode))
            End If

            Dim headerValue As String = response.Headers.Get("X-Total-Count")

            If Not String.IsNullOrEmpty(headerValue) Then
                total = CInt(headerValue)
            End If

            Dim enrollmentPage As List(Of CRMData.CRMEnrollments)

            Using responseStream As Stream = response.GetResponseStream()
                Dim reader As New StreamReader(responseStream)
                Dim responseFromServer As String = reader.ReadToEnd()
                enrollmentPage = JsonConvert.DeserializeObject(Of List(Of CRMData.CRMEnrollments))(responseFromServer)
            End Using

            If enrollmentPage Is Nothing Then
                Throw New Exception(String.Format("CRM Sync Service: TelmeTia API {0} returned data in a format unknown to Zalnevel. For assistance, please Contact TelmeTia.", ErrorHelper.Url))
            End If

            enrollments.AddRange(enrollmentPage)

            itemCount += enrollmentPage.Count

            Dim offSet As Integer = itemCount

            ' An empty page ends the read as well: without X-Total-Count the total stays 500.
            If offSet >= total OrElse enrollmentPage.Count = 0 Then
                Exit Do
            End If

            url = String.Format("{0}{1}", _CrmApiBaseUrl, _EnrollmentsPath)

            If centerId > 0 Then
                url = String.Format("{0}?center_ids={1}&{2}", url, centerId, GetPagination(offSet, 100))
            Else
                url = String.Format("{0}?{1}", url, GetPagination(offSet, 100))
            End If

            ErrorHelper.Url = url
        Loop

        If Not response Is Nothing Then
            response.Close()
        End If

        Return enrollments
    End Function

    Public Function GetEnrollments(ByVal enrollmentLink As String) As CRMData.CRMEnrollments

        ' Fetches one enrollment from a link path returned by the API. Removing "/api/v3" keeps
        ' that prefix from being doubled when the base URL already ends with it, so a link
        ' "/api/v3/enrollments/7" becomes base + "/enrollments/7". A Nothing link throws at
        ' Replace.
        ErrorHelper.Url = String.Empty

        Dim url As String = String.Format("{0}{1}", _CrmApiBaseUrl, enrollmentLink.Replace("/api/v3", String.Empty))

        ErrorHelper.Url = url

        Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
        request.Method = "GET"

        request.Headers.Add("Authorization", "Bearer " & _Authorization.Token)

        Dim response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)

        If response.StatusCode <> HttpStatusCode.OK Then
            Throw New Exception(String.Format("GetEnrollments: GET Failed. Received HTTP status from {0}: {1}", ErrorHelper.Url, response.StatusCode))
        End If

        Dim enrollment As CRMData.CRMEnrollments

        Using responseStream As Stream = response.GetResponseStream()
            Dim reader As New StreamReader(responseStream)
            Dim responseFromServer As String = reader.ReadToEnd()
            enrollment = JsonConvert.DeserializeObject(Of CRMData.CRMEnrollments)(responseFromServer)
        End Using

        If enrollment Is Nothing Then
            Throw New Exception(String.Format("GetEnrollments: TelmeTia API {0} returned data in a format unknown to Zalnevel. For assistance, please Contact TelmeTia.", ErrorHelper.Url))
        End If

        If Not response Is Nothing Then
            response.Close()
        End If

        Return enrollment
    End Function

#End Region

#Region "Enrollment Status"

    Public Function GetEnrollmentStatuses() As List(Of CRMData.CRMEnrollmentStatus)
        ' Pages through the statuses path 100 at a time and returns all statuses. It uses the same
        ' stopping rules as GetCenters, without the early return.
        Dim response As HttpWebResponse = Nothing

        ErrorHelper.Url = String.Empty

        Dim total As Integer = 500
        Dim itemCount As Integer = 0

        Dim url As String = String.Format("{0}{1}?{2}", _CrmApiBaseUrl, _EnrollmentStatusPath, GetPagination(0, 100))

        ErrorHelper.Url = url

        Dim statuses As New List(Of CRMData.CRMEnrollmentStatus)

        Do While itemCount <= total

            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
            request.Method = "GET"

            request.Headers.Add("Authorization", "Bearer " & _Authorization.Token)

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode <> HttpStatusCode.OK Then
                Throw New Exception(String.Format("GetEnrollmentStatuses: GET Failed. Received HTTP status from {0}: {1}", ErrorHelper.Url, response.StatusCode))
            End If

            Dim headerValue As String = response.Headers.Get("X-Total-Count")

            If Not String.IsNullOrEmpty(headerValue) Then
                total = CInt(headerValue)
            End If

            Dim statusPage As List(Of CRMData.CRMEnrollmentStatus)

            Using responseStream As Stream = response.GetResponseStream()
                Dim reader As New StreamReader(responseStream)
                Dim responseFromServer As String = reader.ReadToEnd()
                statusPage = JsonConvert.DeserializeObject(Of List(Of CRMData.CRMEnrollmentStatus))(responseFromServer)
            End Using

            If statusPage Is Nothing Then
                Throw New Exception(String.Format("GetEnrollmentStatuses: TelmeTia API {0} returned data in a format unknown to Zalnevel. For assistance, please Contact TelmeTia.", ErrorHelper.Url))
            End If

            statuses.AddRange(statusPage)

            itemCount += statusPage.Count

            Dim offSet As Integer = itemCount

            ' An empty page ends the read as well: without X-Total-Count the total stays 500.
            If offSet >= total OrElse statusPage.Count = 0 Then
                Exit Do
            End If

            url = String.Format("{0}{1}?{2}", _CrmApiBaseUrl, _EnrollmentStatusPath, GetPagination(offSet, 100))
            ErrorHelper.Url = url
        Loop

        If Not response Is Nothing Then
            response.Close()
        End If

        Return statuses
    End Function

    Public Function GetEnrollmentStatus(statusId As Integer) As CRMData.CRMEnrollmentStatus
        ' Single GET of "/statuses/{statusId}". CRMStatusName calls it on the nested instance and
        ' swallows its exceptions.
        ErrorHelper.Url = String.Empty

        Dim url As String = String.Format("{0}{1}/{2}", _CrmApiBaseUrl, _EnrollmentStatusPath, statusId)

        ErrorHelper.Url = url

        Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
        request.Method = "GET"

        request.Headers.Add("Authorization", "Bearer " & _Authorization.Token)

        Dim response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)

        If response.StatusCode <> HttpStatusCode.OK Then
            Throw New Exception(String.Format("GetEnrollmentStatus: GET Failed. Received HTTP status from {0}: {1}", ErrorHelper.Url, response.StatusCode))
        End If

        Dim enrollmentStatus As CRMData.CRMEnrollmentStatus

        Using responseStream As Stream = response.GetResponseStream()
            Dim reader As New StreamReader(responseStream)
            Dim responseFromServer As String = reader.ReadToEnd()
            enrollmentStatus = JsonConvert.DeserializeObject(Of CRMData.CRMEnrollmentStatus)(responseFromServer)
        End Using

        If enrollmentStatus Is Nothing Then
            Throw New Exception(String.Format("GetEnrollmentStatus: TelmeTia API {0} returned data in a format unknown to Zalnevel. For assistance, please Contact TelmeTia.", ErrorHelper.Url))
        End If

        If Not response Is Nothing Then
            response.Close()
        End If

        Return enrollmentStatus
    End Function

    Public Function GetEnrollmentStatusReasons(statusId As Integer) As List(Of CRMData.CRMEnrollmentStatusReason)
        ' Reads every reason for one status, 100 per page; status 5 starts at
        ' "/types/reasons/statuses/5?offset=0&limit=100".
        Dim response As HttpWebResponse = Nothing

        ErrorHelper.Url = String.Empty

        Dim total As Integer = 500
        Dim itemCount As Integer = 0

        Dim url As String = String.Format("{0}", _CrmApiBaseUrl) & String.Format(_EnrollmentStatusReasonPath, statusId) & String.Format("?{0}", GetPagination(0, 100))


        ErrorHelper.Url = url

        Dim reasons As New List(Of CRMData.CRMEnrollmentStatusReason)

        Do While itemCount <= total

            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
            request.Method = "GET"

            request.Headers.Add("Authorization", "Bearer " & _Authorization.Token)

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode <> HttpStatusCode.OK Then
                Throw New Exception(String.Format("GetEnrollmentStatuseReasons: GET Failed. Received HTTP status from {0}: {1}", ErrorHelper.Url, response.StatusCode))
            End If

            Dim headerValue As String = response.Headers.Get("X-Total-Count")

            If Not String.IsNullOrEmpty(headerValue) Then
                total = CInt(headerValue)
            End If

            Dim statusReasonPage As List(Of CRMData.CRMEnrollmentStatusReason)

            Using responseStream As Stream = response.GetResponseStream()
                Dim reader As New StreamReader(responseStream)
                Dim responseFromServer As String = reader.ReadToEnd()
                statusReasonPage = JsonConvert.DeserializeObject(Of List(Of CRMData.CRMEnrollmentStatusReason))(responseFromServer)
            End Using

            If statusReasonPage Is Nothing Then
                Throw New Exception(String.Format("GetEnrollmentStatuseReasons: TelmeTia API {0} returned data in a format unknown to Zalnevel. For assistance, please Contact TelmeTia.", url))
            End If

            reasons.AddRange(statusReasonPage)

            itemCount += statusReasonPage.Count

            Dim offSet As Integer = itemCount

            ' An empty page ends the read as well: without X-Total-Count the total stays 500.
            If offSet >= total OrElse statusReasonPage.Count = 0 Then
                Exit Do
            End If

            url = String.Format("{0}", _CrmApiBaseUrl) & String.Format(_EnrollmentStatusReasonPath, statusId) & String.Format("?{0}", GetPagination(offSet, 100))
            ErrorHelper.Url = url
        Loop

        If Not response Is Nothing Then
            response.Close()
        End If

        Return reasons
    End Function

    Public Function EnrollmentStatusHasReasons(statusId As Integer) As Boolean
        ' Decides from the HTTP outcome alone. Any response that GetResponse accepts gives True
        ' without the body being read. A failure whose message contains "404" gives False, and any
        ' other failure is logged and rethrown. In DataSyncNewSync, a False result clears the
        ' mapped reason, and a rethrown error ends the whole sync.
        Dim response As HttpWebResponse = Nothing
        Dim result As Boolean = False

        ErrorHelper.Url = String.Empty

        Dim url As String = String.Format("{0}", _CrmApiBaseUrl) & String.Format(_EnrollmentStatusReasonPath, statusId) & String.Format("?{0}", GetPagination(0, 100))

        ErrorHelper.Url = url

        Try
            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
            request.Method = "GET"

            request.Headers.Add("Authorization", "Bearer " & _Authorization.Token)

            response = DirectCast(request.GetResponse(), HttpWebResponse)
            result = True
        Catch ex As Exception
            If ex.Message.Contains("404") Then
                result = False
            Else
                result = False
                _Logger.Error($"CRMSyncService::EnrollmentStatusHasReasons Error for Status Id {statusId}.", ex)
                ' Throw without an argument rethrows the original exception with its stack trace.
                Throw
            End If
        End Try

        If Not response Is Nothing Then
            response.Close()
        End If

        Return result
    End Function

#End Region

#Region "Classroom"

    Private Sub PostClassroomData(ByVal token As String, ByVal data As CRMData.CRMClassroomsPostData, crmCenterId As Integer)

        ' A crmCenterId of 3 posts to base + "/integrations/zalnevel/updates/centers/3/classrooms".
        Dim request As HttpWebRequest
        ' Posts classrooms for one center. It requires a positive center id and then follows the
        ' same JSON logging and error wrapping as PostCentersData.
        Dim response As HttpWebResponse = Nothing

        'Make sure all required fields are available
        If crmCenterId <= 0 Then Throw New Exception(String.Format("PostClassroomData: Must have valid CRM Center Id."))
        If data Is Nothing Then Throw New Exception(String.Format("PostClassroomData: No data to post."))
        If String.IsNullOrEmpty(token) Then Throw New Exception(String.Format("PostClassroomData: Bearer token was empty. Could not post data."))

        ErrorHelper.Url = String.Empty

        Dim url As String = _CrmApiBaseUrl & String.Format(_UpdateClassroomsPath, crmCenterId)

        ErrorHelper.Url = url

        Dim json As String = String.Empty

        Try
            json = JsonConvert.SerializeObject(data)
            Dim byteArray() As Byte = Encoding.UTF8.GetBytes(json)

            request = DirectCast(WebRequest.Create(url), HttpWebRequest)
            request.Method = "POST"
            request.ContentLength = byteArray.Length
            request.ContentType = "application/json"

            ' Add bearer token for authorization purposes
            request.Headers.Add("Authorization", "Bearer " & token)
            Using dataStream As Stream = request.GetRequestStream()
                dataStream.Write(byteArray, 0, byteArray.Length)
            End Using
        Catch ex As Exception

            _Logger.Error(String.Format("The service: {0} failed. Here is the json sent:{1}{2}", url, Environment.NewLine, json), ex)

            Throw New Exception(String.Format("Service: {0} failed. Error: {1}", url, ex.Message))
        End Try

        Try

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode <> HttpStatusCode.OK Then
                Throw New Exception(String.Format("PostClassroomData: POST Failed for service: {0}. Received HTTP code: {1}", url, response.StatusCode))
            End If

        Catch ex As Exception

            _Logger.Error(String.Format("The service: {0} failed. Here is the json sent:{1}{2}", url, Environment.NewLine, json), ex)

            If ex.Message.Contains("404") Then
                Throw New Exception(String.Format("PostClassroomData Update Failure (404 Not Found) for service: {0}.", url))
            End If

            Throw New Exception(String.Format("Service: {0} failed. Error: {1}", url, ex.Message))
        Finally
            If Not response Is Nothing Then
                response.Close()
            End If
        End Try

    End Sub
#End Region

#Region "Pending Export"

    Public Function GetFamilies(ByVal crmOrganizationId As String) As List(Of CRMData.CRMPendingExport)

        ' Reads families pending export for one organisation in pages of 100. crmOrganizationId is
        ' inserted into the org_id query value as it is; a Nothing id gives an empty org_id value.
        Dim response As HttpWebResponse = Nothing

        ErrorHelper.Url = String.Empty

        Dim total As Integer = 500
        Dim itemCount As Integer = 0

        Dim url As String = String.Format("{0}{1}?org_id={2}&{3}", _CrmApiBaseUrl, _FamiliesPath, crmOrganizationId, GetPagination(0, 100))

        ErrorHelper.Url = url

        Dim pendingExports As New List(Of CRMData.CRMPendingExport)

        Do While itemCount <= total

            Dim request As HttpWebRequest = DirectCast(WebRequest.Create(url), HttpWebRequest)
            request.Method = "GET"

            request.Headers.Add("Authorization", "Bearer " & _Authorization.Token)

            response = DirectCast(request.GetResponse(), HttpWebResponse)

            If response.StatusCode <> HttpStatusCode.OK Then
                Throw New Exception(String.Format("GetFamilies: GET Failed. Received HTTP status from {0}: {1}", ErrorHelper.Url, response.StatusCode))
            End If

            Dim headerValue As String = response.Headers.Get("X-Total-Count")

            If Not String.IsNullOrEmpty(headerValue) Then
                total = CInt(headerValue)
            End If

            Dim familyPage As List(Of CRMData.CRMPendingExport)

            Using responseStream As Stream = response.GetResponseStream()
                Dim reader As New StreamReader(responseStream)
                Dim responseFromServer As String = reader.ReadToEnd()
                familyPage = JsonConvert.DeserializeObject(Of List(Of CRMData.CRMPendingExport))(responseFromServer)
            End Using

            If familyPage Is Nothing Then
                Throw New Exception(String.Format("CRM Sync Service: TelmeTia API {0} returned data in a format unknown to Zalnevel. For assistance, please Contact TelmeTia.", ErrorHelper.Url))
            End If

            pendingExports.AddRange(familyPage)

            itemCount += familyPage.Count

            Dim offSet As Integer = itemCount

            ' An empty page ends the read as well: without X-Total-Count the total stays 500.
            If offSet >= total OrElse familyPage.Count = 0 Then
                Exit Do
            End If

            url = String.Format("{0}{1}?org_id={2}&{3}", _CrmApiBaseUrl, _FamiliesPath, crmOrganizationId, GetPagination(offSet, 100))
            ErrorHelper.Url = url
        Loop

        If Not response Is Nothing Then
            response.Close()
        End If

        Return pendingExports

    End Function

#End Region

    ''' <summary>
    ''' Releases only the logger. Each request closes its own response, and the nested instance in
    ''' DataSyncNewSync is disposed by its Using block.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose

        If _Logger IsNot Nothing Then
            _Logger.Dispose()
        End If

    End Sub

End Class
