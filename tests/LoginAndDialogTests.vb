Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Runtime.Serialization
Imports DevExpress.XtraEditors
Imports TelmeTia.Support
Imports TelmeTia.Support.Forms
Imports TelmeTia.Support.UI

''' <summary>
''' J9 (the CRM login and its stored credentials), J12 (help) and J21 (the error and exit dialogs).
''' Each test uses a user of its own: the CRM credentials are kept per user.
''' </summary>
Public Class LoginAndDialogTests

    <Fact>
    Public Sub LoginPromptStoresTheCredentialsThatAreReadBackAndAcceptedByTheCrm()
        ' Runs as user 31. The stored CRM credentials are the G_ExtrasData rows with ExtraID 60
        ' and this user id as KeyValue, and the Finally block returns to the default user.
        UseDatabase(31)
        Try
            ' A row left from an earlier login of this user, which the new login clears.
            QueryValue("INSERT INTO G_ExtrasData (ExtraID, RecordType, SchoolID, KeyValue, Data1, Data2) VALUES (60, 2, 0, '31', 'stale', '')")
            Dim shown As Integer = 0
            ' PromptForCredentials is private and is called through reflection on a designer-built
            ' main form. The handler counts each login dialog shown and fills in the valid
            ' credentials.
            Dim accepted As Boolean = RunWithDialogs(Function() CBool(CallMember(NewMainForm(), "PromptForCredentials")),
                Sub(dialog) shown += Login(dialog, CrmUserName, CrmPassword))

            Assert.True(accepted)
            Assert.Equal(1, shown)
            ' After the login this user has exactly two rows, the user name (RecordType 1) and the
            ' password (RecordType 2), so the stale row was not kept beside them.
            Assert.Equal(2, CInt(QueryValue("SELECT COUNT(*) FROM G_ExtrasData WHERE ExtraID = 60 AND KeyValue = '31'")))
            Assert.Equal(CrmUserName, QueryValue("SELECT Data1 FROM G_ExtrasData WHERE ExtraID = 60 AND RecordType = 1 AND KeyValue = '31'"))
            ' The stored password must differ from the one typed.
            Assert.NotEqual(CrmPassword, QueryValue("SELECT Data1 FROM G_ExtrasData WHERE ExtraID = 60 AND RecordType = 2 AND KeyValue = '31'"))
        Finally
            UseDatabase()
        End Try
    End Sub

    <Fact>
    Public Sub ThreeRefusedLoginsOrACancelEndThePromptWithNothingStored()
        UseDatabase(32)
        Try
            Dim shown As Integer = 0
            ' Each wrong password brings the dialog back, and after the third refusal the prompt
            ' gives up and returns False.
            Assert.False(RunWithDialogs(Function() CBool(CallMember(NewMainForm(), "PromptForCredentials")),
                Sub(dialog) shown += Login(dialog, CrmUserName, "Wrong-1")))
            Assert.Equal(3, shown)

            shown = 0
            ' A Cancel ends the prompt at the first dialog, and neither run leaves a row for user
            ' 32.
            Assert.False(RunWithDialogs(Function() CBool(CallMember(NewMainForm(), "PromptForCredentials")),
                Sub(dialog) shown += Login(dialog, Nothing, Nothing)))
            Assert.Equal(1, shown)
            Assert.Equal(0, CInt(QueryValue("SELECT COUNT(*) FROM G_ExtrasData WHERE ExtraID = 60 AND KeyValue = '32'")))
        Finally
            UseDatabase()
        End Try
    End Sub

    <Fact>
    Public Sub CredentialManagerInsertsTheUsersRowsOnceThenUpdatesThem()
        UseDatabase(33)
        Try
            Dim first As New CRMCredentialManager With {.UserName = "first@example", .Password = "One-1"}
            ' The first save inserts this user's two rows.
            first.SaveValues()

            ' A new manager for the same user reads the stored rows back: the same data ids, and
            ' the password as it was typed.
            Dim second As New CRMCredentialManager()
            Assert.True(second.HasValues())
            Assert.Equal({first.UserNameDataId, first.PasswordDataId, "One-1"}, {second.UserNameDataId, second.PasswordDataId, second.Password})
            second.Password = "Two-2"
            ' Saving again, with the ids already known, updates the two rows in place.
            second.SaveValues()

            Dim third As New CRMCredentialManager()
            Assert.True(third.HasValues())
            Assert.Equal({first.UserNameDataId, first.PasswordDataId, "first@example", "Two-2"},
                         {third.UserNameDataId, third.PasswordDataId, third.UserName, third.Password})
            ' Still two rows for user 33, confirming updates rather than further inserts.
            Assert.Equal(2, CInt(QueryValue("SELECT COUNT(*) FROM G_ExtrasData WHERE ExtraID = 60 AND KeyValue = '33'")))

            ' Another user has nothing stored, so the rows are kept per user.
            UseDatabase(34)
            Assert.False(New CRMCredentialManager().HasValues())
        Finally
            UseDatabase()
        End Try
    End Sub

    ''' <summary>
    ''' Mono runs an address handed to the shell as a program when a file of that name is found from the
    ''' working directory: such files stand in for the system's opener here and note what they were given.
    ''' </summary>
    <Fact>
    Public Sub F1HandsEachFormsOwnHelpPageToTheOpener()
        UseDatabase()
        ' A fresh folder for each run, so openers and notes left by an earlier run cannot count.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "telmetia-help-" & Guid.NewGuid().ToString("N"))
        Dim opened As String = Path.Combine(folder, "opened.txt")
        ' Folders that spell out the help address up to its last slash, relative to the folder
        ' that becomes the working directory.
        Dim pages As String = Path.Combine(folder, "https:", "helpcenter.example", "desktop", "en")
        Directory.CreateDirectory(pages)
        For Each formName As String In {"FrmWaitListSchoolMaintenance", "FrmWaitlistEnrollment"}
            ' Each file is named as the address's last part for one form's name.
            Dim opener As String = Path.Combine(pages, "search?query=" & formName)
            ' A shell script that appends the path it was run under ($0) to opened.txt.
            File.WriteAllText(opener, "#!/bin/sh" & vbLf & "echo ""$0"" >> """ & opened & """" & vbLf)
            ' chmod makes the script executable, and WaitForExit makes sure that is done before
            ' help is asked for.
            Process.Start(New ProcessStartInfo("chmod", "+x """ & opener & """") With {.UseShellExecute = False}).WaitForExit()
        Next

        Dim workingFolder As String = Environment.CurrentDirectory
        ' The working directory is process-wide, hence the Finally block that puts it back.
        Environment.CurrentDirectory = folder
        Try
            Using main As FrmWaitListSchoolMaintenance = NewMainForm(),
                  enrollment As New FrmWaitlistEnrollment(SchoolId, SupervisorId, New Person(), New List(Of WaitlistChild), 0, Nothing, 0, Nothing)
                ' Help is set up for both forms, with True for the main form and False for the
                ' enrollment form, before F1 is simulated on each.
                FormHelper.SetupFormHelp(main, True)
                FormHelper.SetupFormHelp(enrollment, False)
                For Each screen As Form In {main, enrollment}
                    ' OnHelpRequested is called through reflection as F1 would raise it, and any
                    ' dialog it opens is closed.
                    RunWithDialogs(Function() CallMember(screen, "OnHelpRequested", New HelpEventArgs(Drawing.Point.Empty)), Sub(dialog) dialog.Close())
                Next
            End Using
        Finally
            Environment.CurrentDirectory = workingFolder
        End Try

        ' The openers run on their own: their notes are awaited, in whatever order they come.
        Dim notes() As String = {}
        ' Polls up to 50 times at 100 ms, about five seconds in all, stopping once both notes are
        ' there.
        For attempt As Integer = 1 To 50
            ' Until the file exists, the notes read so far are kept.
            notes = If(File.Exists(opened), File.ReadAllLines(opened), notes)
            If notes.Length >= 2 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        ' Ordinal sorting puts the main form's note first: its name has "L" where the other has
        ' "l", and "L" sorts below "l".
        Array.Sort(notes, StringComparer.Ordinal)
        Assert.Equal({folder & "/https://helpcenter.example/desktop/en/search?query=FrmWaitListSchoolMaintenance",
                      folder & "/https://helpcenter.example/desktop/en/search?query=FrmWaitlistEnrollment"}, notes)
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub ExceptionFormShowsTheMessageAndDetailsAndAWebErrorAsAnOnlineError()
        Dim seen As New List(Of String)
        Using owner As New Form()
            ' Three errors shown in turn: one with an inner exception and two web errors with
            ' different messages.
            RunWithDialogs(Function()
                               ExceptionForm.ShowDialog(owner, New InvalidOperationException("Disk is full.", New IOException("Cause.")), "Screen.Handler")
                               ExceptionForm.ShowDialog(owner, New WebException("The remote server returned an error: (500)."), "Screen.Handler")
                               ExceptionForm.ShowDialog(owner, New WebException("Get the update at http://www.vendor.example/patch first."), "Screen.Handler")
                               Return True
                           End Function,
                Sub(dialog)
                    Dim errorForm As ExceptionForm = TryCast(dialog, ExceptionForm)
                    If errorForm IsNot Nothing Then
                        ' Details are opened before MemoDetails is read, so the handler's banner
                        ' and the exception chain are in the text.
                        errorForm.BtnDetails.PerformClick()
                        seen.Add(String.Join("|", errorForm.Text, errorForm.lblMessage.Text, errorForm.MemoDetails.Text))
                    Else
                        ' Any other dialog is recorded as its caption and its labels' texts. That
                        ' gives two parts, where an ExceptionForm gives three.
                        seen.Add(String.Join("|", dialog.Text, String.Join("", dialog.Controls.OfType(Of Label).Select(Function(l) l.Text))))
                    End If
                    dialog.Close()
                End Sub)
        End Using

        Assert.Equal(3, seen.Count)
        ' The message is a fixed lead-in, a blank line and the exception message. The details open
        ' with the handler name in a banner.
        Assert.StartsWith("Error|Zalnevel encountered an unexpected error, review the error message for more information." & vbCrLf & vbCrLf & "Disk is full.|***** Screen.Handler *****", seen(0))
        Assert.Contains("[System.InvalidOperationException]" & vbCrLf & "Disk is full.", seen(0))
        ' Inner exceptions follow with their type in brackets and their message indented by five
        ' spaces.
        Assert.Contains("[System.IO.IOException]" & vbCrLf & "     Cause.", seen(0))
        ' Both web errors came out of the two-part branch, so they were not shown in an
        ' ExceptionForm. This one is captioned Online Error.
        Assert.Equal("Online Error|The remote server returned an error: (500).", seen(1))
        ' A web error with this message is captioned Patch Required instead.
        Assert.Equal("Patch Required|Get the update at http://www.vendor.example/patch first.", seen(2))
    End Sub

    <Fact>
    Public Sub ExitFormAnswersYesForSaveNoForCancelAndCancelForGoBack()
        Dim answers As New List(Of DialogResult)
        For button As Integer = 0 To 2
            ' Each pass opens a new dialog and clicks the button at the pass's index: 0 is Yes, 1
            ' is No and 2 is Cancel. The handler runs within the pass, so it sees that index.
            answers.Add(RunWithDialogs(Function() ExitForm.ShowDialog(ExitForm.ButtonOptions.YesNoCancel),
                Sub(dialog)
                    Dim exitDialog As ExitForm = CType(dialog, ExitForm)
                    Dim buttons() As SimpleButton = {exitDialog.BtnYes, exitDialog.BtnNo, exitDialog.BtnCancel}
                    buttons(button).PerformClick()
                End Sub))
        Next
        Assert.Equal({DialogResult.Yes, DialogResult.No, DialogResult.Cancel}, answers.ToArray())
    End Sub

    ''' <summary>Fills in the login dialog and presses Login, or Cancel without a user name; closes any other dialog. 1 for a login dialog.</summary>
    Private Shared Function Login(ByVal dialog As Form, ByVal userName As String, ByVal password As String) As Integer
        Dim loginForm As FrmCRMLogin = TryCast(dialog, FrmCRMLogin)
        ' Any other dialog, such as a message after a refused login, is closed and not counted.
        If loginForm Is Nothing Then
            dialog.Close()
            Return 0
        End If
        ' Nothing as the user name means pressing Cancel instead.
        If userName Is Nothing Then
            loginForm.BtnCancel.PerformClick()
        Else
            loginForm.TEUsername.EditValue = userName
            loginForm.TEPassword.EditValue = password
            loginForm.BtnLogin.PerformClick()
        End If
        Return 1
    End Function

    ''' <summary>The main form as its designer builds it: its constructor would read the test runner's command line.</summary>
    Private Shared Function NewMainForm() As FrmWaitListSchoolMaintenance
        ' Creates the object without running any constructor or field initializer.
        Dim main As Object = FormatterServices.GetUninitializedObject(GetType(FrmWaitListSchoolMaintenance))
        ' Runs only the base XtraForm constructor on it, so the form base is set up.
        GetType(XtraForm).GetConstructor(Type.EmptyTypes).Invoke(main, Nothing)
        ' Then builds the designer's controls, which is all these tests need of the form.
        CallMember(main, "InitializeComponent")
        Return CType(main, FrmWaitListSchoolMaintenance)
    End Function

End Class
