' Shows a login dialog that checks CRM credentials and reports the outcome through its properties.
' Clicking Login trims both fields and passes them to ValidateCredentialsForLogin. That method
' sets the shared flags _hasUsernamePassword and _IsAuthenticated, which the click handler then
' reads. On success the click handler copies the typed credentials into Username and Password and
' cleans up mappings for the user id given to the constructor. The dialog closes after every
' attempt, so the caller checks IsAuthenticated afterwards. The Login button is enabled only while
' both boxes hold non-blank text.
Imports TelmeTia.Support

Public Class FrmCRMLogin

#Region "Fields and Properties"

    ''' <summary>
    ''' Stays False if the dialog is cancelled or login fails, so callers can test it after the form
    ''' closes.
    ''' </summary>
    Private _IsAuthenticated As Boolean = False
    Private _hasUsernamePassword As Boolean
    Private _Username As String = String.Empty
    Private _Password As String = String.Empty
    ''' <summary>
    ''' Kept from the constructor and used only for the mapping cleanup after a successful login.
    ''' </summary>
    Private _zalnevelUserId As Integer

    Public Property IsAuthenticated As Boolean
        Get
            Return _IsAuthenticated
        End Get
        Set(value As Boolean)
            _IsAuthenticated = value
        End Set
    End Property

    Public Property Username As String
        Get
            Return _Username
        End Get
        Set(value As String)
            _Username = value
        End Set
    End Property

    Public Property Password As String
        Get
            Return _Password
        End Get
        Set(value As String)
            _Password = value
        End Set
    End Property

#End Region

#Region "Custom Subroutines & Functions"

    Public Sub New(zalnevelUserId As Integer)
        InitializeComponent()
        _zalnevelUserId = zalnevelUserId

    End Sub

    Private Sub ValidateCredentialsForLogin(ByVal userName As String, ByVal password As String)
        ' Cleared first so the exception handler can tell whether a failure came after
        ' authentication had already filled in the username.
        _Username = String.Empty

        Dim crmcredMgr As New CRMCredentialManager

        Try
            ' Blank input after trimming gives False, so the CRM service is never contacted. A
            ' Nothing argument makes Trim throw, which the Catch also turns into False.
            _hasUsernamePassword = Not userName.Trim = String.Empty AndAlso
                                   Not password.Trim = String.Empty
        Catch ex As Exception
            _hasUsernamePassword = False
            DevExpress.XtraEditors.XtraMessageBox.Show(Me, String.Format("There was a validating login credentials. Error: {0}", ex.Message), "Login Failed",
                                                       MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        If _hasUsernamePassword Then
            Try
                ' The Using block disposes the service whether authentication succeeds, fails or
                ' throws.
                Using crmServices As New CRMSyncService(DatabaseHelper.ConnectionString, FrmWaitListSchoolMaintenance._userID, userName.Trim, password.Trim)
                    _IsAuthenticated = crmServices.Authenticated

                    If _IsAuthenticated Then
                        Dim _problem As String = String.Empty

                        ' The stored name comes from the credential manager, not from the text the
                        ' user typed.
                        _Username = crmcredMgr.UserName


                        If Not String.IsNullOrEmpty(_problem) Then
                            DevExpress.XtraEditors.XtraMessageBox.Show(Me, _problem, "Login Failed",
                                                                       MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End If
                    Else
                        ' A rejected login shows no message here; resetting the flag makes the
                        ' click handler set IsAuthenticated to False.
                        _hasUsernamePassword = False
                        _Username = String.Empty
                    End If
                End Using
            Catch ex As Exception
                ' A message appears only if authentication had already set the username, or if the
                ' error text contains "401". Any other exception fails silently, apart from
                ' clearing the flag.
                If Not String.IsNullOrEmpty(_Username) Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, String.Format("There was a problem with authorization from CRM for user {0}.", _Username) & Environment.NewLine &
                                                               "Please contact TelmeTia to resolve this." & Environment.NewLine &
                                                               String.Format("Error: {0}", ex.Message), "Login Failed",
                                                               MessageBoxButtons.OK, MessageBoxIcon.Error)
                ElseIf ex.Message.Contains("401") Then
                    DevExpress.XtraEditors.XtraMessageBox.Show(Me, String.Format("There was a problem getting authorization from CRM for user {0}.", crmcredMgr.UserName) & Environment.NewLine &
                                                               "Please contact TelmeTia to resolve this." & Environment.NewLine &
                                                               String.Format("Error: {0}", ex.Message), "Login Failed",
                                                               MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If

                _hasUsernamePassword = False
            End Try
        End If
    End Sub

#End Region

#Region "Form Level Events"

    Private Sub FrmCRMLogin_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub FrmCRMLogin_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.TEUsername.Focus()
        Me.TEUsername.SelectAll()
        Application.DoEvents()
    End Sub

#End Region

#Region "Button Events"

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Finally closes the form after success, failure or a rethrown exception, so each click ends
    ''' the dialog.
    ''' </summary>
    Private Sub BtnLogin_Click(sender As Object, e As EventArgs) Handles BtnLogin.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ValidateCredentialsForLogin(Me.TEUsername.Text.Trim, Me.TEPassword.Text.Trim)

            If _hasUsernamePassword Then
                Username = Me.TEUsername.Text.Trim
                Password = Me.TEPassword.Text.Trim

                DatabaseHelper.CleanupMappings(_zalnevelUserId)
            Else
                ' Also covers an exception raised after _IsAuthenticated was already set True, so
                ' a failed attempt never reports success.
                IsAuthenticated = False
            End If

        Catch ex As Exception
            Throw
        Finally
            Me.Cursor = Cursors.Default
            Me.Close()
        End Try
    End Sub

#End Region

#Region "TextEdit Events"

    ''' <summary>
    ''' EditValueChanging fires before Text changes, so the control being edited is read from
    ''' e.NewValue and the other from its current Text. For example, user "ann" with a password of "
    ''' " trims to length 0 and disables Login.
    ''' </summary>
    Private Sub TEUserOrPassword_EditValueChanging(sender As Object, e As DevExpress.XtraEditors.Controls.ChangingEventArgs) Handles TEUsername.EditValueChanging, TEPassword.EditValueChanging
        ' Convert.ToString turns a Nothing value into an empty string, so a cleared editor counts
        ' as blank.
        Dim userText As String = If(sender Is Me.TEUsername, Convert.ToString(e.NewValue), Me.TEUsername.Text)
        Dim passwordText As String = If(sender Is Me.TEPassword, Convert.ToString(e.NewValue), Me.TEPassword.Text)

        If userText.Trim.Length > 0 AndAlso
           passwordText.Trim.Length > 0 Then
            Me.BtnLogin.Enabled = True
        Else
            Me.BtnLogin.Enabled = False
        End If
    End Sub

#End Region

End Class
