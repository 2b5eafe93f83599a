Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports Newtonsoft.Json.Linq
Imports TelmeTia.Support
Imports TelmeTia.Support.AR

''' <summary>
''' J10 (sync to the CRM on close: CRMSyncService.DataSync/DataSyncNewSync, CRMDataSyncHelper), J6 (wait-list export) and
''' J11 (the host's lock messages). Families here are enrolled through AR.WaitListEnrollment under last names no other test
''' uses; the CRM credentials are stored for user 46, which no other test uses.
''' </summary>
Public Class SyncExportTests

    ''' <summary>
    ''' The credentials, the database user and the main form's command line all use this id, so what
    ''' one test here stores is found by the others.
    ''' </summary>
    Private Const SyncUserId As Integer = 46

    ''' <summary>
    ''' "__Internal" makes Mono resolve the function in the running process itself; it replaces the
    ''' arguments that Environment.GetCommandLineArgs reports from then on.
    ''' </summary>
    <DllImport("__Internal")>
    Private Shared Function mono_runtime_set_main_args(argc As Integer, <MarshalAs(UnmanagedType.LPArray, ArraySubType:=UnmanagedType.LPStr)> argv As String()) As Integer
    End Function

    ''' <summary>The main form as the host starts it: for the constructor, the process's command line holds the host's three arguments.</summary>
    Friend Shared Function StartMainForm() As FrmWaitListSchoolMaintenance
        ' The test runner's own arguments are kept so they can be put back once the form is built.
        Dim own() As String = Environment.GetCommandLineArgs()
        ' A start-up gate's message box is closed, so that the test fails on the closed form instead of waiting.
        Using watchdog As New System.Windows.Forms.Timer With {.Interval = 500}
            ' Any modal form open on a tick is closed, whichever gate opened it.
            AddHandler watchdog.Tick, Sub() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
            watchdog.Start()
            ' The count of 4 covers own(0) in the program-path slot plus the host's three
            ' arguments: connection string, user id and school id.
            mono_runtime_set_main_args(4, {own(0), ConnectionString, SyncUserId.ToString(), SchoolId.ToString()})
            Try
                ' The constructor reads the replaced command line, so it must run between the two
                ' calls to mono_runtime_set_main_args.
                Return New FrmWaitListSchoolMaintenance()
            Finally
                ' The restore is in Finally, so the runner's arguments come back even if the
                ' constructor throws.
                mono_runtime_set_main_args(own.Length, own)
            End Try
        End Using
    End Function

    ''' <summary>
    ''' The CRM stand-in for the program's classes, signed in with credentials stored for SyncUserId.
    ''' </summary>
    Friend Shared Sub UseCrm()
        ' UseCrm opens the database as SyncUserId, so the credentials below are stored for that
        ' user only.
        UseDatabase(SyncUserId)
        Dim credentials As New CRMCredentialManager()
        ' Credentials already stored for this user are kept as they are, so repeated calls from
        ' several tests save them only once.
        If credentials.HasValues() Then Return
        credentials.UserName = CrmUserName
        credentials.Password = CrmPassword
        credentials.SaveValues()
    End Sub

    ''' <summary>
    ''' Enrolls the children into a new account with two sponsors, Nora (Mother, the payor) and Owen (Father); returns each
    ''' child's ChildSchoolID.
    ''' </summary>
    Private Shared Function Enroll(lastName As String, ParamArray children() As WaitlistChild) As Integer()
        ' Nora is given the only email, address and phone, so the payor's posted contact data can
        ' be told apart from Owen's.
        Dim nora As New Person With {.FirstName = "Nora", .LastName = lastName, .Gender = "F", .DOB = #5/6/1988#, .Email = "nora@family.example"}
        nora.Addresses.Add(New PersonAddress With {.Address1 = "9 Quay Street", .City = "Springfield", .Region = "IL", .PostalCode = "62702", .IsMailing = True, .IsPrimaryPhysical = True})
        nora.PhoneNumbers.Add(New PersonPhoneNumber With {.AreaCode = "217", .Phone = "555-0190", .PhoneNumberTId = 12})
        Dim owen As New Person With {.FirstName = "Owen", .LastName = lastName, .Gender = "M", .DOB = #2/9/1986#}
        ' Every child is given the family's last name and is selected, so each one is enrolled
        ' into the new account.
        For Each child As WaitlistChild In children
            child.LastName = lastName
            child.IsSelected = True
        Next
        WaitListEnrollment.WaitListEnrollmentNewAccount(School.Load(SchoolId), nora, owen, children.ToList(), 20, 21, lastName.ToUpper(), 0, SupervisorId, 1, Nothing)
        ' This relies on the enrollment having set each child's PersonId; the ids come back in the
        ' same order as the children passed in.
        Return children.Select(Function(c) CInt(QueryValue("SELECT ChildSchoolID FROM AR_ChildSchool WHERE PersonID = @p0", c.PersonId))).ToArray()
    End Function

    Private Shared Function Posts() As JArray
        Return JArray.Parse(File.ReadAllText(CrmPostsFile))
    End Function

    ''' <summary>The account of a posted body whose children include the named child.</summary>
    Private Shared Function AccountOf(body As JToken, firstName As String, lastName As String) As JToken
        ' Single throws unless exactly one account holds the named child, which is why each test
        ' enrolls its family under a last name no other test uses.
        Return body("accounts").Single(Function(a) a("children").Any(Function(c) CStr(c("first_name")) = firstName AndAlso CStr(c("last_name")) = lastName))
    End Function

    Private Shared Function Names(people As JToken) As String
        ' The names are sorted, so the check does not depend on the order in the posted body; for
        ' Ivy and Finn it gives "Finn,Ivy".
        Return String.Join(",", people.Select(Function(p) CStr(p("first_name"))).OrderBy(Function(n) n))
    End Function

    <Fact>
    Public Sub SyncSendsTheEnrolledFamilyByStatusAndInOneUpdate()
        ' Ivy (status 30, with a classroom) and Finn (status 31) go to different CRM statuses
        ' through the mappings below.
        UseCrm()
        Dim ivy As New WaitlistChild With {.FirstName = "Ivy", .DOB = #3/3/2021#, .Gender = "F", .EnrollmentStatus = 30, .EnrollmentDate = Today, .ClassroomID = 2}
        Dim finn As New WaitlistChild With {.FirstName = "Finn", .DOB = #8/8/2022#, .Gender = "M", .EnrollmentStatus = 31, .EnrollmentDate = Today}
        Enroll("Quill", ivy, finn)
        Dim mappings As New List(Of CRMStatusMappingItem) From {
            New CRMStatusMappingItem With {.EnrollmentStatusTID = 30, .CRMStatusId = 2, .CRMReasonId = 201},
            New CRMStatusMappingItem With {.EnrollmentStatusTID = 31, .CRMStatusId = 1, .CRMReasonId = 101}}
        Dim messages As New List(Of String)
        Dim onMessage As SharedEventHelper.MessageSentEventHandler = Sub(m) messages.Add(m)
        ' MessageSent is shared, so the handler is removed in the Finally below; otherwise it
        ' would go on collecting in later tests.
        AddHandler SharedEventHelper.MessageSent, onMessage
        Try
            Using crm As New CRMSyncService(ConnectionString, SyncUserId, "", "")
                ' Old sync: one update with the school, the account with its payor and children, and the classrooms.
                Dim before As Integer = Posts().Count
                Dim result As CRMSyncServiceResult = crm.DataSync(SchoolId, "501")
                Assert.True(result.Succeeded AndAlso result.IsSyncOn, result.ErrorMessage)
                ' Single asserts that the old sync sent everything in exactly one post.
                Dim update As JToken = Posts().Skip(before).Single()
                Assert.Equal("/api/v3/integrations/zalnevel/updates", CStr(update("path")))
                Assert.Equal("501", CStr(update("body")("school_info")("school_id")))
                Assert.Equal(390, CInt(update("body")("school_info")("monday_open_time")))
                Assert.Contains("Toddlers", update("body")("classrooms").Select(Function(c) CStr(c("classroom_name"))))
                Dim account As JToken = AccountOf(update("body"), "Ivy", "Quill")
                Assert.Equal("Nora", Names(account("payors")))
                Dim phone As JToken = account("payors")(0)("phones")(0)
                Assert.Equal("217 555-0190 Cell", String.Join(" ", phone("area_code"), phone("phone"), phone("type")))
                Assert.Equal("Finn,Ivy", Names(account("children")))
                Dim ivyJson As JToken = account("children").Single(Function(c) CStr(c("first_name")) = "Ivy")
                Assert.Equal(2, CInt(ivyJson("primary_classroom_id")))
                Assert.Equal("Mother Nora,Father Owen", String.Join(",", ivyJson("relationships").Select(Function(r) CStr(r("type")) & " " & CStr(r("first_name")))))
                Assert.Contains(messages, Function(m) m.StartsWith("Syncing completed."))

                ' By status: the centre, its classrooms, then each child under its mapped status with the mapped reason.
                before = Posts().Count
                messages.Clear()
                ' The 11 passed here is the id that reappears in the classrooms path checked
                ' below.
                result = crm.DataSyncNewSync(SchoolId, "501", 11, mappings)
                Assert.True(result.Succeeded AndAlso result.IsSyncOn, result.ErrorMessage & result.Warnings)
                Dim sent As List(Of JToken) = Posts().Skip(before).ToList()
                Dim centers As JToken = sent.Single(Function(p) CStr(p("path")).EndsWith("/updates/centers"))
                Assert.Equal("501", CStr(centers("body")("centers")(0)("school_id")))
                Assert.Contains("Toddlers", sent.Single(Function(p) CStr(p("path")).EndsWith("/centers/11/classrooms"))("body")("classrooms").Select(Function(c) CStr(c("classroom_name"))))
                ' Worked case: Ivy's status 30 maps to CRM status 2 with reason 201, so she is
                ' posted under /statuses/2 with status_reason 201; Finn's status 31 maps to CRM
                ' status 1, so he is posted under /statuses/1.
                Dim enrolled As JToken = AccountOf(sent.Single(Function(p) CStr(p("path")).EndsWith("/statuses/2"))("body"), "Ivy", "Quill")
                Assert.Equal("Ivy", Names(enrolled("children")))
                Assert.Equal(201, CInt(enrolled("children")(0)("status_reason")))
                Assert.Equal("Nora", Names(enrolled("payors")))
                Dim waiting As JToken = AccountOf(sent.Single(Function(p) CStr(p("path")).EndsWith("/statuses/1"))("body"), "Finn", "Quill")
                Assert.Equal("Finn", Names(waiting("children")))
                Assert.Contains("Syncing completed.", messages)

                ' A location with syncing disabled gets nothing, in either mode, and the status sync says so.
                before = Posts().Count
                Assert.False(crm.DataSync(SchoolId, "502").IsSyncOn)
                Assert.False(crm.DataSyncNewSync(SchoolId, "502", 12, mappings).IsSyncOn)
                ' An unchanged post count shows that neither mode sent anything for location
                ' "502".
                Assert.Equal(before, Posts().Count)
                Assert.Contains(messages, Function(m) m.Contains("Syncing is not enabled"))
            End Using
        Finally
            RemoveHandler SharedEventHelper.MessageSent, onMessage
        End Try
    End Sub

    <Fact>
    Public Sub HelperSendsChangedChildrenUnderTheirCurrentStatus()
        ' Only the database is opened here, because the helper reads local data and posts nothing.
        UseDatabase(SyncUserId)
        ' Pia waited from 60 days ago and was enrolled 10 days ago; Max has been enrolled since 60 days ago.
        Dim pia As New WaitlistChild With {.FirstName = "Pia", .DOB = #1/2/2021#, .Gender = "F", .EnrollmentStatus = 31, .EnrollmentDate = Today.AddDays(-60)}
        Dim max As New WaitlistChild With {.FirstName = "Max", .DOB = #6/7/2020#, .Gender = "M", .EnrollmentStatus = 30, .EnrollmentDate = Today.AddDays(-60)}
        Dim ids() As Integer = Enroll("Wren", pia, max)
        ' Pia is moved to status 30 with a newer date through the existing account, so she now has
        ' a waiting enrollment followed by an enrolled one.
        pia.EnrollmentStatus = 30
        pia.EnrollmentDate = Today.AddDays(-10)
        Dim accountId As Integer = CInt(QueryValue("SELECT AccountID FROM AR_AccountChildRel WHERE ChildSchoolID = @p0", ids(0)))
        WaitListEnrollment.WaitListEnrollmentExistingAccount(School.Load(SchoolId), Nothing, Nothing, Nothing, New List(Of WaitlistChild) From {pia}, 0, 0, 0, accountId, 0, SupervisorId, 0, Nothing)

        Dim helper As New CRMDataSyncHelper(SchoolId, "501")
        ' With a cut-off 30 days back, Pia, who changed 10 days ago, is listed under status 30,
        ' while Max, unchanged for 60 days, is under no status.
        helper.PreloadNewSync(Today.AddDays(-30))
        ' statusOf joins the status keys whose child lists contain the id, so an empty string
        ' means the child was not preloaded.
        Dim statusOf = Function(id As Integer) String.Join(",", helper.EnrollmentStatusChildList.Where(Function(kv) kv.Value.Contains(id)).Select(Function(kv) kv.Key))
        Assert.Equal("30", statusOf(ids(0)))
        Assert.Equal("", statusOf(ids(1)))

        ' Moving the cut-off to 90 days back takes in Max's enrollment from 60 days ago.
        helper.PreloadNewSync(Today.AddDays(-90))
        Assert.Equal("30", statusOf(ids(1)))
        ' GetAccountData is given the same status pair as the mapping in the sync test: local
        ' status 30 with CRM status 2 and reason 201.
        Dim data As CRMData.CRMPostDataByStatus = helper.GetAccountData(30, 2, 201)
        Dim account As CRMData.AccountByStatus = data.Accounts.Single(Function(a) a.Children.Any(Function(c) c.ChildSchoolId = ids(0)))
        Assert.Equal({"Max", "Pia"}, account.Children.Select(Function(c) c.FirstName).OrderBy(Function(n) n))
        Assert.Equal({"Nora"}, account.Payors.Select(Function(p) p.FirstName))
        Dim piaData As CRMData.ChildByStatus = account.Children.Single(Function(c) c.ChildSchoolId = ids(0))
        Assert.Equal({"Mother", "Father"}, piaData.Relationships.Select(Function(r) r.Type))
        ' Pia's two enrollments are returned oldest first: the waiting one from day -60 and the
        ' enrolled one from day -10.
        Assert.Equal({Today.AddDays(-60), Today.AddDays(-10)}, piaData.Enrollments.Select(Function(e) e.StartDate))
        ' The earlier enrollment ends on the day before the next one starts: -10 - 1 = -11.
        Assert.Equal(Today.AddDays(-11), piaData.Enrollments(0).EndDate.Value.Date)
        Assert.Null(piaData.Enrollments(1).EndDate)
        Assert.Equal(data.Accounts.Count, data.TotalAccounts)
    End Sub

    <Fact>
    Public Sub ExportWritesTheShownChildrenWithTheirSponsorsAndLogsIt()
        UseCrm()
        Dim file As String = Path.Combine(Path.GetDirectoryName(CrmPostsFile), "waitlist-export.csv")
        ' The old file is deleted, so the Exists check in the timer only passes once this run has
        ' written it.
        IO.File.Delete(file)
        Dim logged As Integer = CInt(QueryValue("SELECT COUNT(*) FROM ZalnevelLog WHERE AppLink = 1 AND ZalneVelUserID = @p0", SyncUserId))
        ' This stays Nothing until the export dialog is first seen; after that it records whether
        ' Export was disabled while the path was empty.
        Dim disabledWhileEmpty As Boolean? = Nothing
        Using form As FrmWaitListSchoolMaintenance = StartMainForm()
            Assert.False(form.IsDisposed)
            ' What Load does before the wait list is read, with the mapping of an organisation whose one family (a
            ' sponsor's name and address with commas) no other test reads.
            CallMember(form, "GridSetup")
            ' The private mapping field is set by reflection, because Load, which would normally
            ' set it, is not run here.
            form.GetType().GetField("_crmSchoolMapping", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(form, New Support.TelmeTia.CRMSchoolMappingItem With {.SchoolId = SchoolId, .CRMOrganizationId = "7003"})
            form.LoadWebServiceData()
            ' Organisation 7003 has exactly one family with one child, so the export is expected
            ' to hold a single data line.
            Assert.Equal(1, form.GV_Child.RowCount)

            ' The user types the path, exports, confirms, acknowledges and closes the dialog. Anything else that opens (an
            ' error) is closed, and so is the dialog after 10 s, so that the checks below fail instead of waiting.
            Dim ticks As Integer = 0
            Using timer As New System.Windows.Forms.Timer With {.Interval = 100}
                AddHandler timer.Tick,
                    Sub()
                        ticks += 1
                        For Each open As Form In Application.OpenForms.Cast(Of Form)().ToList()
                            Dim dialog As FrmWaitListExport = TryCast(open, FrmWaitListExport)
                            ' Only the first tick that finds the dialog reads the button state,
                            ' types the path and starts the export.
                            If dialog IsNot Nothing AndAlso disabledWhileEmpty Is Nothing Then
                                disabledWhileEmpty = Not dialog.BtnExport.Enabled
                                dialog.TEPath.Text = file
                                ' BeginInvoke makes the click run after this Tick handler returns,
                                ' so the export and its message boxes do not run nested inside the
                                ' timer tick.
                                dialog.BeginInvoke(New MethodInvoker(AddressOf dialog.BtnExport.PerformClick))
                            ElseIf dialog IsNot Nothing Then
                                ' Export being enabled again while the file exists is taken as the
                                ' end of the export; 100 ticks of 100 ms each give the 10 s limit.
                                If (dialog.BtnExport.Enabled AndAlso IO.File.Exists(file)) OrElse ticks > 100 Then dialog.Close()
                            ElseIf open.Text = "Export" OrElse open.Text = "Waitlist Export" Then
                                ' The confirmation and acknowledgement boxes carry these titles;
                                ' pressing Yes or OK answers them as the user would.
                                open.Controls.OfType(Of Button)().First(Function(b) b.Text = "Yes" OrElse b.Text = "OK").PerformClick()
                            ElseIf open.Modal Then
                                open.Close()
                            End If
                        Next
                    End Sub
                timer.Start()
                ' The handler is called directly and returns only once the dialog it opens has
                ' been closed by the timer.
                CallMember(form, "BtnExport_Click", form.BtnExport, EventArgs.Empty)
            End Using
        End Using

        ' xUnit's Assert.True fails on Nothing, so this also fails if the dialog never appeared.
        Assert.True(disabledWhileEmpty)
        Dim lines() As String = IO.File.ReadAllLines(file)
        Assert.Equal(2, lines.Length)
        ' ReadAllLines drops the line ends, so the header is compared with its trailing whitespace
        ' removed.
        Assert.Equal(WaitListRecord.GetWaitListRecordHeader().TrimEnd(), lines(0))
        ' The sponsor's last name and address reach the file without commas, so the line keeps
        ' exactly one field per header column.
        Assert.Equal(String.Join(",", "Stone", "Lily", "", "Female", "Unknown", #7/19/2022#.ToShortDateString(), #3/8/2024#.ToString("g"),
                                 "Stone  Jr.", "Avery", "", #11/5/1987#.ToShortDateString(), "M", "avery.stone@mail.example",
                                 "5 Elm Court  Unit 2", "", "Shelbyville", "IL", "62565", "555", "303-4040", "Home", "", "5553035050", "Cell"), lines(1))
        ' One export adds exactly one log row for this user.
        Assert.Equal(logged + 1, CInt(QueryValue("SELECT COUNT(*) FROM ZalnevelLog WHERE AppLink = 1 AND ZalneVelUserID = @p0", SyncUserId)))
    End Sub

    <Fact>
    Public Sub WaitListRecordLineFollowsTheHeader()
        Dim record As New WaitListRecord With {.ChildLastName = "Lee", .ChildFirstName = "Ana", .ChildGender = "Female", .ChildDOB = "1/2/2021",
                                               .LastName = "Kim", .FirstName = "Jo", .Email = "jo@x.example", .ZipCode = "62701",
                                               .Phone1AreaCode = "217", .Phone1Number = "555-0101", .Phone1Type = "Home", .Phone2Type = "Cell"}
        Dim header() As String = WaitListRecord.GetWaitListRecordHeader().Split(","c)
        Dim line As String = record.ToString()
        ' Each record ends with a line break and contains no other, so the lines of a file can be
        ' joined without any separator.
        Assert.EndsWith(Environment.NewLine, line)
        Assert.Equal(1, line.Split({Environment.NewLine}, StringSplitOptions.None).Length - 1)
        ' Each header name is paired with the value at the same position, so the checks below find
        ' a column by its name, not by its index.
        Dim columns As List(Of String) = header.Zip(line.Split(","c), Function(h, v) h.Trim() & "=" & v.Trim()).ToList()
        Assert.Equal(header.Length, line.Split(","c).Length)
        For Each expected As String In {"Child Last Name=Lee", "Child First Name=Ana", "Child Gender=Female", "Child DOB=1/2/2021", "Sponsor Last Name=Kim",
                                        "Sponsor First Name=Jo", "Email=jo@x.example", "Zip Code=62701", "Phone 1 Area Code=217", "Phone 1=555-0101",
                                        "Phone 1 Type=Home", "Phone 2=", "Phone 2 Type=Cell", "Address 1="}
            Assert.Contains(expected, columns)
        Next
        ' An empty record is only the separators: one comma fewer than the header has columns,
        ' then the line break.
        Assert.Equal(New String(","c, header.Length - 1) & Environment.NewLine, New WaitListRecord().ToString())
    End Sub

    <Fact>
    Public Sub LockSplashOpensAndClosesOnTheHostMessages()
        UseCrm()
        Using form As FrmWaitListSchoolMaintenance = StartMainForm()
            Assert.False(form.IsDisposed)
            ' Reading Handle creates the window, so the messages below have a target.
            Dim handle As IntPtr = form.Handle
            Dim shownWhileLocked As Boolean = False
            Dim unlockSent As Boolean = False
            Dim closedByTest As Boolean = False
            Using timer As New System.Windows.Forms.Timer With {.Interval = 300}
                AddHandler timer.Tick,
                    Sub()
                        If Not unlockSent Then
                            ' The first tick fires while the first WndProc call below is still
                            ' inside the modal splash, so the splash should be visible and modal
                            ' at this point.
                            shownWhileLocked = Application.OpenForms.OfType(Of LockScreenHelper.LockSplash)().Any(Function(f) f.Visible AndAlso f.Modal)
                            unlockSent = True
                            ' This second message is the one expected to close the splash, which
                            ' lets the blocked WndProc call return.
                            CallMember(form, "WndProc", Message.Create(handle, 34640, IntPtr.Zero, IntPtr.Zero))
                        Else
                            ' A splash that the unlock message left open is closed here, so that the test fails instead of waiting.
                            For Each splash As Form In Application.OpenForms.OfType(Of LockScreenHelper.LockSplash)().ToList()
                                ' Reaching this sets closedByTest, which fails the check below,
                                ' because the splash should already be gone.
                                closedByTest = True
                                splash.Close()
                            Next
                        End If
                    End Sub
                timer.Start()
                ' Returns once the modal splash has closed.
                CallMember(form, "WndProc", Message.Create(handle, 33360, IntPtr.Zero, IntPtr.Zero))
            End Using
            Assert.True(shownWhileLocked)
            Assert.False(closedByTest)
            ' No splash may be left open after the unlock message, either shown or hidden.
            Assert.Empty(Application.OpenForms.OfType(Of LockScreenHelper.LockSplash)())
        End Using
    End Sub

End Class
