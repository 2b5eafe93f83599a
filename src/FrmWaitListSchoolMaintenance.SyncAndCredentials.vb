' Manages the form's CRM login state, runs CRM data syncs and handles the screen-lock window
' messages. ValidateCredentials sets _hasUsernamePassword, _isAuthenticated and _userName from the
' saved credentials and a trial CRMSyncService connection. BtnReenterPassword_Click collects new
' credentials, saves them and reloads data, then always calls ValidateCredentials to confirm the
' resulting state. BeginSync needs _zalnevelUser, _crmSchoolMapping and _schoolId set beforehand
' and reports failure through its returned string. WndProc shows a LockSplash on one custom
' message and removes it on another, using FormIterate to reposition open forms and later restore
' them.
Imports System.Windows.Forms.ComponentModel.Com2Interop
Imports DevExpress.XtraEditors
Imports LockScreenHelper
Imports TelmeTia.CRMData
Imports TelmeTia.Support
Imports TelmeTia.Support.AR
Imports TelmeTia.Support.TelmeTia

Partial Friend NotInheritable Class FrmWaitListSchoolMaintenance
    Inherits XtraForm

    ''' <summary>
    ''' check that the CRM Credentials are saved for the current user.
    ''' if they are not, then hasUsernamePassword will be set to false
    ''' </summary>
    Private Sub ValidateCredentials()
        ' default
        _userName = String.Empty

        ' crmCred is kept for the whole method because its UserName is read later, both on success
        ' and in the error message for a 401 failure.
        Dim crmCred As New CRMCredentialManager()

        Try
            ' A failure while reading stored credentials is treated like having none, so the
            ' authentication step below is skipped.
            _hasUsernamePassword = crmCred.HasValues()

        Catch ex As Exception
            _hasUsernamePassword = False
            XtraMessageBox.Show(Me, String.Format("There was a problem retrieving credentials from the Zalnevel database. Error: {0}", ex.Message), "Login Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        If _hasUsernamePassword Then
            Try
                ' Only the service's Authenticated flag is used here; the service is disposed as
                ' soon as the flag has been read.
                Using cSvc As New CRMSyncService(DatabaseHelper.ConnectionString, _userID, String.Empty, String.Empty)
                    _isAuthenticated = cSvc.Authenticated

                    If _isAuthenticated Then
                        Dim msg As String = String.Empty

                        _userName = crmCred.UserName

                        If Not String.IsNullOrEmpty(msg) Then
                            XtraMessageBox.Show(Me, msg, "Login Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Else
                        ' A failed authentication clears both the flag and the name, so callers
                        ' see the same state as when no credentials are saved.
                        _hasUsernamePassword = False
                        _userName = String.Empty
                    End If
                End Using
            Catch ex As Exception
                ' The message depends on how far the check got: once _userName was filled, the
                ' error is reported with that name; otherwise a message appears only when the
                ' error text contains "401", and any other failure is silent. Every exception path
                ' ends with _hasUsernamePassword False.
                If Not String.IsNullOrEmpty(_userName) Then
                    XtraMessageBox.Show(Me, String.Format("There was a problem with authorization from CRM for user {0}.", _userName) & Environment.NewLine & "Please contact TelmeTia to resolve this." & Environment.NewLine & String.Format("Error: {0}", ex.Message), "Login Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf (ex.Message.Contains("401")) Then
                    XtraMessageBox.Show(Me, String.Format("There was a problem getting authorization from CRM for user {0}.", crmCred.UserName) & Environment.NewLine & "Please contact TelmeTia to resolve this." & Environment.NewLine & String.Format("Error: {0}", ex.Message), "Login Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                _hasUsernamePassword = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Gives the user up to three login attempts. _loginCount starts at 1 and rises on each
    ''' rejected attempt, so rejections at 1, 2 and 3 leave it at 4 and end the loop, while Cancel
    ''' sets it to 4 at once. A count of 4 therefore means no login succeeded, and only that case
    ''' can close the form below.
    ''' </summary>
    Private Sub BtnReenterPassword_Click(sender As Object, e As EventArgs) Handles BtnReenterPassword.Click
        _userName = String.Empty

        Try

            Using crmLogin As New FrmCRMLogin(UserId)
                crmLogin.IsAuthenticated = _isAuthenticated
                crmLogin.StartPosition = FormStartPosition.CenterParent
                _loginCount = 1
                Do
                    crmLogin.ShowDialog()
                    If (crmLogin.DialogResult = DialogResult.Cancel) Then
                        ' On Cancel the dialog's own IsAuthenticated is kept, so a session that
                        ' was already authenticated stays flagged as such.
                        _isAuthenticated = crmLogin.IsAuthenticated
                        _loginCount = 4
                        Exit Do
                    Else
                        If crmLogin.IsAuthenticated Then
                            Exit Do
                        Else
                            XtraMessageBox.Show(Me, "Login Username and/or Password is incorrect.", "Login Failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            _loginCount += 1
                        End If
                    End If
                Loop While (_loginCount < 4)

                ' the User authenticated
                If _loginCount <> 4 Then
                    _userName = crmLogin.Username

                    _isAuthenticated = crmLogin.IsAuthenticated

                    Dim crmCred As New CRMCredentialManager()
                    crmCred.UserName = crmLogin.Username
                    crmCred.Password = crmLogin.Password
                    ' The credentials are saved before the data reload and before
                    ' ValidateCredentials runs, which reads them through its own new
                    ' CRMCredentialManager.
                    crmCred.SaveValues(True)

                    Me.Cursor = Cursors.WaitCursor
                    ' DoEvents lets the wait cursor paint before the blocking reload starts.
                    Application.DoEvents()

                    LoadWebServiceData()

                    _loadComplete = True
                    Me.Cursor = Cursors.Default
                End If

                ' Runs on every path, including Cancel and three failed attempts, so the flags end
                ' up reflecting the stored credentials rather than only the dialog result.
                ValidateCredentials()

                If Not _hasUsernamePassword OrElse Not _isAuthenticated Then
                    XtraMessageBox.Show(Me, "Unable to verify Credentials. Unable to continue.", "Reenter password Failed", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    _isAuthenticated = False
                    ' The form closes only when no login succeeded during this click; a successful
                    ' login that then fails validation leaves the form open with _isAuthenticated
                    ' False.
                    If _loginCount = 4 Then
                        _isAuthenticated = False
                        Me.Close()
                    End If
                End If

            End Using

        Catch ex As Exception
            ' Restores the cursor because the exception may have interrupted the reload after the
            ' wait cursor was set.
            Me.Cursor = Cursors.Default

            XtraMessageBox.Show(Me, String.Format("An Error Occurred: {0}", ex.Message), "BtnReenterPassword_Click", MessageBoxButtons.OK, MessageBoxIcon.Error)
            _isAuthenticated = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs either a first-time sync (newSync True, which also sends the center id and the optional
    ''' status mappings) or a regular sync for _schoolId. Returns an empty string on success, or a
    ''' message for the caller to show when the sync fails or the service does not authenticate.
    ''' Exceptions are shown here and also return an empty string, so an empty result alone does not
    ''' prove the sync ran.
    ''' </summary>
    Private Function BeginSync(newSync As Boolean, Optional crmStatusMappings As List(Of CRMStatusMappingItem) = Nothing) As String
        Dim result As String = String.Empty

        Try
            ' _zalnevelUser and _crmSchoolMapping must be set before calling. If either is Nothing,
            ' the exception is caught below.
            Using crmSvc As New CRMSyncService(DatabaseHelper.ConnectionString, _zalnevelUser.ZalneVelUserId, String.Empty, String.Empty)

                ' Make sure it's authenticated first
                If crmSvc.Authenticated Then

                    Dim syncResult As New CRMSyncServiceResult() With {.Succeeded = False}


                    If newSync Then
                        syncResult = crmSvc.DataSyncNewSync(_schoolId, _crmSchoolMapping.CRMLocationId, _crmSchoolMapping.CRMCenterId, crmStatusMappings)
                    Else
                        syncResult = crmSvc.DataSync(_schoolId, _crmSchoolMapping.CRMLocationId)
                    End If

                    If Not syncResult.Succeeded Then
                        ' The failure text is the service's error message, a line break, and then
                        ' the log-file note.
                        result = String.Format("{0}{1}", syncResult.ErrorMessage, Environment.NewLine) & "A Log File was generated with additional information."
                    Else
                        If Not String.IsNullOrEmpty(syncResult.Warnings) Then
                            ' stop the spinning indicator
                            CloseSplashScreen()
                            ' The warnings are only displayed; the sync still counts as
                            ' successful, and the tracking record below is still posted.
                            XtraMessageBox.Show(String.Format("The sync completed, but with the following warnings:{0}{1}", Environment.NewLine, syncResult.Warnings), "CRM Data Sync", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        End If
                        Dim bamId As Integer = ExtraTracking.GetBAMId(_schoolId, Support.DatabaseHelper.ConnectionString)
                        Dim userName As String = ExtraTracking.GetZalnevelUserName(_zalnevelUser.ZalneVelUserId, Support.DatabaseHelper.ConnectionString)
                        Dim appVersion As String = My.Application.Info.Version.ToString()

                        ' Posts a usage record for a successful sync. It holds the sync-on flag as
                        ' text, the two totals joined by a pipe (12 accounts and 15 payors give
                        ' "12|15") and the running application version.
                        ExtraTracking.PostExtraTrackingRecord(bamId, ExtraTracking.ExtraTypes.WaitListSync, _schoolId, userName, syncResult.IsSyncOn.ToString, String.Format("{0}|{1}", syncResult.TotalAccounts, syncResult.TotalPayors), appVersion)
                    End If

                Else
                    result = String.Format("CRM Sync Service: Unable to authenticate with {0}. Contact {1} Support to resolve this.", "TelmeTia", "TelmeTia")
                End If
            End Using
        Catch ex As Exception
            ' The null-conditional reads pass Nothing instead of throwing when _crmSchoolMapping
            ' was never set, so the error report can still be built.
            Dim additionalInfo As String = ErrorHelper.GetAdditionalInfo(_schoolId, _crmSchoolMapping?.CRMLocationId, _crmSchoolMapping?.CRMOrganizationId, _userName, _crmSchoolMapping?.CRMCenterId)
            XtraMessageBox.Show(Me, String.Format("An Error Occurred: {0}{1}{2}", ex.Message, Environment.NewLine, additionalInfo), "CRM Data Sync", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Intercepts two custom window message numbers, one to lock the screen and one to unlock it;
    ''' every other message goes to the base handler. The lock message creates the FormIterate
    ''' helper on first use and keeps the size it returns for the lock screen.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        If m.Msg = 33360 Then
            If IsNothing(_formLoop) Then _formLoop = New FormIterate(Name)
            maxSize = _formLoop.RepositionOpenForms()
            ' LockExtra shows a modal dialog. ShowDialog runs its own message loop, so the unlock
            ' message can still reach this WndProc while the lock screen is open.
            Invoke(New MethodInvoker(AddressOf LockExtra))
        ElseIf m.Msg = 34640 Then
            ' Closing, disposing and clearing lockScreen, and resetting isLocked, lets the next
            ' lock message create a fresh lock screen.
            If Not IsNothing(lockScreen) Then
                lockScreen.Close()
                lockScreen.Dispose()
                lockScreen = Nothing
                isLocked = False
            End If
            _formLoop.RestoreOpenFormPositions()
        Else
            MyBase.WndProc(m)
        End If
    End Sub

    ''' <summary>
    ''' The isLocked guard keeps repeated lock messages from stacking lock screens; only the unlock
    ''' branch of WndProc clears it.
    ''' </summary>
    Private Sub LockExtra()
        If Not isLocked Then
            isLocked = True
            lockScreen = New LockSplash(Me, maxSize)
            lockScreen.ShowDialog(Me)
        End If
    End Sub

    ''' <summary>
    ''' The Flags attribute lets these members be combined with Or into one value.
    ''' </summary>
    <Flags> _
    Private Enum SecurityProtocolType
        Tls = &HC0
        Tls11 = &H300
        Tls12 = &HC00
    End Enum

    Private Sub LblAlreadyEnrolled_Click(sender As Object, e As EventArgs) Handles LblAlreadyEnrolled.Click

    End Sub

    ''' <summary>
    ''' A False result from ProcessCRMStatusMapping ends the click without a reload, and web-service
    ''' data is reloaded only when _hasChanged is set. The cursor is reset to the default on every
    ''' exit path.
    ''' </summary>
    Private Sub BtnCrmStatusMapping_Click(sender As Object, e As EventArgs) Handles BtnCrmStatusMapping.Click
        Cursor = Cursors.WaitCursor
        Try
            If Not ProcessCRMStatusMapping() Then
                Cursor = Cursors.Default
                Return
            End If

            If _hasChanged Then
                LoadWebServiceData()
            End If
        Catch ex As Exception
            Cursor = Cursors.Default
            XtraMessageBox.Show(Me, "BtnCrmStatusMapping_Click Error:  " & ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Any error here also drops the form's authenticated state.
            _isAuthenticated = False
        End Try
        Cursor = Cursors.Default
    End Sub
End Class

''' <summary>
''' Holds a pair of strings, Sex and Key, both set by the constructor.
''' </summary>
Public Class Gender
    Private _Sex As String
    Private _Key As String

    Public Property Sex As String
        Set(value As String)
            _Sex = value
        End Set
        Get
            Return _Sex
        End Get
    End Property

    Public Property Key As String
        Set(value As String)
            _Key = value
        End Set
        Get
            Return _Key
        End Get
    End Property

    Sub New(ByVal sex As String, ByVal key As String)
        Me.Sex = sex
        Me.Key = key
    End Sub
End Class
