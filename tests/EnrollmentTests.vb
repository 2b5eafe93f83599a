Imports TelmeTia.Support
Imports TelmeTia.Support.AR

''' <summary>
''' J4/J5: enrolling a wait-list family with AR.WaitListEnrollment, as FrmWaitlistEnrollment calls it once its own checks
''' pass (an empty account key is refused by the form's Enroll handler). Every test
''' uses its own names, account keys and CRM ids (99xxx), none of which are in the CRM stand-in's data.
''' </summary>
Public Class EnrollmentTests

    ''' <summary>
    ''' Each test child's EnrollmentDate. The first test expects it back as the StartDate of every
    ''' enrollment row it writes.
    ''' </summary>
    Private Shared ReadOnly StartDate As New Date(2025, 9, 1)

    ''' <summary>A sponsor as the main form builds it from the CRM (ConvertSponsorToPerson): family id, address, phone.</summary>
    Private Shared Function Sponsor(firstName As String, lastName As String) As Person
        Dim p As New Person With {.FirstName = firstName, .LastName = lastName, .Gender = "F", .Email = firstName.ToLower() & "@mail.example",
                                  .DOB = New Date(1988, 5, 4), .FamilyId = 99000}
        ' A single address flagged both as mailing and as primary physical. The first test checks
        ' that its Address1 is written under the new person's id.
        p.Addresses.Add(New PersonAddress With {.Address1 = "1 Test Lane", .Address2 = "", .City = "Springfield", .Region = "IL", .PostalCode = "62701",
                                                .IsMailing = True, .IsPrimaryPhysical = True})
        p.PhoneNumbers.Add(New PersonPhoneNumber With {.AreaCode = "555", .Phone = "300-1000", .PhoneNumberTId = 10})
        Return p
    End Function

    ''' <summary>
    ''' WaitListID doubles as the CRM id that the first test expects as ExternalSystemKeyVal. Status
    ''' becomes EnrollmentStatusTID, classroom the child's PrimaryWorkAreaID, and QAString the log
    ''' comment. Every child starts ticked.
    ''' </summary>
    Private Shared Function Child(crmId As Integer, firstName As String, lastName As String, status As Integer, classroom As Integer) As WaitlistChild
        Return New WaitlistChild With {.WaitListID = crmId, .FirstName = firstName, .LastName = lastName, .Gender = "M", .DOB = New Date(2022, 2, 3),
                                       .IsSelected = True, .EnrollmentStatus = status, .EnrollmentDate = StartDate, .ClassroomID = classroom,
                                       .QAString = "CRM notes of " & firstName}
    End Function

    Private Shared Function Count(sql As String, ParamArray values() As Object) As Integer
        Return CInt(QueryValue(sql, values))
    End Function

    ''' <summary>
    ''' Looks only in school 1, the school every query in this file filters on.
    ''' </summary>
    Private Shared Function AccountId(key As String) As Integer
        Return CInt(QueryValue("SELECT AccountID FROM AR_Account WHERE SchoolID = 1 AND AccountKey = @p0", key))
    End Function

    <Fact>
    Public Sub EnrollingAFamilyIntoANewAccountWritesPersonsAccountChildrenEnrollmentsLogsAndCrmIds()
        UseDatabase()
        Dim school As New School With {.SchoolId = SchoolId}
        school.Load()
        Dim mother As Person = Sponsor("Odile", "Quenneville")
        ' Two ticked children with different statuses and classrooms, and a third that is unticked
        ' below so that only the first two are enrolled.
        Dim children As New List(Of WaitlistChild) From {Child(99101, "Basile", "Quenneville", 30, 3), Child(99102, "Rosalie", "Quenneville", 31, 2),
                                                         Child(99103, "Not", "Ticked", 30, 1)}
        children(2).IsSelected = False

        ' Arguments as the assertions below use them: 20 becomes each child's ChildRelTID for the
        ' sponsor, "quen01" the account key, 40 the LogSheetTID of each child's log entry and 1
        ' its ZalneVelUserID.
        WaitListEnrollment.WaitListEnrollmentNewAccount(school, mother, Nothing, children, 20, -999, "quen01", 40, SupervisorId, 1, Nothing)

        ' The key was passed in lower case and is looked up here in upper case.
        Dim account As Integer = AccountId("QUEN01")
        ' The sponsor object itself receives the new PersonId, which the row checks below filter
        ' on.
        Assert.True(mother.PersonId > 0)
        Assert.Equal(1, Count("SELECT COUNT(*) FROM G_Person WHERE FirstName = 'Odile' AND LastName = 'Quenneville' AND Email = 'odile@mail.example'"))
        Assert.Equal(1, Count("SELECT COUNT(*) FROM G_PersonAddress WHERE PersonID = @p0 AND Address1 = '1 Test Lane'", mother.PersonId))
        Assert.Equal(1, Count("SELECT COUNT(*) FROM G_PersonPhoneNumber WHERE PersonID = @p0 AND Phone = '300-1000'", mother.PersonId))
        ' Count reads the SortOrder value here rather than a count: the new account's sole payer
        ' is expected at position 0.
        Assert.Equal(0, Count("SELECT SortOrder FROM AR_AccountPayorRel WHERE AccountID = @p0 AND PersonID = @p1", account, mother.PersonId))
        Assert.Equal(1, Count("SELECT COUNT(*) FROM AR_AccountPayorRel WHERE AccountID = @p0", account))
        ' Only the two ticked children are checked. Each must have its own ChildSchool row in its
        ' classroom, linked to the account and to the sponsor, with one enrollment, one log entry
        ' and one CRM key.
        For Each wc As WaitlistChild In children.Take(2)
            Assert.True(wc.PersonId > 0)
            Dim childSchool As Integer = CInt(QueryValue("SELECT ChildSchoolID FROM AR_ChildSchool WHERE SchoolID = 1 AND PersonID = @p0 AND PrimaryWorkAreaID = @p1",
                                                         wc.PersonId, wc.ClassroomID))
            Assert.Equal(1, Count("SELECT COUNT(*) FROM AR_AccountChildRel WHERE AccountID = @p0 AND ChildSchoolID = @p1", account, childSchool))
            Assert.Equal(1, Count("SELECT COUNT(*) FROM AR_ChildRel WHERE ChildSchoolID = @p0 AND PersonID = @p1 AND ChildRelTID = 20", childSchool, mother.PersonId))
            ' An EndDate of 2070-12-31 23:59 is what each open-ended enrollment is expected to
            ' carry.
            Assert.Equal(1, Count("SELECT COUNT(*) FROM AR_Enrollment WHERE ChildSchoolID = @p0 AND EnrollmentStatusTID = @p1 AND StartDate = @p2 AND EndDate = @p3",
                                  childSchool, wc.EnrollmentStatus, StartDate, New Date(2070, 12, 31, 23, 59, 0)))
            Assert.Equal(1, Count("SELECT COUNT(*) FROM AR_LogTableChild WHERE ChildSchoolID = @p0 AND LogSheetTID = 40 AND ZalneVelUserID = 1 AND Comment = @p1",
                                  childSchool, wc.QAString))
            ' The CRM id is stored as text, hence WaitListID.ToString().
            Assert.Equal(1, Count("SELECT COUNT(*) FROM G_ExternalSystemKey WHERE ExternalSystemMapID = @p0 AND SchoolID = 1 AND InternalIntID = @p1 AND ExternalSystemKeyVal = @p2",
                                  ExternalSystemMapping.PersonMappingKey, wc.PersonId, wc.WaitListID.ToString()))
        Next
        ' The unticked child must leave no person row at all.
        Assert.Equal(0, Count("SELECT COUNT(*) FROM G_Person WHERE FirstName = 'Not' AND LastName = 'Ticked'"))
    End Sub

    <Fact>
    Public Sub ASecondFamilyJoinsTheExistingAccountAndItsMergedSponsorIsUpdatedNotDuplicated()
        UseDatabase()
        Dim school As New School With {.SchoolId = SchoolId}
        school.Load()
        Dim firstPayer As Person = Sponsor("Wendeline", "Harrowgate")
        ' The first family opens the account. The -1 here, where the first test passes 40, is the
        ' log sheet whose effect the last assertion checks.
        WaitListEnrollment.WaitListEnrollmentNewAccount(school, firstPayer, Nothing, New List(Of WaitlistChild) From {Child(99201, "Ambrose", "Harrowgate", 30, 1)},
                                                        20, -999, "HARR01", -1, SupervisorId, 1, Nothing)
        Dim account As Integer = AccountId("HARR01")
        ' A person saved on their own, outside any account, who plays the existing record that the
        ' sponsor is merged into.
        Dim existing As New Person With {.FirstName = "Gisela", .LastName = "Ostermoor", .Gender = "F", .Email = "old.gisela@mail.example"}
        existing.Save()

        ' The form's merge: the existing person, loaded, takes the wait-list sponsor's details.
        Dim merged As Person = Person.Load(existing.PersonId, True, True)
        ' The e-mail change must reach the stored row, checked below, even though this person is
        ' not new.
        merged.BeginEdit()
        merged.Email = "gisela@mail.example"
        merged.EndEdit()
        ' The account's first payer, reloaded from the database by id.
        Dim payer As New Person With {.PersonId = firstPayer.PersonId}
        payer.Load()
        Dim second As WaitlistChild = Child(99202, "Tobias", "Ostermoor", 30, 2)
        ' 21 becomes the merged sponsor's ChildRelTID and 22 the first payer's, and account is the
        ' existing AccountID. The Sponsor1 entry supplies the name written in the child's log
        ' comment.
        WaitListEnrollment.WaitListEnrollmentExistingAccount(school, merged, Nothing, payer, New List(Of WaitlistChild) From {second}, 21, -999, 22,
                                                             account, 40, SupervisorId, 1,
                                                             New Dictionary(Of String, String) From {{"Sponsor1", "Gisela Ostermoor"}})

        ' The merged person keeps the existing PersonId, so the enrollment updated that row
        ' instead of inserting a new one.
        Assert.Equal(existing.PersonId, merged.PersonId)
        Assert.Equal(1, Count("SELECT COUNT(*) FROM G_Person WHERE FirstName = 'Gisela' AND LastName = 'Ostermoor'"))
        Assert.Equal("gisela@mail.example", QueryValue("SELECT Email FROM G_Person WHERE PersonID = @p0", existing.PersonId))
        Assert.Equal(1, Count("SELECT COUNT(*) FROM AR_Account WHERE AccountKey = 'HARR01'"))
        ' SortOrder is read as a value: the second payer on the account follows the first payer's
        ' 0 at 1.
        Assert.Equal(1, Count("SELECT SortOrder FROM AR_AccountPayorRel WHERE AccountID = @p0 AND PersonID = @p1", account, existing.PersonId))
        ' The second family's child, found by the PersonId that the enrollment set on the
        ' WaitlistChild.
        Dim childSchool As Integer = CInt(QueryValue("SELECT ChildSchoolID FROM AR_ChildSchool WHERE SchoolID = 1 AND PersonID = @p0", second.PersonId))
        Assert.Equal(1, Count("SELECT COUNT(*) FROM AR_AccountChildRel WHERE AccountID = @p0 AND ChildSchoolID = @p1", account, childSchool))
        Assert.Equal(1, Count("SELECT COUNT(*) FROM AR_ChildRel WHERE ChildSchoolID = @p0 AND PersonID = @p1 AND ChildRelTID = 21", childSchool, existing.PersonId))
        ' The child is also related to the account's first payer, under the separate relation
        ' type.
        Assert.Equal(1, Count("SELECT COUNT(*) FROM AR_ChildRel WHERE ChildSchoolID = @p0 AND PersonID = @p1 AND ChildRelTID = 22", childSchool, firstPayer.PersonId))
        Assert.Contains("Merged with existing person Gisela Ostermoor", CStr(QueryValue("SELECT Comment FROM AR_LogTableChild WHERE ChildSchoolID = @p0", childSchool)))
        ' "Do Not Log" (-1) for the first family wrote no log entry.
        Assert.Equal(0, Count("SELECT COUNT(*) FROM AR_LogTableChild l JOIN AR_ChildSchool cs ON cs.ChildSchoolID = l.ChildSchoolID JOIN G_Person p ON p.PersonID = cs.PersonID WHERE p.FirstName = 'Ambrose' AND p.LastName = 'Harrowgate'"))
    End Sub

    <Fact>
    Public Sub AnEmptyAccountKeyIsRefusedAndAFailingStepRollsBackEveryRow()
        UseDatabase()
        Dim school As New School With {.SchoolId = SchoolId}
        school.Load()
        Dim shown As New List(Of String)
        ' The form is built for a new family. Nothing is written until its Enroll handler passes
        ' its own checks.
        Using form As New FrmWaitlistEnrollment(SchoolId, SupervisorId, Sponsor("Ysolde", "Pennycuick"), New List(Of WaitlistChild) From {Child(99301, "Corin", "Pennycuick", 30, 1)},
                                                0, Nothing, 0, Nothing)
            ' A key made only of spaces counts as empty.
            form.TEAccountKey.Text = "  "
            ' The click handler is called through reflection, and each dialog it opens is recorded
            ' by its text and then closed.
            RunWithDialogs(Function() CallMember(form, "BtnEnroll_Click", form.BtnEnroll, EventArgs.Empty),
                           Sub(dialog)
                               shown.Add(DialogText(dialog))
                               dialog.Close()
                           End Sub)
        End Using
        ' Exactly one message, and then no person row, show that the handler stopped before any
        ' enrollment.
        Assert.Equal({"Account Key is a required field"}, shown)
        Assert.Equal(0, Count("SELECT COUNT(*) FROM G_Person WHERE LastName = 'Pennycuick'"))

        ' A first family enrolled normally, whose child already has an enrollment on StartDate.
        Dim enrolled As WaitlistChild = Child(99302, "Leopold", "Fairweather", 30, 1)
        WaitListEnrollment.WaitListEnrollmentNewAccount(school, Sponsor("Marisol", "Fairweather"), Nothing, New List(Of WaitlistChild) From {enrolled},
                                                        20, -999, "FAIR01", 40, SupervisorId, 1, Nothing)

        ' The second family's new sponsor, new child and account are written before the merged child, whose
        ' status on that date is already set: that step fails and nothing of the second call may stay.
        Dim sponsor2 As Person = Sponsor("Ysolde", "Pennycuick")
        Dim newChild As WaitlistChild = Child(99303, "Corin", "Pennycuick", 30, 1)
        Dim mergedChild As WaitlistChild = Child(99304, "Leopold", "Fairweather", 30, 1)
        ' This child points at the already enrolled person, which is what makes its step fail.
        mergedChild.PersonId = enrolled.PersonId
        Assert.Throws(Of InvalidOperationException)(
            Sub() WaitListEnrollment.WaitListEnrollmentNewAccount(school, sponsor2, Nothing, New List(Of WaitlistChild) From {newChild, mergedChild},
                                                                  20, -999, "PENN01", 40, SupervisorId, 1, Nothing))

        ' The rollback also resets the sponsor's in-memory PersonId, not only the rows.
        Assert.Equal(0, sponsor2.PersonId)
        Assert.Equal(0, Count("SELECT COUNT(*) FROM G_Person WHERE LastName = 'Pennycuick'"))
        Assert.Equal(0, Count("SELECT COUNT(*) FROM AR_Account WHERE AccountKey = 'PENN01'"))
        ' Neither child of the failed call keeps a CRM key, including the new child written before
        ' the failure.
        Assert.Equal(0, Count("SELECT COUNT(*) FROM G_ExternalSystemKey WHERE ExternalSystemKeyVal IN ('99303', '99304')"))
        ' The first family's rows are untouched: still one enrollment, one account link and one
        ' log entry.
        Dim childSchool As Integer = CInt(QueryValue("SELECT ChildSchoolID FROM AR_ChildSchool WHERE PersonID = @p0", enrolled.PersonId))
        Assert.Equal(1, Count("SELECT COUNT(*) FROM AR_Enrollment WHERE ChildSchoolID = @p0", childSchool))
        Assert.Equal(1, Count("SELECT COUNT(*) FROM AR_AccountChildRel WHERE ChildSchoolID = @p0", childSchool))
        Assert.Equal(1, Count("SELECT COUNT(*) FROM AR_LogTableChild WHERE ChildSchoolID = @p0", childSchool))
    End Sub

    ''' <summary>
    ''' The main form's Enroll on a child already imported takes the children of that child's family still waiting; with
    ''' none waiting it refuses, whatever other families wait below.
    ''' </summary>
    <Fact>
    Public Sub EnrollOnAnImportedChildWhoseFamilyHasNoneWaitingIsRefused()
        SyncExportTests.UseCrm()
        ' Records CRM child 9203 as enrolled through UpdatePersonAsEnrolled. The Finally block
        ' deletes that external key row again, so other tests see the child as not imported.
        ExternalSystemMapping.UpdatePersonAsEnrolled(SchoolId, ExternalSystemMapping.PersonMappingKey, 1, "9203")
        Dim shown As New List(Of String)
        Try
            Using form As FrmWaitListSchoolMaintenance = SyncExportTests.StartMainForm()
                CallMember(form, "GridSetup")
                ' Sets the form's private CRM school mapping by reflection before the grid data is
                ' loaded.
                form.GetType().GetField("_crmSchoolMapping", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(form, New Support.TelmeTia.CRMSchoolMappingItem With {.SchoolId = SchoolId, .CRMOrganizationId = "7001"})
                form.LoadWebServiceData()
                ' Focuses the row of child 9203. Single fails the test if the grid shows that
                ' child zero times or more than once.
                form.GV_Child.FocusedRowHandle = Enumerable.Range(0, form.GV_Child.RowCount).Single(Function(h) CInt(form.GV_Child.GetDataRow(h)("ChildID")) = 9203)
                RunWithDialogs(Function() CallMember(form, "BtnEnroll_Click", form.BtnEnroll, EventArgs.Empty),
                               Sub(dialog)
                                   shown.Add(DialogText(dialog))
                                   dialog.Close()
                               End Sub)
            End Using
        Finally
            QueryValue("DELETE FROM G_ExternalSystemKey WHERE ExternalSystemKeyVal = @p0", "9203")
        End Try
        Assert.Equal({"No children to enroll. "}, shown)
    End Sub

End Class
