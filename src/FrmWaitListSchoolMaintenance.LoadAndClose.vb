' Sets up the wait-list form for one school and runs a CRM sync when it closes. The constructor
' reads the connection string, user id and school id from the command line, checks the database
' version, posts a usage record and resolves the school's CRM mapping when stored credentials
' exist. The Load handler sets the supervisor-only buttons, asks for credentials or a location
' mapping if still missing, warns about absent enrollment status mappings and loads the web
' service data. The Closing handler then syncs with a wait form that shared progress events keep
' updated. _isAuthenticated and _crmSchoolMapping carry state between these stages, and a cleared
' _isAuthenticated stops the sync on close.
Imports System.ComponentModel
Imports System.Threading.Thread
Imports System.Security.Permissions
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports TelmeTia.CRMData
Imports DevExpress.XtraSplashScreen
Imports DevExpress.Utils
Imports TelmeTia.Support
Imports TelmeTia.Support.TelmeTia
Imports TelmeTia.Support.Forms
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils.Drawing
Imports DevExpress.XtraGrid.Columns
Imports System.Reflection
Imports Newtonsoft.Json.Linq
Imports LockScreenHelper
Imports System.Drawing
Imports System.Threading

Partial Friend NotInheritable Class FrmWaitListSchoolMaintenance
    Inherits DevExpress.XtraEditors.XtraForm

#Region "Private Vars"
    ''' <summary>
    ''' Filled in the constructor from the database installment key once the version check has
    ''' passed.
    ''' </summary>
    Private _installmentID As String = ""

    Private _sponsorDict As New Dictionary(Of Integer, DataRow)
    Private _secondSponsorDict As New Dictionary(Of Integer, DataRow)

    Private _phoneTypesDict As New Dictionary(Of Integer, String) ' Dictionary of Sponsor's phone types
    Private _genderList As New List(Of Gender)    ' List to hold all the genders, chil will have access to it as needed

    Private _allChildList As New List(Of Integer) 'holds all 'turned on' children 
    Private _crmReversePhoneTypesDict As New Dictionary(Of String, Integer) 'list of crm phone types
    Private _crmReverseRelationshipDict As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Lowest accepted database version; the constructor aborts startup when the database reports
    ''' anything lower.
    ''' </summary>
    Private _minDBVersion As New System.Version("10.3.22088.2")
    Private _logTypeID As Integer = -1
    ''' <summary>
    ''' Read by BtnCrmMapping_Click after the mapping screen closes; when true the web service data
    ''' is reloaded.
    ''' </summary>
    Private _hasChanged As Boolean = False
    ''' <summary>
    ''' Starts at 1; the Load handler offers a second credential prompt only while this is below 4.
    ''' </summary>
    Private _loginCount As Integer = 1
    ''' <summary>
    ''' Passed into every error detail string built with ErrorHelper.GetAdditionalInfo, so those
    ''' messages show whatever value it holds at that moment.
    ''' </summary>
    Private _userName As String = String.Empty

#End Region

#Region "Properties"

    Private maxSize As New Drawing.Size()

#End Region

#Region "Public Vars"
#End Region

#Region "Methods"


    ''' <summary>
    ''' Opens a CRM sync service with the current connection string and user id, and asks it for
    ''' centers only when it reports Authenticated. Any failure, including failed authentication, is
    ''' shown in a warning box with the school and center identifiers, and Nothing is returned.
    ''' Callers must therefore null-check the result, as LoadCRMOrganizationId does.
    ''' </summary>
    Private Function GetCRMCenters(crmLocationId As String) As List(Of CRMCenter)
        Dim centers As List(Of CRMCenter) = Nothing
        Try
            ' The Using block disposes the service even when GetCenters or the authentication
            ' check throws.
            Using crmSync As New CRMSyncService(Support.DatabaseHelper.ConnectionString, UserId, String.Empty, String.Empty)

                If crmSync.Authenticated Then
                    centers = crmSync.GetCenters(crmLocationId)
                Else
                    ' Thrown rather than shown directly so the failed-authentication case is
                    ' reported through the same catch as any other error.
                    Throw New Exception(String.Format("CRM Sync Service: Unable to authenticate with {0}. Contact {1} Support to resolve this.", "TelmeTia", "TelmeTia"))
                End If
            End Using

        Catch ex As Exception
            ' _crmSchoolMapping may not exist yet when this runs; ?. passes Nothing for the center
            ' id instead of throwing inside the handler.
            Dim additionaKeyValues As String = ErrorHelper.GetAdditionalInfo(_schoolId, String.Empty, String.Empty, _userName, _crmSchoolMapping?.CRMCenterId)
            XtraMessageBox.Show(Me, String.Format("An Error Occurred in FrmWaitListSchoolMaintenance: {0}{1}{2}", ex.Message, Environment.NewLine, additionaKeyValues), "CRM Get Centers", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return centers
    End Function

#End Region

#Region "Event Handlers"

    ''' <summary>
    ''' Startup order matters: the connection string must be set before any DatabaseHelper call, and
    ''' the version check runs before any other database read. Every thrown error falls to the outer
    ''' catch, which shows a "Startup Aborted" box and closes the form. Usage-tracking failures are
    ''' handled separately so that they close the form without that box.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        DevExpress.UserSkins.BonusSkins.Register()
        lblMissingData.Visible = False

        Try
            ErrorHelper.Url = String.Empty
            InitializeSecurityProtocolType()

            Dim arguments() As String = Environment.GetCommandLineArgs()
            ' GetCommandLineArgs includes the program path at index 0, so exactly four entries are
            ' needed. For example, "app.exe connStr 12 34" gives connection string connStr, user
            ' id 12 and school id 34.
            If arguments.Length < 4 Then
                Throw New Exception("Execution Command Parameters missing.")
            ElseIf arguments.Length > 4 Then
                Throw New Exception("Execution Command has to many Parameters. ")
            End If
            Support.DatabaseHelper.ConnectionString = arguments(1)

            Dim databaseVersion As Version = DatabaseHelper.GetDatabaseVersion()
            ' Version.CompareTo returns -1 only when the database version is lower, so an equal or
            ' higher version passes.
            If (databaseVersion.CompareTo(_minDBVersion) = -1) Then
                Throw New Exception(String.Format("Your current database version is {0}.{2}The application requires a minimum database version of {1}.{2}Please update to the newest version of Zalnevel.", databaseVersion, _minDBVersion, Environment.NewLine))
            End If

            _installmentID = DatabaseHelper.GetDatabaseInstallmentKey

            Dim userID As Integer
            ' A non-numeric user id aborts startup here, before the school is loaded.
            If Not Integer.TryParse(arguments(2), userID) Then
                Throw New ArgumentException("Parameter Zalnevel UserID is missing.")
            End If

            _userID = userID

            Dim schoolId As Integer
            If Not Integer.TryParse(arguments(3), schoolId) Then
                Throw New ArgumentException("Parameter Zalnevel School ID is missing.")
            End If

            _schoolId = schoolId
            ' The school is loaded before tracking because both tracking lookups and the later
            ' form title depend on _schoolId.
            _school = Support.School.Load(_schoolId)


            ' This inner Try handles its own failures. It shows its own error, clears
            ' _isAuthenticated so the Closing handler will not sync, and returns, so the outer
            ' "Startup Aborted" box is never shown for tracking problems.
            Try
                Dim bamId As Integer = ExtraTracking.GetBAMId(_schoolId, DatabaseHelper.ConnectionString)
                Dim zalnevelUserName As String = ExtraTracking.GetZalnevelUserName(_userID, DatabaseHelper.ConnectionString)
                Dim programVersion As String = My.Application.Info.Version.ToString()
                lblProgramVersion.Text = programVersion
                lblDbVersion.Text = databaseVersion.ToString()

                Dim successfullyAdded As Boolean = ExtraTracking.PostExtraTrackingRecord(bamId, ExtraTracking.ExtraTypes.WaitListSync, _schoolId, zalnevelUserName, "", "", programVersion)
                ' False means the tracking record was refused, and the user sees the access-denied
                ' text instead of a generic error.
                If Not successfullyAdded Then
                    MessageBox.Show(ExtraTracking.AccessDeniedMessage, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me._isAuthenticated = False
                    Me.Close()
                    Return
                End If
            Catch ex As Exception
                MessageBox.Show(String.Format("There was a problem checking the version of the extra. Error: {0}", ex.Message), "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me._isAuthenticated = False
                Me.Close()
                Return
            End Try


            ' The logger is created only after tracking succeeds and is tied to the parsed user
            ' id.
            _Logger = New CRMLogManager(DatabaseHelper.ConnectionString, _userID, -1)

            Me.Cursor = Cursors.WaitCursor
            ' _hasUsernamePassword, checked right after, decides whether the CRM mapping is
            ' resolved here or left to the Load handler after a credential prompt.
            ValidateCredentials()
            Me.Cursor = Cursors.Default
            If _hasUsernamePassword Then
                Me.Cursor = Cursors.WaitCursor
                ' The mapping is only built here when stored credentials exist. Otherwise it stays
                ' Nothing and the Load handler creates it.
                _crmSchoolMapping = New CRMSchoolMappingItem With {
                    .SchoolId = _schoolId
                }
                _crmSchoolMapping.Load()
                ' This can throw when no matching CRM center is found, and that error lands in the
                ' outer catch and aborts startup.
                LoadCRMOrganizationId()
                Me.Cursor = Cursors.Default
                PNLCRMWL.Visible = True
                MemoComment.Width = 475
                Text = String.Format("{0} Wait List", "TelmeTia")
                LookAndFeel.Assign(UserLookAndFeel.Default)
                Refresh()
                LookAndFeelHelper.ForceDefaultLookAndFeelChanged()
            End If
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            Dim message As String = String.Format("Unable to start {0} Wait List: ", "TelmeTia")

            message &= Environment.NewLine & ex.Message
            Dim additionaKeyValues As String = String.Empty
            ' Matched by the message prefix thrown above, so the wording of the version error and
            ' this check must stay in step. For that error the CRM identifiers are left out of the
            ' message.
            If ex.Message.StartsWith("Your current database version is") Then
                additionaKeyValues = String.Empty
            Else
                ' ?. is needed because a failure before the mapping was created leaves
                ' _crmSchoolMapping as Nothing.
                additionaKeyValues = ErrorHelper.GetAdditionalInfo(_schoolId, _crmSchoolMapping?.CRMLocationId, _crmSchoolMapping?.CRMOrganizationId, _userName, _crmSchoolMapping?.CRMCenterId)
            End If
            message += String.Format("{0}{1}{2}", Environment.NewLine, Environment.NewLine, additionaKeyValues)
            MessageBox.Show(message, "Startup Aborted", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Fills the organization and center ids of _crmSchoolMapping in up to three steps. With no
    ''' location id it does nothing. Next it tries the stored center values. If the organization id
    ''' is still empty, it fetches centers from the CRM service, matches on location id, copies the
    ''' ids and saves them. Throws when no centers come back or none match, and relies on the
    ''' caller's catch to report it.
    ''' </summary>
    Private Sub LoadCRMOrganizationId()

        If String.IsNullOrEmpty(_crmSchoolMapping.CRMLocationId) Then
            Exit Sub
        End If

        ' The organization id is tested again after the stored lookup, so the service lookup below
        ' runs only if the stored values did not supply it.
        If String.IsNullOrEmpty(_crmSchoolMapping.CRMOrganizationId) Then
            CRMCredentialManager.LoadCenterValue(_crmSchoolMapping.SchoolId, _crmSchoolMapping.CRMLocationId, _crmSchoolMapping.CRMCenterId, _crmSchoolMapping.CRMOrganizationId)
        End If
        If String.IsNullOrEmpty(_crmSchoolMapping.CRMOrganizationId) Then
            ' The fetched list is kept in the shared CRMCenterList.CRMCenters collection, where
            ' other code reading that collection will see it.
            TelmeTia.Support.TelmeTia.Collections.CRMCenterList.CRMCenters = GetCRMCenters(_crmSchoolMapping.CRMLocationId)

            ' Nothing covers both a failed fetch, which GetCRMCenters has already reported in its
            ' own box, and a service that returned no list.
            If TelmeTia.Support.TelmeTia.Collections.CRMCenterList.CRMCenters Is Nothing Then
                Throw New Exception("Could not determine CRM Organization Id. No CRM Centers exist.")
            Else
                ' Find returns the first center whose location id equals the mapping's. An empty
                ' list also gives Nothing and takes the mismatch branch.
                Dim crmCenter As CRMCenter = TelmeTia.Support.TelmeTia.Collections.CRMCenterList.CRMCenters.Find(Function(p) p.CRMLocationId = _crmSchoolMapping.CRMLocationId)

                If crmCenter Is Nothing Then
                    Throw New Exception(String.Format("Could not determine CRM Organization Id for CRM Location Id {0}.{1}Zalnevel schools might not be mapped to the Remote {2} System.{3}Please verify CRM Mapping before utilizing {4} Wait List in Zalnevel.",
                                                      _crmSchoolMapping.CRMLocationId, Environment.NewLine, "TelmeTia", Environment.NewLine, "TelmeTia"))
                Else
                    _crmSchoolMapping.CRMOrganizationId = crmCenter.OrganizationId.ToString()
                    _crmSchoolMapping.CRMCenterId = crmCenter.Id
                    ' Saving the resolved ids lets the stored-value lookup supply them on a later
                    ' start, so this service call can be skipped next time.
                    CRMCredentialManager.InsertUpdateCenterValues(_crmSchoolMapping.SchoolId, _crmSchoolMapping.CRMLocationId, _crmSchoolMapping.CRMCenterId, _crmSchoolMapping.CRMOrganizationId)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs the interactive part of startup: user group check, grid setup, credential prompt,
    ''' location mapping, enrollment status mapping warnings and the web service data load. Any
    ''' error clears _isAuthenticated, which makes the Closing handler skip the sync.
    ''' </summary>
    Private Sub FrmWaitListSchoolMaintenance_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Cursor.Current = Cursors.WaitCursor
            UI.FormHelper.SetupFormHelp(Me, True)
            ShowIcon = True
            _zalnevelUser = New ZalneVelUser With {
                .ZalneVelUserId = _userID
            }
            _zalnevelUser.Load()

            ' Supervisor status is decided by comparing the user's group type id with the "System
            ' Supervisor" entry. Only supervisors get the two mapping buttons.
            If TypesTable.GetTypesTableID("UserGroup", "System Supervisor") = _zalnevelUser.UserGroupTId Then
                _isSystemSupervisor = True
                BtnCrmMapping.Enabled = True
                BtnCrmStatusMapping.Enabled = True
            Else
                BtnCrmMapping.Enabled = False
                BtnCrmStatusMapping.Enabled = False
            End If
            LblSchoolName.BackColor = UI.SkinsHelper.ToolTipBackColor
            LblSchoolName.Appearance.BorderColor = UI.SkinsHelper.GridBorder
            LblSchoolName.Text = _school.SchoolName
            ' Stays false while the grid is set up and data loads, and is set true only after
            ' LoadWebServiceData finishes.
            _loadComplete = False

            GridSetup()
            ' A prompt is shown when stored credentials are missing or when the form is not
            ' authenticated.
            If Not (_hasUsernamePassword AndAlso _isAuthenticated) Then
                Cursor.Current = Cursors.Default
                If Not PromptForCredentials() Then
                    XtraMessageBox.Show(Me, "Unable to verify Credentials. Unable to continue.", "Login Failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me._isAuthenticated = False
                    ' A second prompt is offered only while _loginCount is below 4; otherwise
                    ' authentication stays off.
                    If _loginCount < 4 Then
                        If Not PromptForCredentials() Then
                            XtraMessageBox.Show(Me, "Unable to verify Credentials. Unable to continue.", "Login Failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Me._isAuthenticated = False
                        End If
                    Else
                        Me._isAuthenticated = False
                    End If
                    ' Exiting here leaves the form open without data, and because _isAuthenticated
                    ' is false, closing it will not start a sync.
                    If Not Me._isAuthenticated Then
                        Exit Sub
                    End If
                End If
            End If

            ' The mapping can be Nothing when the constructor skipped it for lack of stored
            ' credentials. It can also lack a location id. In both cases it is rebuilt now that a
            ' login has been attempted.
            If _crmSchoolMapping Is Nothing OrElse String.IsNullOrEmpty(_crmSchoolMapping.CRMLocationId) Then
                Cursor.Current = Cursors.Default
                Me.Cursor = Cursors.WaitCursor

                _crmSchoolMapping = New CRMSchoolMappingItem With {
                    .SchoolId = _schoolId
                }
                _crmSchoolMapping.Load()
                LoadCRMOrganizationId()

                ' If the stored mapping still has no location, the user must map one on the
                ' mapping screen, and declining ends the load.
                If _crmSchoolMapping Is Nothing OrElse String.IsNullOrEmpty(_crmSchoolMapping.CRMLocationId) Then
                    Me.Cursor = Cursors.Default
                    Dim result As Boolean = ShowLocationMappingScreen()
                    If Not result Then
                        XtraMessageBox.Show(Me, "Unable to verify Location Mapping. Unable to continue.", "Map Currrent Location", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If

                End If
                Me.Cursor = Cursors.Default
            End If
            ' True means sync without enrollment status mappings. False means sync by enrollment
            ' status, which needs at least one status mapping.
            Dim syncValue As Boolean = CRMCredentialManager.LoadSyncValue(-1)

            Dim crmStatusMappingItemList As List(Of CRMStatusMappingItem) = Nothing
            Dim noStatusMappingsExist As String = String.Empty
            If Not syncValue Then
                crmStatusMappingItemList = CRMStatusMappingCollection.LoadAllCRMStatusMappingItems_NoText()
                If crmStatusMappingItemList Is Nothing OrElse crmStatusMappingItemList.Count = 0 Then
                    ' A non-empty value marks that no mappings exist. The word itself is inserted
                    ' into the warning text below.
                    noStatusMappingsExist = "no"
                End If
                If Not String.IsNullOrEmpty(noStatusMappingsExist) Then

                    Dim message As String = String.Empty
                    ' Only supervisors are offered the status mapping screen. Other users are told
                    ' a supervisor must add the mappings.
                    If _isSystemSupervisor Then
                        message = String.Format("Extra is configured to transmit sync by enrollment status, but there are {0} enrollment status mappings between Zalnevel and {1}.{2}Would you like to add status mappings now?", noStatusMappingsExist, "TelmeTia", Environment.NewLine)

                        Dim df As DialogResult = XtraMessageBox.Show(Me.LookAndFeel, message,
                                    String.Format("{0} Erollment Statuses.", "TelmeTia"),
                                    MessageBoxButtons.OKCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)

                        If df = DialogResult.OK Then
                            ProcessCRMStatusMapping()
                        Else
                            message = String.Format("Sync without enrollment status mappings will be used. If you do not want to see these reminders anymore, {0}please check the 'Sync without enrollment status mappings' option on the Status Mapping screen.", Environment.NewLine)

                            XtraMessageBox.Show(Me.LookAndFeel, message, String.Format("{0} Erollment Statuses.", "TelmeTia"),
                                MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                        End If
                    Else
                        message = String.Format("Extra is configured to transmit sync by enrollment status, but there are {0} enrollment status mappings between Zalnevel and {1}.{2}A System Supervisor must add the status mappings.", noStatusMappingsExist, "TelmeTia", Environment.NewLine)

                        XtraMessageBox.Show(Me.LookAndFeel, message,
                                  String.Format("{0} Erollment Statuses.", "TelmeTia"),
                                  MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                    End If
                End If
            End If

            Me.Cursor = Cursors.WaitCursor
            ' DoEvents lets the wait cursor and any pending repaint appear before the blocking
            ' data load starts.
            Application.DoEvents()
            LoadWebServiceData()
            _loadComplete = True
            ' Called by hand with Nothing arguments once loading is complete, so the row-dependent
            ' parts of the form are updated for the current focused row.
            GV_Child_FocusedRowChanged(Nothing, Nothing)
            BtnCRMCopy.Enabled = True
            BtnExit.Enabled = True
            Me.Cursor = Cursors.Default

        Catch ex As SoapException

            Me.Cursor = Cursors.Default
            Dim message As String
            If ex.Message.Contains("Server was unable to process request") Then
                Me.Cursor = Cursors.Default
                message = "The Remote Online Wait List Server was unable to process the request. Please try again later."
                XtraMessageBox.Show(Me.LookAndFeel, message, "Server Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf ex.Message.Contains("Cannot open database ") Then
                Me.Cursor = Cursors.Default
                message = "The Remote Online Wait List Server was unable to access the database. Please try again later."
                XtraMessageBox.Show(Me.LookAndFeel, message, "Server Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf ex.Message.Contains("Unable to connect to the remote server") Then
                Me.Cursor = Cursors.Default
                message = "Unable to connect to the Remote Online Wait List Server. Please try again later."
                XtraMessageBox.Show(Me.LookAndFeel, message, "Server Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ElseIf ex.Message.Contains("(crmError)") Then
                Me.Cursor = Cursors.Default
                ' The 10 skipped here is the length of "(crmError)"; the CRM text sits between two
                ' such markers. With no second marker, IndexOf gives -1, index2 becomes -1, the
                ' guard fails and the full exception dialog is shown instead.
                Dim index1 As Integer = ex.Message.IndexOf("(crmError)") + 10
                Dim index2 As Integer = ex.Message.IndexOf("(crmError)", index1)
                If index1 >= 0 AndAlso index2 > 0 AndAlso index2 > index1 Then
                    ' For example, with "x(crmError)Bad id(crmError)" the first marker is at 1,
                    ' index1 is 11, index2 is 17, and Substring(11, 6) gives "Bad id".
                    Dim crmMessage As String = ex.Message.Substring(index1, index2 - index1)
                    XtraMessageBox.Show(Me.LookAndFeel, crmMessage, String.Format("{0}", "TelmeTia"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Me.Cursor = Cursors.Default
                    ExceptionForm.ShowDialog(Me, ex, "FrmWaitListSchoolMaintenance_Load", "Error Loading Screen", String.Format("Closing Screen due to {2} error.{0}{0}Error Message: {1}", vbCrLf, ex.Message, "TelmeTia"))
                End If
            Else
                Me.Cursor = Cursors.Default
                message = "The Remote Online Wait List Server has experienced an error. Please try again later."
                XtraMessageBox.Show(Me.LookAndFeel, message, "Server Error", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            _isAuthenticated = False

        Catch ex As Exception
            Me.Cursor = Cursors.Default

            ' Non-SOAP failures show the full exception dialog and also clear _isAuthenticated, so
            ' no sync is attempted on close.
            ExceptionForm.ShowDialog(Me, ex, "FrmWaitListSchoolMaintenance_Load", "Error Loading Screen", String.Format("Error loading.{0}{0}Error Message: {1}", vbCrLf, ex.Message))
            _isAuthenticated = False

        End Try
    End Sub

    ''' <summary>
    ''' A sync runs on every close while the form is authenticated and has a mapped location; the
    ''' close itself is never cancelled. The handler picks the sync mode, shows a wait form,
    ''' subscribes to the shared progress events, calls BeginSync, and on success keeps the wait
    ''' form up briefly.
    ''' </summary>
    Private Sub FrmWaitListSchoolMaintenance_Closing(ByVal sender As Object, e As CancelEventArgs) Handles Me.Closing
        If _isAuthenticated Then
            If _crmSchoolMapping IsNot Nothing AndAlso Not String.IsNullOrEmpty(_crmSchoolMapping.CRMLocationId) Then
                Me.Cursor = Cursors.WaitCursor
                Dim startTime As Date = Now

                Dim sendMsg As String = "Starting transmit..."
                Dim syncValue As Boolean = CRMCredentialManager.LoadSyncValue(-1)

                Dim crmStatusMappingItemList As List(Of CRMStatusMappingItem) = Nothing
                Dim noStatusMappingsExist As String = String.Empty
                ' Sync by status with no mappings falls back to sync without mappings, and the
                ' user is told after the mode is decided.
                If Not syncValue Then
                    crmStatusMappingItemList = CRMStatusMappingCollection.LoadAllCRMStatusMappingItems_NoText()
                    If crmStatusMappingItemList Is Nothing OrElse crmStatusMappingItemList.Count = 0 Then
                        noStatusMappingsExist = String.Format("Extra is configured to transmit sync by enrollment status, but there are no enrollment status mappings between Zalnevel and {0}.{1}Reverting back to sync without enrollment status mappings.", "TelmeTia", Environment.NewLine)

                        syncValue = True
                    End If
                End If

                ' The opening wait-form text names the chosen mode. The fallback warning is shown
                ' only when the mode was switched.
                If Not syncValue Then
                    sendMsg = "Starting batch by enrollment status..."
                ElseIf Not String.IsNullOrEmpty(noStatusMappingsExist) Then
                    XtraMessageBox.Show(Me.LookAndFeel, noStatusMappingsExist,
                                  String.Format("{0} Erollment Statuses.", "TelmeTia"),
                                  MessageBoxButtons.OK, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button1)
                End If
                SplashScreenManager1.ShowWaitForm()
                SplashScreenManager1.SetWaitFormDescription(String.Format("Syncing data with TelmeTia.{0}{1}", Environment.NewLine, sendMsg))

                ' Progress events raised while BeginSync runs rewrite the wait-form description
                ' through the handlers below.
                AddHandler SharedEventHelper.BatchCompleted, AddressOf OnBatchCompleted
                AddHandler SharedEventHelper.CentersCompleted, AddressOf OnCentersCompleted
                AddHandler SharedEventHelper.ClassroomsCompleted, AddressOf OnClassroomsCompleted
                AddHandler SharedEventHelper.MessageSent, AddressOf OnMessageSent

                ' BeginSync receives True for sync by enrollment status, along with the mapping
                ' list (Nothing when unused). An empty return means success, and any other text is
                ' shown with the CRM identifiers.
                Dim errorMessage As String = BeginSync(Not syncValue, crmStatusMappingItemList)
                If Not String.IsNullOrEmpty(errorMessage) Then
                    Me.Cursor = Cursors.Default
                    CloseSplashScreen()
                    Dim additionaKeyValues As String = ErrorHelper.GetAdditionalInfo(_schoolId, _crmSchoolMapping?.CRMLocationId, _crmSchoolMapping?.CRMOrganizationId, _userName, _crmSchoolMapping?.CRMCenterId)

                    XtraMessageBox.Show(Me, String.Format("{0}{1}{2}", errorMessage, Environment.NewLine, additionaKeyValues), String.Format("{0} Sync Error", "TelmeTia"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                Else
                    ' Keeps the wait form visible until at least 2000 ms after startTime. For
                    ' example, a sync that took 500 ms leaves about 15 sleeps of 100 ms.
                    Do While Now.Subtract(startTime).TotalMilliseconds <= 2000
                        System.Threading.Thread.Sleep(100)
                    Loop
                    CloseSplashScreen()

                End If

            End If
        Else
            _isAuthenticated = False
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Closes the wait form only when it is visible, so calling this when it is not shown does
    ''' nothing.
    ''' </summary>
    Private Sub CloseSplashScreen()
        If SplashScreenManager1.IsSplashFormVisible Then
            SplashScreenManager1.CloseWaitForm()
        End If

    End Sub
    ''' <summary>
    ''' Each progress handler replaces the whole description and then invalidates the splash manager
    ''' so the new text is drawn during the sync.
    ''' </summary>
    Private Sub OnBatchCompleted(numberSent As Integer, totalNumberToSend As Integer, crmStatusID As Integer)
        SplashScreenManager1.SetWaitFormDescription(String.Format("Syncing data with TelmeTia.{0}{1} of {2} account(s) sent for {3}CRM Status Id: {4}.", Environment.NewLine, numberSent, totalNumberToSend, Environment.NewLine, crmStatusID))
        SplashScreenManager1.Invalidate()
    End Sub
    Private Sub OnCentersCompleted(numberSent As Integer)
        SplashScreenManager1.SetWaitFormDescription(String.Format("Syncing data with TelmeTia.{0}{1} center(s) sent.", Environment.NewLine, numberSent))
        SplashScreenManager1.Invalidate()
    End Sub
    Private Sub OnClassroomsCompleted(numberSent As Integer, crmCenterId As Integer)
        SplashScreenManager1.SetWaitFormDescription(String.Format("Syncing data with TelmeTia.{0}{1} classroom(s) sent for {2}center id: {3}.", Environment.NewLine, numberSent, Environment.NewLine, crmCenterId))
        SplashScreenManager1.Invalidate()
    End Sub
    Private Sub OnMessageSent(message As String)
        SplashScreenManager1.SetWaitFormDescription(String.Format("Syncing data with TelmeTia.{0}{1}", Environment.NewLine, message))
        SplashScreenManager1.Invalidate()
    End Sub


    ''' <summary>
    ''' Opens the CRM mapping screen through ProcessCRMMapping. Web service data is reloaded only
    ''' when _hasChanged is set. An exception here clears _isAuthenticated, so closing the form
    ''' afterwards will not sync.
    ''' </summary>
    Private Sub BtnCrmMapping_Click(sender As Object, e As EventArgs) Handles BtnCrmMapping.Click
        Me.Cursor = Cursors.WaitCursor
        Try
            Dim success As Boolean = ProcessCRMMapping()
            ' A failed or cancelled mapping leaves the current data in place and skips the reload.
            If Not success Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            If _hasChanged Then
                LoadWebServiceData()
            End If

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            XtraMessageBox.Show(Me, "BtnCrmMapping_Click Error:  " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _isAuthenticated = False
        End Try
        Me.Cursor = Cursors.Default
    End Sub


#End Region

End Class
