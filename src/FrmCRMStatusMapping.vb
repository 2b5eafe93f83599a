' Maps each local enrollment status row to a remote CRM enrollment status and, optionally, a
' status reason, edited in a DevExpress grid through two lookup editors. Load fetches the remote
' statuses and reasons through the sync service, fills the lookups from them and binds the grid to
' the stored mapping collection. Shown then checks credentials, offering a login of up to three
' tries, and offers a download when no mappings exist. Editing a lookup posts the value and
' enables Save while the collection is dirty. Saving writes the collection and the sync setting
' and then reloads the grid, and closing with Save enabled asks whether to save first.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Web.Services.Protocols
Imports TelmeTia.CRMData
Imports TelmeTia.Support
Imports TelmeTia.Support.Forms
Imports DevExpress.LookAndFeel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraGrid.Views.Base
Imports DevExpress.XtraGrid.Views.Grid
Imports DevExpress.XtraGrid.Columns
''' <summary>
''' Form holding the mapping grid, the status and reason lookups, the sync checkbox and the login
''' state shared by its handlers.
''' </summary>
Public Class FrmCRMStatusMapping

    ''' <summary>
    ''' The grid's data source. It is replaced by a new collection on every load, download and save,
    ''' so the grid must be rebound each time, as LoadZalnevelStatusMapping does.
    ''' </summary>
    Private _crmStatusMappingList As CRMStatusMappingCollection
    ''' <summary>
    ''' Remote statuses led by a blank entry with Id -1, so a row can show no status. The list is
    ''' cleared and refilled in place, not replaced.
    ''' </summary>
    Private _crmStatusList As New List(Of CRMEnrollmentStatus)
    ''' <summary>
    ''' Reasons keyed by status Id. A status has a key only if at least one reason, or the blank
    ''' placeholder added after a 404, was collected for it.
    ''' </summary>
    Private _crmReasonDictionary As New Dictionary(Of Integer, List(Of CRMEnrollmentStatusReason))
    ''' <summary>
    ''' Reasons of all statuses in one flat list. The reason column's repository editor uses it so
    ''' that any row's reason text can be displayed.
    ''' </summary>
    Private _crmReasonList As New List(Of CRMEnrollmentStatusReason)

    ''' <summary>
    ''' Login tries made in the current prompt. It is reset to 1 each time the login form is
    ''' offered.
    ''' </summary>
    Private _loginCount As Integer = 1
    ''' <summary>
    ''' Set only after a successful login. It is used only in the extra error details shown to the
    ''' user.
    ''' </summary>
    Private _userName As String = String.Empty

    ''' <summary>
    ''' Created in Load. It is disposed only when the form closes after a successful save from the
    ''' exit prompt.
    ''' </summary>
    Private _Logger As CRMLogManager

    ''' <summary>
    ''' Passed to the sync service, the logger and the login form.
    ''' </summary>
    Private _UserId As Integer
    Private _SchoolId As Integer
    ''' <summary>
    ''' Set to True after a save succeeds, so the caller can tell whether mappings were written.
    ''' </summary>
    Private _IsChanged As Boolean = False
    ''' <summary>
    ''' Checked by Shown and by the download button. It becomes True after a successful login
    ''' through HandleAuthenticationbyLoginForm.
    ''' </summary>
    Private _IsAuthenticated As Boolean = False
#Region "Properties"
    Public Property UserId() As Integer
        Get
            Return _UserId
        End Get
        Set(ByVal value As Integer)
            _UserId = value
        End Set
    End Property

    Public Property SchoolId() As Integer
        Get
            Return _SchoolId
        End Get
        Set(ByVal value As Integer)
            _SchoolId = value
        End Set
    End Property


    Public Property IsChanged() As Boolean
        Get
            Return _IsChanged
        End Get
        Set(ByVal value As Boolean)
            _IsChanged = value
        End Set
    End Property

    Public Property IsAuthenticated() As Boolean
        Get
            Return _IsAuthenticated
        End Get
        Set(ByVal value As Boolean)
            _IsAuthenticated = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Validates the current grid row and pumps messages, so that a pending cell edit reaches the
    ''' collection and the Save button state is current before it is read. Yes saves before closing,
    ''' No closes without saving, and Cancel keeps the form open.
    ''' </summary>
    Private Sub FrmCRMStatusMapping_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Support.UI.GridViewHelper.ForceGridControlToValidateCurrentRow(GridControl1)
        Application.DoEvents()

        If BtnSave.Enabled Then

            Dim Result As DialogResult = ExitForm.ShowDialog(Me, ExitForm.ButtonOptions.YesNoCancel, "", "")
            If Result = DialogResult.Yes Then
                Try
                    SaveAll()
                    If _Logger IsNot Nothing Then
                        _Logger.Dispose()
                    End If
                Catch ex As Exception
                    ' A failed save cancels the close, so unsaved edits stay on screen.
                    ExceptionForm.ShowDialog(Me, ex, "FrmCRMStatusMapping.FormClosing", "Error", "")
                    e.Cancel = True
                    Exit Sub
                End Try
            ElseIf Result = DialogResult.Cancel Then
                GridView1.Focus()
                e.Cancel = True
                Exit Sub
            End If
        End If
        ' Reached for No, for a successful Yes and when Save is disabled. All of these let the
        ' form close.
        e.Cancel = False
    End Sub

    ''' <summary>
    ''' The order matters: statuses and reasons must be fetched before the lookups are filled from
    ''' them, and GridSetup attaches the edit handlers. Any exception shows an error and closes the
    ''' form.
    ''' </summary>
    Private Sub FrmCRMStatusMapping_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            Cursor = Cursors.WaitCursor
            _Logger = New CRMLogManager(DatabaseHelper.ConnectionString, _UserId, SchoolId)

            LoadCRMStatusesAndReasons()
            Support.UI.FormHelper.SetupFormHelp(Me, False)

            'Load LookupEdited with Zalnevel/CRM Status Mappings
            GridSetup()
            LoadZalnevelStatusMapping()

            LoadCRMStatusLUEData(_crmStatusList)
            LoadCRMReasonLUEData(_crmReasonList)
            ' The checkbox is made visible only when the user's group type equals the "System
            ' Supervisor" group type. Otherwise its visibility stays as the designer set it.
            If ZalneVelUser.Load(FrmWaitListSchoolMaintenance.UserId).UserGroupTId = TypesTable.LoadByGroupNameAndTypeDescription("UserGroup", "System Supervisor", False).TypeId Then
                chkUseOldSync.Visible = True
            End If
            ' Setting Checked can raise CheckedChanged, but that handler compares against this
            ' same stored value, so loading does not enable Save.
            chkUseOldSync.Checked = CRMCredentialManager.LoadSyncValue(-1)
            DisplayCurrentMappingCount()
        Catch ex As Exception
            Cursor = Cursors.Default
            ExceptionForm.ShowDialog(Me, ex, " FrmCRMStatusMapping.Load", "Error", "Unexpected error loading screen")
            Close()
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Runs once the form is visible. Without authentication or stored credentials, the user may
    ''' log in or the form closes. After that, if no mappings exist, a download is offered.
    ''' </summary>
    Private Sub FrmCRMStatusMapping_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Dim c As CRMCredentialManager = New CRMCredentialManager
        Try
            If Not IsAuthenticated OrElse Not c.HasValues Then
                If XtraMessageBox.Show(Me, $"You must have an account Login and Password with{Environment.NewLine}TelmeTia (www.telmetia.com) {Environment.NewLine}to use the TelmeTia Wait List Extra.{Environment.NewLine}{Environment.NewLine}Do you want to continue?", "TelmeTia", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                    If Not HandleAuthenticationbyLoginForm() Then
                        XtraMessageBox.Show(Me.LookAndFeel, $"Your TelmeTia Mapping was not completed.{Environment.NewLine}{Environment.NewLine}Mapping is required before you can utilize the TelmeTia Wait List Extra.{Environment.NewLine}{Environment.NewLine}Please contact TelmeTia concerning this problem.", "Mapping Failed", MessageBoxButtons.OK)
                        Me.Close()
                        Exit Sub
                    End If
                Else
                    Me.Close()
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            ' Any failure while checking credentials closes the form, so no mapping can be edited
            ' without a completed check.
            XtraMessageBox.Show(Me, $"There was a problem validating the credentials. Error: {ex.Message}", "Mapping Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
            Exit Sub
        End Try

        ' Because of AndAlso, the download question is asked only when no mappings exist. A Yes
        ' runs the download button's handler, including its own login check.
        If Not DatabaseHelper.CheckMappingsExists() AndAlso XtraMessageBox.Show(Me.LookAndFeel, $"Zalnevel statuses are not mapped to the Remote TelmeTia System.{Environment.NewLine}Mapping is required before you can utilize TelmeTia Wait List in Zalnevel.{Environment.NewLine}{Environment.NewLine}Download TelmeTia Statuses for mapping?", "Missing TelmeTia Statuses", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
            Cursor = Cursors.WaitCursor
            BtnDownLoadCRMStatuses.PerformClick()
            Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' Recounts over the whole collection on each call. It is called after load, edit, download and
    ''' save.
    ''' </summary>
    Private Sub DisplayCurrentMappingCount()
        Dim AllCount As Integer = _crmStatusMappingList.Count()
        ' A row counts as mapped once it has a CRM status; the reason is optional, since some
        ' statuses have none. For example, 10 rows with 7 statuses set display "7 of 10".
        Dim MappedCount As Integer = (From x As CRMStatusMappingItem In _crmStatusMappingList Where x.CRMStatusId > 0).Count()
        lblMappingCount.Text = $"Enrollment Status(es) {MappedCount} of {AllCount} are mapped."
    End Sub

    ''' <summary>
    ''' Returns Nothing if authentication fails or the service throws, because the error is shown
    ''' rather than rethrown. Otherwise it returns the centers minus any without a location id or a
    ''' name.
    ''' </summary>
    Private Function GetCRMCenters() As List(Of CRMData.CRMCenter)
        Dim Centers As List(Of CRMData.CRMCenter) = Nothing
        Try
            Using CRMService As New CRMSyncService(DatabaseHelper.ConnectionString, UserId, "", "")
                If CRMService.Authenticated Then
                    Centers = CRMService.GetCenters(String.Empty)
                Else
                    Throw New Exception("CRM Sync Service: Unable to authenticate with TelmeTia. Contact TelmeTia Support to resolve this.")
                End If
            End Using
        Catch ex As Exception
            Dim AdditionalInfo As String = ErrorHelper.GetAdditionalInfo(_SchoolId, String.Empty, String.Empty, _userName, -1)
            XtraMessageBox.Show(Me, $"An Error Occurred in FrmCRMStatusMapping::GetCRMCenters: {ex.Message}{Environment.NewLine}{AdditionalInfo}", "CRM Get Centers", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        'Remove Centers without a CRM Location ID
        If Centers IsNot Nothing Then
            ' Walks backwards so RemoveAt does not shift entries not yet visited. For [A, B
            ' without id, C], i=2 keeps C, i=1 removes B and i=0 keeps A.
            For i As Integer = Centers.Count - 1 To 0 Step -1
                If String.IsNullOrEmpty(Centers(i).CRMLocationId) OrElse String.IsNullOrEmpty(Centers(i).Name) Then
                    Centers.RemoveAt(i)
                End If
            Next
        End If
        Return Centers
    End Function

    ''' <summary>
    ''' Refreshes everything from the service: it stores the centers in the shared CRMCenterList,
    ''' rebuilds statuses and reasons, refills both lookups, and rebinds the grid to a newly loaded
    ''' mapping collection.
    ''' </summary>
    Private Sub BtnDownLoadCRMLocations_Click(sender As Object, e As EventArgs) Handles BtnDownLoadCRMStatuses.Click
        Try
            Cursor = Cursors.WaitCursor
            Application.DoEvents()
            ' A login is attempted only when not yet authenticated. A cancelled login or three
            ' failed tries end the download with nothing changed.
            If Not IsAuthenticated AndAlso Not HandleAuthenticationbyLoginForm() Then
                Exit Sub
            End If
            'Download and save CRM Location Names and ID
            Support.TelmeTia.Collections.CRMCenterList.CRMCenters = GetCRMCenters()
            LoadCRMStatusesAndReasons()
            ' The lookup editors hold copies of the lists, so they are filled again from the new ones.
            LoadCRMStatusLUEData(_crmStatusList)
            LoadCRMReasonLUEData(_crmReasonList)

            'Load LookupEdited with Zalnevel/CRM Status Mappings
            LoadZalnevelStatusMapping()
            DisplayCurrentMappingCount()

            Cursor = Cursors.Default
            XtraMessageBox.Show(Me.LookAndFeel, "TelmeTia Statuses successfully downloaded and updated", "TelmeTia Statuses", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As SoapException
            Cursor = Cursors.Default
            ' The service wraps its user-facing text between two "(crmError)" markers, and the
            ' offset of 10 skips the first marker. If no marker is present, IndexOf gives -1, so
            ' startIndex is 9 and endIndex is -2. The check below then fails and the full exception dialog is
            ' shown instead.
            Dim startIndex As Integer = ex.Message.IndexOf("(crmError)") + 10
            Dim endIndex As Integer = ex.Message.IndexOf("(crmError)", startIndex) - 1
            If (startIndex >= 0) AndAlso (endIndex > 0) AndAlso (endIndex > startIndex) Then
                ' For the message "x(crmError)Bad id(crmError)", the first marker is at 1, so
                ' startIndex is 11. The second marker is at 17, so endIndex is 16, and the 6
                ' characters taken are "Bad id".
                XtraMessageBox.Show(Me.LookAndFeel, ex.Message.Substring(startIndex, endIndex - startIndex + 1), "CRM Statuses", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ExceptionForm.ShowDialog(Me, ex, "BtnDownLoadCRMStatuses_Click", "CRM Locations", "")
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            ExceptionForm.ShowDialog(Me, ex, "BtnDownLoadCRMStatuses_Click", "Error", "")
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles BtnExit.Click
        Try
            Close()
        Catch ex As Exception
            ExceptionForm.ShowDialog(Me, ex, "FrmCRMStatusMapping.BtnExit_Click", "Error", "")
        End Try
    End Sub

    ''' <summary>
    ''' Errors from SaveAll are shown here, and the cursor is reset on both paths.
    ''' </summary>
    Private Sub BtnSave_Click(sender As Object, e As EventArgs) Handles BtnSave.Click
        Cursor = Cursors.WaitCursor
        Try
            SaveAll()
        Catch ex As Exception
            Cursor = Cursors.Default
            ExceptionForm.ShowDialog(Me, ex, "BtnSave_Click", "Error", "")
        End Try
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Attached to both repository lookups in GridSetup. PostEditor moves the chosen value into the
    ''' row and UpdateCurrentRow commits it, so IsDirty reflects the edit before the Save button is
    ''' set from it.
    ''' </summary>
    Private Sub OnEditValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        GridView1.PostEditor()
        GridView1.UpdateCurrentRow()

        If _crmStatusMappingList.IsDirty Then
            BtnSave.Enabled = True
        Else
            BtnSave.Enabled = False
        End If
        DisplayCurrentMappingCount()
    End Sub

    ''' <summary>
    ''' Runs each time a cell editor opens, choosing the column by its caption compared in upper
    ''' case. The reason column gets a list narrowed to the focused row's status. Both columns first
    ''' clear a stored reason when the service reports that the row's current status has no reasons.
    ''' </summary>
    Private Sub GridView1_ShownEditor(sender As Object, e As EventArgs) Handles GridView1.ShownEditor
        Dim view As ColumnView = CType(sender, ColumnView)
        ' Determine if a lookup editor is active. 
        If (view.FocusedColumn.Caption.ToUpper.Equals("CRM REASON")) Then
            ' Get the current LookUp editor. 
            Dim editor As LookUpEdit = CType(view.ActiveEditor, LookUpEdit)

            Dim CurrentStatusId As Integer = CType(GridView1.GetRow(GridView1.FocusedRowHandle), CRMStatusMappingItem).CRMStatusId
            Dim CurrentReasonId As Integer = CType(GridView1.GetRow(GridView1.FocusedRowHandle), CRMStatusMappingItem).CRMReasonId
            Dim CurrentItemPrimaryKey As Integer = CType(GridView1.GetRow(GridView1.FocusedRowHandle), CRMStatusMappingItem).CRMStatusMappingId
            Dim reasonList As New BindingList(Of CRMEnrollmentStatusReason)

            'Validate existing reasons before removing current reason
            If CurrentReasonId <> -1 Then
                Using CRMService As New CRMSyncService(DatabaseHelper.ConnectionString, UserId, "", "")
                    If CRMService.Authenticated Then
                        Dim hasReasons As Boolean = CRMService.EnrollmentStatusHasReasons(CurrentStatusId)
                        If hasReasons = False Then
                            ' Cleared through the grid, on the focused row, so the row's edit records the change
                            GridView1.SetRowCellValue(GridView1.FocusedRowHandle, "CRMReasonId", -1)
                            GridView1.SetRowCellValue(GridView1.FocusedRowHandle, "IsDirty", True)
                            BtnSave.Enabled = True

                            'Display changes
                            GridView1.UpdateCurrentRow()
                        End If
                    End If
                End Using
            End If

            ' The narrowed list is set on the active editor only, so the repository item keeps the
            ' flat list used to display other rows. For example, status 5 with reasons 12 and 13
            ' offers just those two, while a status with no dictionary key offers an empty list.
            If CurrentStatusId = -1 Then    '(current CRM Status) Is not set
                reasonList.Add(New CRMEnrollmentStatusReason() With {.Id = -1, .Value = String.Empty})
                editor.Properties.DataSource = reasonList

            ElseIf (_crmReasonDictionary.ContainsKey(CurrentStatusId)) Then
                reasonList = CreateReasonBindingList(_crmReasonDictionary(CurrentStatusId))
                editor.Properties.DataSource = reasonList
            Else
                editor.Properties.DataSource = reasonList
            End If

        ElseIf (view.FocusedColumn.Caption.ToUpper.Equals("CRM STATUS")) Then
            Dim editor As LookUpEdit = CType(view.ActiveEditor, LookUpEdit)

            Dim CurrentStatusId As Integer = CType(GridView1.GetRow(GridView1.FocusedRowHandle), CRMStatusMappingItem).CRMStatusId
            Dim CurrentReasonId As Integer = CType(GridView1.GetRow(GridView1.FocusedRowHandle), CRMStatusMappingItem).CRMReasonId
            Dim CurrentItemPrimaryKey As Integer = CType(GridView1.GetRow(GridView1.FocusedRowHandle), CRMStatusMappingItem).CRMStatusMappingId
            Dim statusList As New BindingList(Of CRMEnrollmentStatusReason)

            If CurrentReasonId <> -1 Then
                Using CRMService As New CRMSyncService(DatabaseHelper.ConnectionString, UserId, "", "")
                    If CRMService.Authenticated Then
                        Dim hasReasons As Boolean = CRMService.EnrollmentStatusHasReasons(CurrentStatusId)
                        If hasReasons = False Then
                            ' Cleared through the grid, on the focused row, so the row's edit records the change
                            GridView1.SetRowCellValue(GridView1.FocusedRowHandle, "CRMReasonId", -1)
                            GridView1.SetRowCellValue(GridView1.FocusedRowHandle, "IsDirty", True)
                            BtnSave.Enabled = True

                            'Display changes
                            GridView1.UpdateCurrentRow()
                        End If
                    End If
                End Using
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebinds the grid to a newly loaded collection. Errors pass to the caller.
    ''' </summary>
    Private Sub LoadZalnevelStatusMapping()
        Try
            _crmStatusMappingList = CRMStatusMappingCollection.LoadAllCRMStatusMappingItems()
            GridControl1.DataSource = _crmStatusMappingList
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The cell stores Id and shows Name, so a row's CRMStatusId must match an entry's Id to show
    ''' text. The blank entry with Id -1 shows as empty.
    ''' </summary>
    Private Sub LoadCRMStatusLUEData(statusList As List(Of CRMEnrollmentStatus))
        Try
            Dim editor As RepositoryItemLookUpEdit = LUE_CRMStatuses
            editor.Columns.Clear()
            editor.Columns.Add(New LookUpColumnInfo("Name", MyBase.Name, 100))
            editor.Columns.Add(New LookUpColumnInfo("Id", "Id", 5))
            editor.Columns("Id").Visible = False
            editor.DisplayMember = "Name"
            editor.ValueMember = "Id"
            editor.DataSource = CreateStatusBindingList(statusList)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Uses the flat reason list so every row's reason can be shown. ShownEditor narrows the list
    ''' only while a cell is being edited.
    ''' </summary>
    Private Sub LoadCRMReasonLUEData(reasonList As List(Of CRMEnrollmentStatusReason))
        Try
            Dim editor As RepositoryItemLookUpEdit = LUE_CRMReasons
            editor.Columns.Clear()
            editor.Columns.Add(New LookUpColumnInfo("Value", MyBase.Name, 100))
            editor.Columns.Add(New LookUpColumnInfo("Id", "Id", 5))
            editor.Columns("Id").Visible = False
            editor.DisplayMember = "Value"
            editor.ValueMember = "Id"
            editor.DataSource = CreateReasonBindingList(reasonList)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes the collection, and writes the sync value only when it differs from the stored one.
    ''' It then reloads, so the grid holds a fresh collection, disables Save and sets IsChanged.
    ''' Errors propagate, so FormClosing can cancel the close and the Save button can show them.
    ''' </summary>
    Private Sub SaveAll()
        Try
            CRMStatusMappingCollection.SaveAllStatuses(_crmStatusMappingList)
            Dim PreviousSyncValue As Boolean = CRMCredentialManager.LoadSyncValue(-1)
            If chkUseOldSync.Checked <> PreviousSyncValue Then
                CRMCredentialManager.InsertUpdateSyncValue(-1, chkUseOldSync.Checked)
            End If
            LoadZalnevelStatusMapping()
            BtnSave.Enabled = False
            IsChanged = True
            DisplayCurrentMappingCount()
        Catch ex As Exception
            Throw
        End Try
    End Sub

    'Create a list for the LookUpEdit's data source
    Private Function CreateStatusBindingList(currentStatuses As List(Of CRMEnrollmentStatus)) As BindingList(Of CRMEnrollmentStatus)
        Dim statusList As New BindingList(Of CRMEnrollmentStatus)
        For Each item As CRMEnrollmentStatus In currentStatuses
            statusList.Add(item)
        Next
        Return statusList

    End Function

    'Create a list for the LookUpEdit's data source
    Private Function CreateReasonBindingList(currentReasons As List(Of CRMEnrollmentStatusReason)) As BindingList(Of CRMEnrollmentStatusReason)
        ' Same as the status version, for reasons, so the lookup and ShownEditor each receive a
        ' list separate from the fields.
        Dim reasonList As New BindingList(Of CRMEnrollmentStatusReason)
        For Each item As CRMEnrollmentStatusReason In currentReasons
            reasonList.Add(item)
        Next
        Return reasonList
    End Function

    ''' <summary>
    ''' Turns off sorting and filtering and attaches OnEditValueChanged to both repository lookups.
    ''' It is called once, from Load, and each further call would add another handler.
    ''' </summary>
    Private Sub GridSetup()
        Try
            Support.UI.GridViewHelper.SetupGridControl(GridControl1)

            GridView1.OptionsCustomization.AllowSort = False
            GridView1.OptionsCustomization.AllowFilter = False

            AddHandler LUE_CRMStatuses.EditValueChanged, AddressOf OnEditValueChanged
            AddHandler LUE_CRMReasons.EditValueChanged, AddressOf OnEditValueChanged

        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Shows the login dialog until it succeeds, is cancelled or fails three times. A failure
    ''' raises the count 1→2→3→4, and the loop stops when the count reaches 4. On success it records
    ''' the user name, sets IsAuthenticated, saves the credentials and returns True.
    ''' </summary>
    Private Function HandleAuthenticationbyLoginForm() As Boolean

        _userName = String.Empty
        Using FrmCRMLogin As New FrmCRMLogin(UserId)
            FrmCRMLogin.StartPosition = FormStartPosition.CenterParent

            _loginCount = 1
            Do
                FrmCRMLogin.ShowDialog()
                If FrmCRMLogin.DialogResult = Windows.Forms.DialogResult.Cancel Then
                    Return False
                ElseIf FrmCRMLogin.IsAuthenticated Then
                    Exit Do
                Else
                    XtraMessageBox.Show(Me.LookAndFeel, "Login Username and/or Password is incorrect", "Login Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _loginCount += 1
                    Continue Do
                End If
            Loop While _loginCount < 4
            ' After a success the count is at most 3, so only three failures reach this return.
            If _loginCount >= 4 Then
                Return False
            End If

            'Authentication successful, so continue
            _userName = FrmCRMLogin.Username
            IsAuthenticated = FrmCRMLogin.IsAuthenticated

            'Save Credentials
            Dim CredentialManager As New CRMCredentialManager() With {.UserName = FrmCRMLogin.Username, .Password = FrmCRMLogin.Password}
            CredentialManager.SaveValues(True)
        End Using
        Return True

    End Function

    ''' <summary>
    ''' Rebuilds the three reason and status collections in place from the service. Each status's
    ''' reasons are gathered into their own list. Errors are shown rather than rethrown, so callers
    ''' such as Load continue with whatever was filled before the failure.
    ''' </summary>
    Public Sub LoadCRMStatusesAndReasons()
        Try
            Using CRMService As New CRMSyncService(DatabaseHelper.ConnectionString, UserId, "", "")
                If CRMService.Authenticated Then
                    If Not IsNothing(_crmStatusList) Then
                        _crmStatusList.Clear()
                    End If
                    If Not IsNothing(_crmReasonList) Then
                        _crmReasonList.Clear()
                    End If
                    If Not IsNothing(_crmReasonDictionary) Then
                        _crmReasonDictionary.Clear()
                    End If

                    'Orphaned statuses
                    _crmStatusList.Add(New CRMEnrollmentStatus() With {.Id = -1, .Code = String.Empty, .Name = String.Empty})

                    For Each status As CRMEnrollmentStatus In CRMService.GetEnrollmentStatuses
                        Dim reasons As New List(Of CRMEnrollmentStatusReason)
                        _crmStatusList.Add(status)
                        Try
                            For Each reason As CRMEnrollmentStatusReason In CRMService.GetEnrollmentStatusReasons(status.Id)
                                If reason IsNot Nothing Then
                                    reasons.Add(reason)
                                End If
                            Next
                        Catch ex As Exception
                            ' A 404 gives the status a single blank reason, so the status still
                            ' gets a dictionary key. Any other error ends the whole load.
                            If ex.Message.Contains("404") Then 'Statuses without Reasons cause a 404 when attempting to retrieve the reasons
                                reasons.Add(New CRMEnrollmentStatusReason With {.Id = -1, .Value = String.Empty})
                            Else
                                Throw
                            End If
                        End Try
                        ' A status that returned no reasons and no 404 gets no key, so its reason
                        ' lookup offers an empty list. A duplicate status Id makes Add throw,
                        ' which ends the load in the outer catch.
                        If (reasons IsNot Nothing) AndAlso (reasons.Count > 0) Then
                            _crmReasonList.AddRange(reasons)
                            _crmReasonDictionary.Add(status.Id, reasons)
                        End If
                    Next
                Else
                    Throw New Exception("CRM Sync Service: Unable to authenticate with TelmeTia. Contact TelmeTia Support to resolve this.")
                End If
            End Using
        Catch ex As Exception
            ' A missing stored login gets a short prompt. All other errors show the message with
            ' extra details.
            If ex.Message.Contains("CredentialManager failed to find user info in Zalnevel Database.") Then
                XtraMessageBox.Show(Me, "Please enter valid CRM credentials into the TelmeTia Login screen.", "CRM Get Statuses", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                Dim AdditionalInfo As String = ErrorHelper.GetAdditionalInfo(_SchoolId, String.Empty, String.Empty, _userName, -1)
                XtraMessageBox.Show(Me, $"An Error Occurred in FrmCRMStatusMapping::LoadCRMStatusesAndReasons: {ex.Message}{Environment.NewLine}{AdditionalInfo}", "CRM Get Statuses", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Enables Save whenever the checkbox differs from the stored value. Setting it back to the
    ''' stored value does not disable Save.
    ''' </summary>
    Private Sub chkUseOldSync_CheckedChanged(sender As Object, e As EventArgs) Handles chkUseOldSync.CheckedChanged
        Dim PreviousSyncValue As Boolean = CRMCredentialManager.LoadSyncValue(-1)
        If chkUseOldSync.Checked <> PreviousSyncValue Then
            BtnSave.Enabled = True
        End If
    End Sub
End Class
