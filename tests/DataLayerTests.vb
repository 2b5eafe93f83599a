Imports System.IO
Imports System.Net
Imports Newtonsoft.Json.Linq
Imports TelmeTia.Support
Imports TelmeTia.Support.AR
Imports TelmeTia.Support.Collections

''' <summary>
''' The foundations under the jobs: the data classes' base rules and SqlDataAccessLayer against the
''' SQL Server stand-in, and CRMSyncService's calls against the CRM stand-in (organization 7002,
''' family 9101, child 9301).
''' </summary>
Public Class DataLayerTests

    ''' <summary>A person of this test's own, with one address and one phone.</summary>
    Private Shared Function NewPerson(lastName As String) As Person
        Dim p As New Person With {.FirstName = "Dalia", .LastName = lastName, .DOB = New Date(1988, 3, 14), .Gender = "F", .Email = "dalia@mail.example"}
        p.Addresses.Add(New PersonAddress With {.Address1 = "14 Quarry Lane", .City = "Springfield", .Region = "IL", .PostalCode = "62704", .IsPrimaryPhysical = True})
        p.PhoneNumbers.Add(New PersonPhoneNumber With {.PhoneNumberTId = 10, .AreaCode = "217", .Phone = "555-0177", .SortOrder = 1})
        Return p
    End Function

    <Fact>
    Public Sub PersonSavesAsInsertThenUpdateLoadsCleanAndItsAddressDeletes()
        ' Each test calls UseDatabase before touching data, and NewService calls it again, so
        ' calling it twice in a row must be harmless.
        UseDatabase()
        Dim p As Person = NewPerson("Quarrington")
        ' A person built in memory starts both new and dirty; after Save the asserts expect a
        ' positive PersonId, and the object is neither new nor dirty.
        Assert.True(p.IsNew)
        Assert.True(p.IsDirty)
        p.Save()
        Assert.True(p.PersonId > 0)
        Assert.False(p.IsNew)
        Assert.False(p.IsDirty)

        ' Loaded with the second argument True, the copy brings back its address and phone for the
        ' next asserts. The later Load calls pass only the id and check only plain fields.
        Dim loaded As Person = Person.Load(p.PersonId, True)
        Assert.Equal("Quarrington", loaded.LastName)
        Assert.Equal(New Date(1988, 3, 14), loaded.DOB)
        Assert.Equal("14 Quarry Lane", loaded.Addresses.Single().Address1)
        Assert.Equal("555-0177", loaded.PhoneNumbers.Single().Phone)
        Assert.False(loaded.IsNew)
        Assert.False(loaded.IsDirty)

        ' Dirty means "differs from what was loaded"; CancelEdit puts the values back.
        loaded.FirstName = "Dahlia"
        Assert.True(loaded.IsDirty)
        ' Worked case: FirstName goes from Dalia to Dahlia and the object is dirty; it goes back
        ' to Dalia and the object is clean again. Dirtiness compares values, so it does not matter
        ' that a setter ran.
        loaded.FirstName = "Dalia"
        Assert.False(loaded.IsDirty)
        loaded.BeginEdit()
        loaded.LastName = "Other"
        ' Between BeginEdit and CancelEdit the LastName change is undone, and the object stays
        ' clean.
        loaded.CancelEdit()
        Assert.Equal("Quarrington", loaded.LastName)
        Assert.False(loaded.IsDirty)

        loaded.LastName = "Quarrington-Ray"
        ' This save must update the existing row, not insert one: the reload by the same PersonId
        ' shows the new last name.
        loaded.Save()
        Assert.False(loaded.IsDirty)
        Assert.Equal("Quarrington-Ray", Person.Load(p.PersonId).LastName)
        ' A second update is measured against the values of the first save.
        loaded.Comment = "second update"
        loaded.Save()
        Assert.Equal("second update", Person.Load(p.PersonId).Comment)
        ' A copy loaded before the update no longer matches the row.
        p.LastName = "Stale"
        ' p still holds the values from its own insert, so saving it after loaded's two updates
        ' must throw DBConcurrencyException rather than overwrite them.
        Assert.Throws(Of DBConcurrencyException)(Sub() p.Save())

        ' Deleting the only address removes that row alone; the phone row under the same PersonId
        ' must stay, so the count is still 1.
        loaded.Addresses.Single().Delete()
        Assert.Empty(PersonAddressCollection.Load(p.PersonId))
        Assert.Equal(1, PersonPhoneNumberCollection.Load(p.PersonId).Count)
    End Sub

    <Fact>
    Public Sub AgeOfPersonSplitsTheMonthsIntoYearsAndTheMonthsLeft()
        ' Worked case: January 2019 to April 2025 is 6 × 12 + 3 = 75 whole months, because the
        ' 20th is past the 15th. 75 splits into 6 years and 3 months, written in the short form.
        Assert.Equal("6 Yr - 3 Mo", Person.AgeOfPerson(New Date(2019, 1, 15), New Date(2025, 4, 20), AgeTypeDisplay.Short, False))
        ' March 2024 to April 2025 is 13 months, 1 year and 1 month. The long form uses singular
        ' units for 1.
        Assert.Equal("1 Year - 1 Month", Person.AgeOfPerson(New Date(2024, 3, 1), New Date(2025, 4, 1), AgeTypeDisplay.Long, False))
        ' A 1900-01-01 birth date gives "Unknown", not a computed age.
        Assert.Equal("Unknown", Person.AgeOfPerson(New Date(1900, 1, 1), New Date(2025, 4, 1), AgeTypeDisplay.Short, False))
    End Sub

    ''' <summary>An account of school 1 with a payor (with address and phone) and a child in Toddlers.</summary>
    Private Shared Function NewAccount(lastName As String, accountKey As String) As Account
        Dim payor As Person = NewPerson(lastName)
        ' The payor must be saved first so that AccountPayorRel has a PersonId to point at.
        payor.Save()
        Dim child As New Person With {.FirstName = "Mira", .LastName = lastName, .DOB = New Date(2021, 6, 1), .Gender = "F"}
        child.Save()

        Dim account As New Account With {.SchoolId = SchoolId, .AccountKey = accountKey, .Comment = "read test"}
        account.Payors.Add(New Payor(New AccountPayorRel With {.PersonId = payor.PersonId}, payor.FirstName, "", payor.LastName, Nothing, payor.DOB, payor.Email, ""))
        ' The account is saved before the child link, because AccountChildRel needs the AccountId
        ' it gets here.
        account.Save()
        Dim childSchool As New ChildSchool With {.SchoolId = SchoolId, .PersonId = child.PersonId, .PrimaryWorkAreaId = 2}
        ' PrimaryWorkAreaId 2 is what the account read shows as the Toddlers classroom, and what
        ' the data sync posts as primary_classroom_id 2.
        childSchool.InsertWithWorkarea()
        Dim link As New AccountChildRel With {.AccountId = account.AccountId, .ChildSchoolId = childSchool.ChildSchoolId}
        link.Save()
        Return account
    End Function

    <Fact>
    Public Sub AccountReadFillsPayorsChildrenAndThePayorContactFromItsResultSets()
        UseDatabase()
        Dim account As Account = NewAccount("Ledgerwood", "LEDGER1")
        Assert.True(account.AccountId > 0)

        Dim read As New Account With {.AccountId = account.AccountId}
        ' Only AccountId is set before Load, so every other value asserted below comes from the
        ' database.
        read.Load()
        Assert.Equal("LEDGER1", read.AccountKey)
        Assert.Equal("read test", read.Comment)
        Assert.False(read.IsDirty)
        Assert.Equal("Ledgerwood", read.PrimaryPayor.LastName)
        Assert.Equal("Mira Ledgerwood", read.Children.Single().Name)
        Assert.Equal("Toddlers", read.Children.Single().PrimaryClassroom)
        ' The payor's address and phones come from the sets after the tracking set.
        Assert.Equal("14 Quarry Lane", read.PrimaryPayor.Address1)
        ' The phone number shows as AreaCode, a dash, then Phone: "217" and "555-0177" give
        ' "217-555-0177". PhoneNumberTId 10 from NewPerson shows as the "Home" tooltip.
        Assert.Equal("217-555-0177", read.PrimaryPayor.PhoneNumber1)
        Assert.Equal("Home", read.PrimaryPayor.PhoneNumber1Tooltip)
    End Sub

    <Fact>
    Public Sub TextStatementsAreRewrittenForTheDatabaseAndTheVersionIsRead()
        UseDatabase()
        Assert.Equal(New Version("10.3.22088.2"), DatabaseHelper.GetDatabaseVersion())

        ' IF NOT EXISTS ... INSERT INTO [dbo].[...], then a SELECT sent as a stored procedure.
        Assert.Equal(11, ExternalSystemMapping.MappingKey(60, "CCCRM PersonID", "G_Person", "11"))
        ' A second call with a different internal value still returns key 11 and adds no row. The
        ' count below stays 1, so the first mapping is kept.
        Assert.Equal(11, ExternalSystemMapping.MappingKey(60, "CCCRM PersonID", "G_Person", "12"))
        Assert.Equal(1, CInt(QueryValue("SELECT COUNT(*) FROM G_ExternalSystemMap WHERE ExtraID = 60 AND ExternalKeyName = 'CCCRM PersonID'")))

        ' IF NOT EXISTS ... BEGIN INSERT ... GetDate() END: the second call adds nothing.
        Dim p As New Person With {.FirstName = "Kei", .LastName = "Mappington", .DOB = New Date(2020, 2, 2), .Gender = "M"}
        p.Save()
        ExternalSystemMapping.UpdatePersonAsEnrolled(SchoolId, 11, p.PersonId, "880011")
        ' Same school, center and CRM id but the next PersonId: the guarded insert skips it, so
        ' only the first person is returned below.
        ExternalSystemMapping.UpdatePersonAsEnrolled(SchoolId, 11, p.PersonId + 1, "880011")
        ' Only rows with this test's CRM id are checked, since other tests may have enrolled
        ' people under center 11.
        Dim mine = ExternalSystemMapping.GetPersonsAlreadyEnrolled(SchoolId, 11).Where(Function(k) k.CRM_ID = 880011).ToList()
        Assert.Equal(p.PersonId, mine.Single().InternalIntId)
        Assert.Equal("Mappington", mine.Single().ChildLastName)
    End Sub

    <Fact>
    Public Sub RolledBackTransactionLeavesNoRows()
        UseDatabase()
        Dim p As Person = NewPerson("Rollbacker")
        Using dal As New SqlDataAccessLayer()
            dal.CreateConnection(ConnectionString)
            dal.BeginTransaction()
            ' Given the open transaction, Save still receives a PersonId at once. Rolling back
            ' must then remove the person, address and phone rows, as the three counts below
            ' check.
            p.Save(dal.Transaction)
            Assert.True(p.PersonId > 0)
            dal.RollbackTransaction()
        End Using
        Assert.Equal(0, CInt(QueryValue("SELECT COUNT(*) FROM G_Person WHERE PersonID = @p0", p.PersonId)))
        Assert.Equal(0, CInt(QueryValue("SELECT COUNT(*) FROM G_PersonAddress WHERE PersonID = @p0", p.PersonId)))
        Assert.Equal(0, CInt(QueryValue("SELECT COUNT(*) FROM G_PersonPhoneNumber WHERE PersonID = @p0", p.PersonId)))
    End Sub

    Private Shared Function NewService() As CRMSyncService
        UseDatabase()
        Return New CRMSyncService(ConnectionString, SupervisorId, CrmUserName, CrmPassword)
    End Function

    <Fact>
    Public Sub CrmReadsCentersStatusesAndReasonsAndRefusesAWrongPassword()
        UseDatabase()
        Using service As CRMSyncService = NewService()
            Assert.True(service.Authenticated)
            Dim centers = service.GetCenters(String.Empty)
            Assert.Equal({11, 12, 13}, centers.Select(Function(c) c.Id).OrderBy(Function(i) i).ToArray())
            ' Location "601" belongs to center 13, the center later used for the enrollment and
            ' for the synced export.
            Assert.Equal(13, service.GetCenters("601").Single(Function(c) c.CRMLocationId = "601").Id)
            Assert.Equal({"Waitlist", "Enrolled", "Withdrawn", "Tour Scheduled"}, service.GetEnrollmentStatuses().Select(Function(s) s.Name).ToArray())
            ' Status 3 has reasons and status 4 has none; the two reasons of status 3 come back in
            ' the CRM's order.
            Assert.True(service.EnrollmentStatusHasReasons(3))
            Assert.False(service.EnrollmentStatusHasReasons(4))
            Assert.Equal({"Moved away", "Chose another provider"}, service.GetEnrollmentStatusReasons(3).Select(Function(r) r.Value).ToArray())
        End Using
        ' A wrong password fails in the constructor itself, and the error message carries the HTTP
        ' 401 status.
        Dim refused = Assert.ThrowsAny(Of Exception)(Function() New CRMSyncService(ConnectionString, SupervisorId, CrmUserName, "Passw0rd?"))
        Assert.Contains("401", refused.Message)
    End Sub

    ''' <summary>
    ''' A server that sends no X-Total-Count: each request goes on to the CRM stand-in and its answer comes back without
    ''' that header. From the 20th request on it answers 500, so that a read which never ends fails instead.
    ''' </summary>
    Private Shared Function ForwardWithoutTotalCount(ByVal crmBaseUrl As String) As HttpListener
        ' Binding port 0 lets the system choose a free port. The port is read and the socket
        ' released so that the HttpListener can take it.
        Dim free As New Sockets.TcpListener(IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, IPEndPoint).Port
        free.Stop()
        Dim listener As New HttpListener()
        listener.Prefixes.Add($"http://127.0.0.1:{port}/")
        listener.Start()
        ' Only scheme, host and port are kept, and each incoming path and query is appended to
        ' them, so the CRM base path travels inside the request.
        Dim crmRoot As String = New Uri(crmBaseUrl).GetLeftPart(UriPartial.Authority)
        Dim count As Integer = 0
        Threading.Tasks.Task.Run(
            Sub()
                Do ' GetContext throws once the listener is stopped, which ends this task.
                    Dim context As HttpListenerContext = listener.GetContext()
                    ' Requests are handled one at a time on this single task, so count needs no
                    ' locking.
                    count += 1
                    If count >= 20 Then
                        context.Response.StatusCode = 500
                    Else
                        Dim forward As HttpWebRequest = WebRequest.CreateHttp(crmRoot & context.Request.Url.PathAndQuery)
                        forward.Method = context.Request.HttpMethod
                        If context.Request.Headers("Authorization") IsNot Nothing Then forward.Headers.Add("Authorization", context.Request.Headers("Authorization"))
                        If context.Request.HasEntityBody Then
                            forward.ContentType = context.Request.ContentType
                            Using body As Stream = forward.GetRequestStream()
                                context.Request.InputStream.CopyTo(body)
                            End Using
                        End If
                        Using answer As HttpWebResponse = CType(forward.GetResponse(), HttpWebResponse)
                            ' Only the content type and the body are copied back. Every other
                            ' header, X-Total-Count among them, is dropped, and the status stays
                            ' the listener's default.
                            context.Response.ContentType = answer.ContentType
                            answer.GetResponseStream().CopyTo(context.Response.OutputStream)
                        End Using
                    End If
                    context.Response.Close()
                Loop
            End Sub)
        Return listener
    End Function

    <Fact>
    Public Sub CrmReadsEachListToItsEndWhenTheServerSendsNoTotalCount()
        UseDatabase()
        Dim crmBaseUrl As String = CStr(Global.TelmeTia.My.MySettings.Default("CrmDataSyncApiBaseUrl"))
        Dim listener As HttpListener = ForwardWithoutTotalCount(crmBaseUrl)
        Try
            ' The setting is pointed at the proxy's address plus the original base path. The
            ' Finally block stops the listener and calls UseDatabase again.
            Global.TelmeTia.My.MySettings.Default("CrmDataSyncApiBaseUrl") = listener.Prefixes.First().TrimEnd("/"c) & New Uri(crmBaseUrl).AbsolutePath
            Using service As New CRMSyncService(ConnectionString, SupervisorId, CrmUserName, CrmPassword)
                ' These counts match the direct reads in the earlier test, so paging without a
                ' total still reaches the end of each list.
                Assert.Equal(3, service.GetCenters(String.Empty).Count)
                Assert.Equal(4, service.GetEnrollmentStatuses().Count)
                Assert.Equal(2, service.GetEnrollmentStatusReasons(3).Count)
                Assert.NotEmpty(service.GetEnrollments())
                ' Other tests complete the export of this organization's families, so the list may be empty by now.
                Assert.NotNull(service.GetFamilies("7002"))
            End Using
        Finally
            listener.Stop()
            UseDatabase()
        End Try
    End Sub

    <Fact>
    Public Sub CrmCompletesTheExportOfAFamilyAndItsChild()
        UseDatabase()
        Using service As CRMSyncService = NewService()
            Dim family = service.GetFamilies("7002").Single(Function(f) f.FamilyId = 9101)
            Dim child = family.Children.Single()
            ' The enrollment is fetched through the href of the child's first enrollment link, not
            ' by building the URL.
            Dim enrollment = service.GetEnrollments(child.EnrollmentsLink(0).Links(0).Href)
            Assert.Equal(child.Id, enrollment.Child.Id)
            Assert.Equal(13, enrollment.Center.Id)

            ' A location without syncing marks nothing; an unknown family is an error.
            Dim off = service.CompleteExportsInCRM("502", 9101, "9301|4242", "8201", "4241")
            Assert.True(off.Succeeded)
            Assert.False(off.IsSyncOn)
            Dim unknown = service.CompleteExportsInCRM("601", 9199, "9301|4242", "8201", "4241")
            Assert.False(unknown.Succeeded)
            Assert.Contains("404", unknown.ErrorMessage)

            ' Location "601", center 13, has syncing on. The export completes one guardian and one
            ' child, and the family then drops out of the organization's list.
            Dim result = service.CompleteExportsInCRM("601", 9101, "9301|4242", "8201", "4241")
            Assert.True(result.Succeeded, result.ErrorMessage)
            Assert.Equal(1, result.TotalGuardians)
            Assert.Equal(1, result.TotalChildren)
            Assert.DoesNotContain(service.GetFamilies("7002"), Function(f) f.FamilyId = 9101)
        End Using
        Dim posts = JArray.Parse(File.ReadAllText(CrmPostsFile))
        Assert.Equal("4241", CStr(posts.Single(Function(x) CStr(x("path")) = "/api/v3/families/9101/complete-export")("body")("id")))
        Assert.Equal("4242", CStr(posts.Single(Function(x) CStr(x("path")) = "/api/v3/families/9101/children/9301/complete-export")("body")("id")))
    End Sub

    <Fact>
    Public Sub CrmDataSyncPostsTheSchoolsAccountsOnlyWhereSyncingIsOn()
        UseDatabase()
        NewAccount("Syncwell", "SYNC1")
        Using service As CRMSyncService = NewService()
            Dim off = service.DataSync(SchoolId, "502")
            Assert.True(off.Succeeded)
            Assert.False(off.IsSyncOn)
            ' An empty location counts as unmapped and fails. The message points to mapping
            ' Locations.
            Dim unmapped = service.DataSync(SchoolId, String.Empty)
            Assert.False(unmapped.Succeeded)
            Assert.Contains("mapping Locations", unmapped.ErrorMessage)

            Dim result = service.DataSync(SchoolId, "501")
            Assert.True(result.Succeeded, result.ErrorMessage)
            Assert.True(result.IsSyncOn)
            ' The last update post is taken, since other syncs in the run may have posted to the
            ' same path earlier.
            Dim body = JArray.Parse(File.ReadAllText(CrmPostsFile)).Where(Function(x) CStr(x("path")) = "/api/v3/integrations/zalnevel/updates").Last()("body")
            Assert.Equal("501", CStr(body("school_info")("school_id")))
            ' Every account counted in TotalAccounts is in the posted body. This test's account is
            ' found by its payor's last name.
            Assert.Equal(result.TotalAccounts, body("accounts").Count())
            Dim mine = body("accounts").Single(Function(a) CStr(a("payors")(0)("last_name")) = "Syncwell")
            Assert.Equal("14 Quarry Lane", CStr(mine("payors")(0)("addresses")(0)("address1")))
            Assert.Equal(2, CInt(mine("children").Single()("primary_classroom_id")))
            Assert.Equal(3, body("classrooms").Count())
        End Using
    End Sub

End Class
