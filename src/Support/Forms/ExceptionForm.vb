' Shows a modal error dialog for an exception and turns known failure kinds into plain-language
' messages, help text and icons. The shared ShowDialog entry checks its arguments and sends web
' exceptions to a separate message box. For all other exceptions it builds the form, whose private
' constructor calls SetExceptionInformation to pick the caption, icon, message and which controls
' are visible. SQL and SMTP failures, found directly or in the inner chain, get help text from two
' lookup functions that match substrings of the message. The full chain with stack traces is only
' formatted when the user clicks the details button, using the exception and context the
' constructor stored.
Imports TelmeTia.Support.UI
Imports System.Net.Mail
Imports System.Net
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports System.Diagnostics
Imports TelmeTia.Support.Forms
Namespace Support.Forms
Public NotInheritable Class ExceptionForm

#Region " Windows Form Designer generated code "

    'This is used to tweak the spacing between exceptions when showing full error details
    Private Const IndentWidth As Integer = 5
    ''' <summary>
    ''' Text shown in lblMessage; filled by SetExceptionInformation and replaced by a non-empty
    ''' labelText in the constructor.
    ''' </summary>
    Private _message As String
    ''' <summary>
    ''' Kept with _context so the details pane can format the whole chain later, on demand.
    ''' </summary>
    Private _ex As Exception
    Private _context As String

    ''' <summary>
    ''' Applies the skin's tooltip colour to the details memo. Any failure is swallowed so a skin
    ''' problem can never stop the error dialog from opening.
    ''' </summary>
    Private Sub ExceptionForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
       Handles MyBase.Load
        Try
            Me.MemoDetails.BackColor = SkinsHelper.ToolTipBackColor
        Catch
        End Try

    End Sub

#Region "Helpers"

    ''' <summary>
    ''' Single public way to show the dialog. The owner and the exception must be non-null, while
    ''' contextInfo may be empty and is then left out of the details. Web exceptions never reach
    ''' this form and go to ShowOnlineException instead.
    ''' </summary>
    Public Overloads Shared Sub ShowDialog( _
         ByVal ownerForm As IWin32Window, _
         ByVal ex As Exception, _
         ByVal contextInfo As String, _
         Optional ByVal formCaption As String = "Error", _
         Optional ByVal labelText As String = "")

        If ownerForm Is Nothing Then
            Throw New ArgumentNullException("ownerForm")
        End If

        If ex Is Nothing Then
            Throw New ArgumentNullException("ex")
        End If

        If TypeOf ex Is WebException Then
            ExceptionForm.ShowOnlineException(ex)
            Return

        Else
            ' The Using block disposes the form once the modal call returns, on whichever thread
            ' it ran.
            Using frm As New ExceptionForm(ex, contextInfo, formCaption, labelText)
                If frm.InvokeRequired Then
                    frm.Invoke(New ShowDialogDelegate(AddressOf frm.ShowDialog), ownerForm)
                ElseIf TypeOf ownerForm Is Control AndAlso _
                    CType(ownerForm, Control).InvokeRequired Then

                    ' When the owner is a control created on another thread, the modal call is
                    ' marshalled to that thread so the dialog is owned and pumped there.
                    CType(ownerForm, Control).Invoke(New ShowDialogDelegate(AddressOf frm.ShowDialog), ownerForm)
                Else
                    frm.ShowDialog(ownerForm)
                End If
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Shows the web exception's message in a DevExpress message box with a single OK button. When
    ''' the message mentions the patch address, the caption changes and the patch page is opened
    ''' only after the user closes the box.
    ''' </summary>
    Private Shared Sub ShowOnlineException(ByVal ex As Exception)
        Using frm As New XtraMessageBoxForm
            frm.Name = "frmOnlineError"
            frm.ShowInTaskbar = False
            FormHelper.SetupFormHelp(frm, False)

            Dim tmpCaption As String = "Online Error"
            Dim isPatchIssue As Boolean = ex.Message.Contains("http://www.vendor.example/patch")

            If isPatchIssue Then
                tmpCaption = "Patch Required"
            End If

            Dim args As New XtraMessageBoxArgs(Nothing, ex.Message, tmpCaption, {DialogResult.OK}, My.Resources.WorldWideWeb_32, 0)

            frm.ShowMessageBoxDialog(args)

            If isPatchIssue Then
                Try
                    ' A failure to launch the browser is ignored, since the message box has
                    ' already shown the text.
                    Process.Start("http://www.vendor.example/patch/")
                Catch
                End Try
            End If
        End Using
    End Sub

    ''' <summary>
    ''' Matches the ShowDialog(IWin32Window) overload so it can be passed to Control.Invoke.
    ''' </summary>
    Private Delegate Sub ShowDialogDelegate( _
        ByVal ownerForm As IWin32Window)
#End Region

#Region "Ctors and Setup"
    ''' <summary>
    ''' The order matters here. The caption is set first so SetExceptionInformation can override it,
    ''' and labelText is applied afterwards so a caller's text wins over any generated message. _ex
    ''' is only read later, when details are shown.
    ''' </summary>
    Private Sub New(ByVal ex As Exception, ByVal contextInfo As String, _
                    Optional ByVal formCaption As String = "Error", Optional ByVal labelText As String = "")
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = formCaption
        _context = contextInfo
        SetExceptionInformation(ex)
        If labelText <> String.Empty Then _message = labelText
        lblMessage.Text = _message
        _ex = ex
    End Sub

    ''' <summary>
    ''' Sets the icon, message, caption, help label and button visibility for one exception. The
    ''' first matching branch wins. A data access layer exception wrapping a SqlException calls this
    ''' method again with the inner exception, so the SQL branch sets _message to the inner message.
    ''' </summary>
    Private Sub SetExceptionInformation(ByVal ex As Exception)
        If ex Is Nothing Then
            Throw New ArgumentNullException("ex")
        End If
        ' These two exact messages are matched before any type checks, so they override every
        ' other branch whatever the exception type.
        If ex.Message = "Not connected" OrElse ex.Message = "Licensing object is in an invalid state" Then
            pic1.Image = System.Drawing.SystemIcons.Warning.ToBitmap
            _message = "Your connection to your Licensing Service has been interrupted." + vbCrLf + vbCrLf + _
                    "For security reasons, this connection cannot be automatically restored."
            Me.Text = "Licensing Service Connection Interrupted"

            BtnDetails.Visible = False
            ' The leading newline pushes the instruction down one line inside the help label.
            lblHelp.Text = String.Format("{0}Please LOGOUT of Zalnevel, then LOGIN.", Environment.NewLine)
            lblHelp.Visible = True
            imgHelp.Visible = True
        Else

            'See if we have a SQL exception, also look in the inner exceptions if 
            'we don't directly have an SQL exception. 
            Dim smtpex As SmtpException = Nothing
            Dim sqlex As SqlException = Nothing

            ' A direct SqlException or SmtpException is checked first. After that, the first one
            ' found while walking the inner chain is used, and SQL is preferred only when it
            ' appears earlier in the chain. Data access layer exceptions skip the walk and are
            ' handled by their own branches below.
            If TypeOf ex Is SqlException Then
                sqlex = DirectCast(ex, SqlException)
            ElseIf TypeOf ex Is SmtpException Then
                smtpex = DirectCast(ex, SmtpException)
            ElseIf Not ex.InnerException Is Nothing AndAlso Not TypeOf ex Is DataAccessLayerException Then
                Dim tmpException As Exception = ex.InnerException
                While Not tmpException Is Nothing
                    If TypeOf tmpException Is SqlException Then
                        sqlex = DirectCast(tmpException, SqlException)
                        Exit While

                    ElseIf TypeOf tmpException Is SmtpException Then
                        smtpex = DirectCast(tmpException, SmtpException)
                        Exit While
                    End If
                    tmpException = tmpException.InnerException
                End While
            End If

            If Not sqlex Is Nothing Then
                _message = ex.Message

                ' An empty help message means the SQL error is unrecognised. The details button is
                ' then shown with an error icon; otherwise a warning icon and the help text are
                ' shown, and details stay hidden.
                Dim helpMessage As String = GetSqlExceptionHelpMessage(sqlex)
                lblHelp.Text = helpMessage
                lblHelp.Visible = Not String.IsNullOrEmpty(helpMessage)
                imgHelp.Visible = Not String.IsNullOrEmpty(helpMessage)
                BtnDetails.Visible = String.IsNullOrEmpty(helpMessage)
                If String.IsNullOrEmpty(helpMessage) Then
                    pic1.Image = System.Drawing.SystemIcons.Error.ToBitmap
                Else
                    pic1.Image = System.Drawing.SystemIcons.Warning.ToBitmap
                End If
                Me.Text = "SQL Server Connectivity Issue"
                btnClose.Text = "Go Back"

            ElseIf Not smtpex Is Nothing Then
                _message = ex.Message
                ' Appends every inner message on its own line, because SMTP failures often carry
                ' the useful reason in an inner exception.
                Dim tmpException As Exception = ex.InnerException
                While Not tmpException Is Nothing
                    _message &= Environment.NewLine & tmpException.Message
                    tmpException = tmpException.InnerException
                End While

                Dim helpMessage As String = GetSmtpExceptionHelpMessage(smtpex)
                lblHelp.Text = helpMessage
                lblHelp.Visible = Not String.IsNullOrEmpty(helpMessage)
                imgHelp.Visible = Not String.IsNullOrEmpty(helpMessage)
                ' GetSmtpExceptionHelpMessage never returns an empty string, so in this branch the
                ' help label always shows and the details button is always hidden.
                BtnDetails.Visible = String.IsNullOrEmpty(helpMessage)
                Me.Text = "Email Delivery Issue"
                btnClose.Text = "Go Back"

                'Is DBConcurrencyException
            ElseIf TypeOf ex Is DBConcurrencyException Then
                pic1.Image = System.Drawing.SystemIcons.Exclamation.ToBitmap
                _message = "Your changes were NOT SAVED." + vbCrLf + vbCrLf + _
                "Changes were made by someone else to the data you were trying to save." + vbCrLf + _
                "To see the updated data and make your changes, you will have to cancel" + vbCrLf + _
                "your changes and re-enter the form you were making data changes on."
                Me.Text = "Unable to Save"
                BtnDetails.Visible = False ' Don't show the message here. They don't care anyway.
                btnClose.Text = "Go Back"

                'Data Access Layer Exceptions
            ElseIf TypeOf ex Is DataAccessLayerForeignKeyException Then
                pic1.Image = System.Drawing.SystemIcons.Exclamation.ToBitmap
                _message = "The database reported a foreign-key exception," + vbCrLf + _
                           "therefore your database request was canceled."
                BtnDetails.Visible = False ' Don't show the message here.
                btnClose.Text = "Go Back"
            ElseIf TypeOf ex Is DataAccessLayerLoginException Then
                pic1.Image = System.Drawing.SystemIcons.Exclamation.ToBitmap
                _message = "The database reported a login exception." 'I don't think the original message is of any use
                BtnDetails.Visible = False ' Don't show the message here.
                btnClose.Text = "Go Back"
            ElseIf TypeOf ex Is DataAccessLayerUniqueConstraintException Then
                pic1.Image = System.Drawing.SystemIcons.Exclamation.ToBitmap
                _message = "The database reported a unique-constraint exception," + vbCrLf + _
                  "therefore your database request was canceled."
                BtnDetails.Visible = False ' Don't show the message here.
                btnClose.Text = "Go Back"
            ElseIf TypeOf ex Is DataAccessLayerDeadLockException Then
                pic1.Image = System.Drawing.SystemIcons.Error.ToBitmap
                _message = "The database reported a dead-lock exception," + vbCrLf + _
                "therefore your database request was canceled."
                BtnDetails.Visible = False ' Don't show the message here.
                btnClose.Text = "Go Back"
                'The DataAccessLayerException can contain an SQlException, or this method will handle it
            ElseIf TypeOf ex Is DataAccessLayerException Then
                ' Only a SqlException that is the direct inner exception is delegated. Any other
                ' inner type falls to the generic database message and leaves details available.
                If Not ex.InnerException Is Nothing AndAlso TypeOf ex.InnerException Is SqlException Then
                    SetExceptionInformation(ex.InnerException)
                Else
                    pic1.Image = System.Drawing.SystemIcons.Error.ToBitmap
                    _message = "The database call encountered an unexpected exception," + vbCrLf + _
                        "therefore your database request was canceled."
                    BtnDetails.Visible = True
                    btnClose.Text = "Go Back"
                End If
                'Online Exceptions
            ElseIf TypeOf ex Is ZalnevelOnlineException Then
                pic1.Image = SystemIcons.Warning.ToBitmap
                _message = ex.Message
                Me.Text = "Online Error"
                BtnDetails.Visible = False ' Don't show the message here. They don't care anyway.
                'Printing exceptions
            ElseIf TypeOf ex Is System.Drawing.Printing.InvalidPrinterException Then
                pic1.Image = My.Resources.PrinterUnavailable_32
                ' The leading newline drops the printer message below the top of the label.
                _message = System.Environment.NewLine & ex.Message
                Me.Text = "Printer Error"
                BtnDetails.Visible = False
                ' The window is narrowed by 100 in every printer case and the Close button moves
                ' left with it. When no printers are installed, the window is also made 50 shorter
                ' and the button moves up 70.
                If _message.Contains("No printers are installed") Then
                    'shorten the window if there are no printers installed
                    Me.Height -= 50
                    btnClose.Top -= 70
                End If
                Me.Width -= 100
                btnClose.Left -= 100
                btnClose.Text = "Go Back"
            Else
                ' Unrecognised exceptions keep the original message after a generic lead-in and
                ' leave the details button visible.
                pic1.Image = System.Drawing.SystemIcons.Error.ToBitmap
                _message = "Zalnevel encountered an unexpected error, review the error message for more information." + _
                vbCrLf + vbCrLf + ex.Message
                BtnDetails.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns advice text for known SQL failure messages, or an empty string when nothing matches;
    ''' callers use the empty string to decide what to show. Only the first matching message check
    ''' applies.
    ''' </summary>
    Private Shared Function GetSqlExceptionHelpMessage(ByVal sqlex As Exception) As String
        If sqlex Is Nothing Then
            Throw New ArgumentNullException("sqlex")
        End If
        If Not TypeOf sqlex Is SqlException Then
            Throw New ArgumentException("Not a SQL exception", "sqlex")
        End If
        ' Clearing the connection pools happens as a side effect before any help text is chosen,
        ' whatever the function returns afterwards.
        If sqlex.Message.Contains("TCP Provider, error: 0") Then
            Call DatabaseHelper.ClearConnectionPools()
        End If
        If sqlex.Message.Contains("Error Locating Server/Instance Specified") Then
            Return "Verify the server is up, that the 'SQL Server Browser' service is enabled " + _
            "and running, and SQL exceptions have been made in all applicable firewalls."

        ElseIf sqlex.Message.Contains("Server doesn't support requested protocol") Then
            Return "Verify that both 'Shared Memory' and 'TCP/IP' protocols " + _
            "are enabled under Network Configuration using the SQL Server Configuration Utility."

        ElseIf sqlex.Message.Contains("Login failed for user '") Then
            Dim tmpUser As String = String.Empty
            ' The 6 added below is the length of "user '". For example, "Login failed for user
            ' 'sa'." gives a start just past the quote and an end at the next quote, extracting
            ' "sa". Only a positive match index is used.
            Dim nameStart As Integer = sqlex.Message.IndexOf("user '")
            If nameStart > 0 Then
                nameStart = nameStart + 6
                Dim nameEnd As Integer = sqlex.Message.IndexOf("'"c, nameStart)
                tmpUser = sqlex.Message.Substring(nameStart, nameEnd - nameStart)
            End If
            If String.IsNullOrEmpty(tmpUser) Then
                Return "Verify that the current user has an associated SQL login and has been granted connect and login rights."
            Else
                Return "Verify that '" & tmpUser & "' is a valid SQL login and has been granted connect and login rights."
            End If

        ElseIf sqlex.Message = "Timeout expired.  The timeout period elapsed prior to completion of the operation or the server is not responding." Then
            Return "Verify the server is up, and accessible to all users of the network. This can indicate an extremely saturated network or heavily overused server."

        ElseIf sqlex.Message.Contains("The specified network name is no longer available.") Then
            Return "This type of error typically occurs because of incorrect network adapter configuration, incorrect switch settings, faulty hardware, or driver issues."
        ElseIf sqlex.Message.Contains("EXECUTE permission was denied") Then
            Return "Verify that you have granted your users and user groups the correct permissions in your SQL Server.  Technical Support can assist you with this."
        ElseIf sqlex.Message.Contains("pre-login handshake. (provider: SSL Provider") Then
            Return "Verify the certificate on your SQL Server is valid, trusted, and accepted by clients, implicitly trusted, or disable encryption."
        Else
            Return String.Empty
        End If

    End Function

    ''' <summary>
    ''' Always returns some advice. Messages mentioning authentication get credential advice, and
    ''' every other SMTP failure gets the general settings advice.
    ''' </summary>
    Private Shared Function GetSmtpExceptionHelpMessage(ByVal smtpEx As SmtpException) As String
        If smtpEx Is Nothing Then
            Throw New ArgumentNullException("smtpEx")
        End If
        If Not TypeOf smtpEx Is SmtpException Then
            Throw New ArgumentException("Not a SMTP exception", "smtpEx")
        End If

        If smtpEx.Message.Contains("authenticated") OrElse smtpEx.Message.Contains("authentication") Then
            Return "Verify your username and password are set correctly, as well as other related SMTP server settings."
        Else
            Return "Verify all the SMTP server settings and connectivity. " + _
                   "The text above usually contains information identifying the issue or possible solutions."
        End If
    End Function
#End Region

#Region "Details Display"
    ''' <summary>
    ''' Formats one exception as a block of text: the context banner (top level only), then the type
    ''' name in brackets, the message and the stack trace. Every line is indented by indentLevel
    ''' times IndentWidth spaces, so level 2 gives 10 spaces.
    ''' </summary>
    Private Shared Function ExceptionInfo( _
            ByVal ex As Exception, _
            ByVal context As String, _
            ByVal indentLevel As Integer) _
            As String

        If ex Is Nothing Then
            Throw New ArgumentNullException("ex")
        End If

        Dim retVal As String = String.Empty

        'This represents the indentation block
        Dim indent As String = String.Empty

        'If there are inner exceptions, they are indented
        If indentLevel > 0 Then
            indent = New String(" "c, indentLevel * ExceptionForm.IndentWidth)
        End If

        'Only the top level exception shows context information
        If Not String.IsNullOrEmpty(context) AndAlso indentLevel = 0 Then
            retVal &= indent & "***** " & context & " *****" & _
                vbCrLf & vbCrLf
        End If

        'Add the exception type
        retVal &= indent & "[" & ex.GetType().ToString() & "]" & _
            vbCrLf

        'Add the actual message
        retVal &= indent & ex.Message

        'Add the stack trace, we take care to ensure the same indent as above
        If Not String.IsNullOrEmpty(ex.StackTrace) Then
            ' Putting the indent after each CRLF in the stack trace keeps every trace line in line
            ' with the message rather than only the first.
            retVal &= vbCrLf & indent & _
                ex.StackTrace.Replace(vbCrLf, vbCrLf & indent)
        End If

        Return retVal

    End Function
    ''' <summary>
    ''' Walks the inner exception chain and joins one ExceptionInfo block per exception, each one
    ''' level deeper than the last.
    ''' </summary>
    Private Shared Function CreateReadableErrorMessageWithStackTrace( _
        ByVal ex As Exception, _
        ByVal context As String) As String

        If ex Is Nothing Then
            Throw New ArgumentNullException("ex")
        End If

        Dim retVal As String = String.Empty

        Dim level As Integer = 0

        retVal = ExceptionInfo(ex, context, level)

        Dim inner As Exception = ex.InnerException
        While Not inner Is Nothing
            retVal &= vbCrLf
            ' The separator uses the level before it is incremented. The line before the first
            ' inner exception is therefore not indented, while that inner block is indented 5
            ' spaces; the next separator is indented 5 and the block after it 10.
            retVal &= New String(" "c, level * ExceptionForm.IndentWidth)
            retVal &= New String("-"c, 100)
            retVal &= vbCrLf
            level += 1
            ' The context is passed at every level, but ExceptionInfo only prints it when the
            ' level is 0.
            retVal &= ExceptionInfo(inner, context, level)
            inner = inner.InnerException
        End While

        Return retVal

    End Function

    ''' <summary>
    ''' Rebuilt on every show, so the memo always reflects the stored exception and context.
    ''' </summary>
    Private Sub ShowDetails()
        MemoDetails.Text = ExceptionForm.CreateReadableErrorMessageWithStackTrace(_ex, _context)
    End Sub


#End Region

#End Region

    Private Sub BtnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub BtnDetails_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnDetails.Click

        ' The button's own caption serves as the toggle state. Any change to these strings must be
        ' made in both branches.
        If BtnDetails.Text = "Show Details" Then
            BtnDetails.Text = "Hide Details"
            MemoDetails.Visible = True
            ShowDetails()

            ' The two fixed heights fit the form with and without the memo. Auto-scale and
            ' re-centring then adjust the result to the display and keep the dialog over its
            ' owner.
            Me.Height = 365
        Else
            BtnDetails.Text = "Show Details"
            MemoDetails.Visible = False

            Me.Height = 195
        End If

        Me.PerformAutoScale()
        Me.CenterToParent()
    End Sub
End Class
End Namespace
