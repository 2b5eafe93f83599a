Imports System.ComponentModel
Imports System.Reflection
Imports TelmeTia.Support
Imports TelmeTia.Support.TelmeTia
Imports TelmeTia.Support.TelmeTia.Collections

''' <summary>
''' J7 (FrmCRMLocationMapping) and J8 (FrmCRMStatusMapping). Schools 71-74 and enrollment statuses 9801-9804 are
''' this file's own rows; the shared mappings and the sync choice are put back as they were.
''' </summary>
Public Class MappingTests

    ' --- J7: locations ---

    <Fact>
    Public Sub LocationMappingDownloadsCentersMapsByNameAndByHandAndSaves()
        ' Uses the supervisor's database with stored CRM credentials. Then adds two of this file's
        ' schools: one named like a CRM center but in lower case, and one with no matching center.
        Prepare()
        AddSchool(71, "birch road center")
        AddSchool(72, "Elm Street Annex")
        ' A snapshot of CRM_SchoolMapping, written back in the Finally block whatever the test
        ' changes.
        Dim before As List(Of Object()) = SchoolMappings()
        Try
            Using form As FrmCRMLocationMapping = OpenLocationMapping()
                ' The download click handler is called directly and must open exactly one dialog,
                ' with this caption.
                Dim shown As String = WithDialogsClosed(Sub() CallMember(form, "BtnDownLoadCRMLocations_Click", form, EventArgs.Empty))
                Assert.Equal("TelmeTia Locations;", shown)
                ' The downloaded centers are stored, with each name as the CRM gives it.
                Assert.Equal("Birch Road Center", QueryValue("SELECT CRMLocationName FROM CRM_Locations WHERE CRMLocationsID = @p0", "601"))
                Dim list As CRMMappingCollections = CType(form.GridControl1.DataSource, CRMMappingCollections)
                ' School 71 is mapped by its name, matched ignoring case. School 72 has no center
                ' of its name and stays empty.
                Assert.Equal("601", list.First(Function(m) m.SchoolId = 71).CRMLocationId)
                Assert.Equal("", list.First(Function(m) m.SchoolId = 72).CRMLocationId)

                ' The user picks Oak Avenue Center for school 72 in the grid's pick list.
                form.GridView1.FocusedRowHandle = form.GridView1.GetRowHandle(Enumerable.Range(0, list.Count).First(Function(i) list(i).SchoolId = 72))
                form.GridView1.FocusedColumn = form.colCRMLocationId
                form.GridView1.ShowEditor()
                Dim picks As BindingList(Of CRMLocationItem) = CType(form.LUECrmLocationsPickList.DataSource, BindingList(Of CRMLocationItem))
                ' Center 601 is already taken by school 71, so the pick list does not offer it.
                Assert.DoesNotContain(picks, Function(l) l.CRMLocationId = "601")
                form.GridView1.ActiveEditor.EditValue = picks.First(Function(l) l.CRMLocationName = "Oak Avenue Center").CRMLocationId
                ' Closing the editor commits the picked id to the row, which enables Save.
                form.GridView1.CloseEditor()
                Assert.True(form.BtnSave.Enabled)

                ' Saving marks the form as changed for its caller and disables Save until the next
                ' edit.
                CallMember(form, "BtnSave_Click", form, EventArgs.Empty)
                Assert.True(form.IsChanged)
                Assert.False(form.BtnSave.Enabled)
            End Using

            ' As the main form reads it at its next start, with the center values stored beside it.
            Dim mapping As New CRMSchoolMappingItem With {.SchoolId = 72}
            mapping.Load()
            Assert.Equal("502", mapping.CRMLocationId)
            Dim centerId As Integer = -1, organizationId As String = ""
            ' LoadCenterValue fills its two ByRef arguments with the values saved for school 72
            ' and center 502. They start at -1 and an empty string, so a missing value would show.
            CRMCredentialManager.LoadCenterValue(72, "502", centerId, organizationId)
            Assert.Equal(12, centerId)
            Assert.Equal("7001", organizationId)
            ' A new form shows both mappings read back from the database.
            Using form As FrmCRMLocationMapping = OpenLocationMapping()
                Dim list As CRMMappingCollections = CType(form.GridControl1.DataSource, CRMMappingCollections)
                Assert.Equal("601", list.First(Function(m) m.SchoolId = 71).CRMLocationId)
                Assert.Equal("502", list.First(Function(m) m.SchoolId = 72).CRMLocationId)
            End Using
        Finally
            RestoreSchoolMappings(before)
        End Try
    End Sub

    <Fact>
    Public Sub AutoMapSchoolsFillsOnlyUnmappedSchoolsWhoseNameMatchesIgnoringCase()
        ' No database is involved: the form's private lists are set directly and AutoMapSchools is
        ' called through reflection.
        Using form As New FrmCRMLocationMapping()
            SetField(form, "_masterZalnevelSchoolsList", New BindingList(Of School) From {
                New School With {.SchoolId = 1, .SchoolName = "OAK AVENUE CENTER"}, New School With {.SchoolId = 2, .SchoolName = "Maple School"},
                New School With {.SchoolId = 3, .SchoolName = "Birch Road Center"}})
            SetField(form, "_masterCRMLocationList", New BindingList(Of CRMLocationItem) From {
                New CRMLocationItem With {.CRMLocationId = "502", .CRMLocationName = "Oak Avenue Center"},
                New CRMLocationItem With {.CRMLocationId = "601", .CRMLocationName = "Birch Road Center"}})
            ' School 2 has no center with its name. School 3 matches center 601 by name but is
            ' already mapped to 999.
            Dim list As New CRMMappingCollections()
            For Each school In {New CRMSchoolMappingItem With {.SchoolId = 2}, New CRMSchoolMappingItem With {.SchoolId = 3, .CRMLocationId = "999"}}
                list.Add(school)
            Next
            SetField(form, "_crmMappingList", list)
            ' Neither row changes, since an unmapped school without a name match and an already
            ' mapped school are both left alone, and Save stays off.
            CallMember(form, "AutoMapSchools")
            Assert.Equal({"", "999"}, list.Select(Function(m) m.CRMLocationId))
            Assert.False(form.BtnSave.Enabled)

            ' School 1's upper-case name matches Oak Avenue Center when case is ignored, so it
            ' gets 502 and Save is enabled.
            list.Add(New CRMSchoolMappingItem With {.SchoolId = 1})
            CallMember(form, "AutoMapSchools")
            Assert.Equal({"", "999", "502"}, list.Select(Function(m) m.CRMLocationId))
            Assert.True(form.BtnSave.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub SavingTheSchoolMappingReplacesTheStoredOne()
        Prepare()
        AddSchool(73, "Cedar Lane School")
        AddSchool(74, "Willow Park School")
        Dim before As List(Of Object()) = SchoolMappings()
        Try
            ' School 73 starts mapped to 601, written straight to the table.
            QueryValue("INSERT INTO CRM_SchoolMapping (SchoolID, CRMLocationsID) VALUES (@p0, @p1)", 73, "601")
            ' The load includes every school, the unmapped ones with an empty location.
            Dim list As CRMMappingCollections = CRMMappingCollections.LoadAllSchoolMappingItemsIncludeUnmappedSchools()
            Assert.Equal("601", list.First(Function(m) m.SchoolId = 73).CRMLocationId)
            ' The center moves: school 73 is cleared and school 74 takes 601.
            list.First(Function(m) m.SchoolId = 73).CRMLocationId = ""
            list.First(Function(m) m.SchoolId = 74).CRMLocationId = "601"
            CRMMappingCollections.SaveSchoolMappingData(list, SupervisorId)

            ' A cleared mapping leaves no row at all, not an empty one.
            Assert.Equal(0, CInt(QueryValue("SELECT COUNT(*) FROM CRM_SchoolMapping WHERE SchoolID = @p0", 73)))
            Assert.Equal("601", QueryValue("SELECT CRMLocationsID FROM CRM_SchoolMapping WHERE SchoolID = @p0", 74))
            ' The table ends with one row per mapped item in the list, so the save replaces the
            ' stored mappings as a whole.
            Assert.Equal(list.Where(Function(m) m.CRMLocationId <> "").Count(), CInt(QueryValue("SELECT COUNT(*) FROM CRM_SchoolMapping")))
        Finally
            RestoreSchoolMappings(before)
        End Try
    End Sub

    ' --- J8: statuses ---

    <Fact>
    Public Sub StatusMappingSavesStatusesReasonsAndSyncChoiceAndShowsThemAgain()
        Prepare()
        AddEnrollmentStatus(9801, "Mapping Test Enrolled")
        AddEnrollmentStatus(9802, "Mapping Test Touring")
        ' The highest mapping id before the test, or 0 on an empty table. Rows above it are
        ' deleted in the Finally block.
        Dim lastId As Integer = CInt(QueryValue("SELECT COALESCE(MAX(CRMStatusMappingId), 0) FROM CRM_StatusMapping"))
        ' The shared sync choice, put back in the Finally block.
        Dim oldSync As Boolean = CRMCredentialManager.LoadSyncValue(-1)
        Try
            Using form As FrmCRMStatusMapping = OpenStatusMapping()
                ' Enrolled with its reason "Part time", and Tour Scheduled, which has no reasons.
                PickInGrid(form, 9801, form.colCRMStatusEdit, 2)
                PickInGrid(form, 9801, form.colCRMReasonEdit, 202)
                PickInGrid(form, 9802, form.colCRMStatusEdit, 4)
                ' A status without reasons offers a single entry, with id -1.
                OpenEditor(form, 9802, form.colCRMReasonEdit)
                Dim offered As IList = CType(CType(form.GridView1.ActiveEditor, DevExpress.XtraEditors.LookUpEdit).Properties.DataSource, IList)
                Assert.Equal(-1, Assert.Single(offered.Cast(Of CRMData.CRMEnrollmentStatusReason)()).Id)
                form.GridView1.CloseEditor()
                ' The sync choice is flipped, so the save must store a change.
                form.chkUseOldSync.Checked = Not oldSync
                Assert.True(form.BtnSave.Enabled)
                CallMember(form, "BtnSave_Click", form, EventArgs.Empty)
                Assert.False(form.BtnSave.Enabled)
                Assert.True(form.IsChanged)
            End Using

            ' The saved choice is read back outside the form.
            Assert.Equal(Not oldSync, CRMCredentialManager.LoadSyncValue(-1))
            Using form As FrmCRMStatusMapping = OpenStatusMapping()
                Dim list As CRMStatusMappingCollection = CType(form.GridControl1.DataSource, CRMStatusMappingCollection)
                Dim enrolled As CRMStatusMappingItem = list.First(Function(m) m.EnrollmentStatusTID = 9801)
                Dim touring As CRMStatusMappingItem = list.First(Function(m) m.EnrollmentStatusTID = 9802)
                ' Status and reason ids come back from the database as picked, with -1 for the
                ' reason that was never set.
                Assert.Equal({2, 202, 4, -1}, {enrolled.CRMStatusId, enrolled.CRMReasonId, touring.CRMStatusId, touring.CRMReasonId})
                Assert.Equal(Not oldSync, form.chkUseOldSync.Checked)
                ' The label counts rows with a CRM status above 0 against all rows.
                Assert.Equal($"Enrollment Status(es) {list.Where(Function(m) m.CRMStatusId > 0).Count()} of {list.Count} are mapped.", form.lblMappingCount.Text)
            End Using
        Finally
            RestoreStatusMappings(lastId, oldSync)
        End Try
    End Sub

    <Fact>
    Public Sub StatusesDownloadedAfterALoadThatCouldNotSignInAreOfferedInTheDropdowns()
        ' Nothing is stored for user 35, so the load cannot sign in; the login prompt then stores the credentials.
        UseDatabase(35)
        Try
            Using form As New FrmCRMStatusMapping With {.UserId = 35, .SchoolId = SchoolId}
                ' The load handler runs without IsAuthenticated set. Its dialogs are closed, and
                ' it leaves the status list empty.
                WithDialogsClosed(Sub() CallMember(form, "FrmCRMStatusMapping_Load", form, EventArgs.Empty))
                Assert.Empty(CType(form.LUE_CRMStatuses.DataSource, IList))
                Dim credentials As New CRMCredentialManager With {.UserName = CrmUserName, .Password = CrmPassword}
                ' Credentials are stored as the login prompt would store them, then the form is
                ' marked as signed in.
                credentials.SaveValues(True)
                form.IsAuthenticated = True

                ' The download click in this form fills the status and reason dropdowns.
                WithDialogsClosed(Sub() CallMember(form, "BtnDownLoadCRMLocations_Click", form, EventArgs.Empty))
                ' The first entry has an empty name and comes before the four downloaded statuses.
                Assert.Equal({"", "Waitlist", "Enrolled", "Withdrawn", "Tour Scheduled"}, CType(form.LUE_CRMStatuses.DataSource, IList).Cast(Of CRMData.CRMEnrollmentStatus)().Select(Function(s) s.Name).ToArray())
                Assert.Contains(CType(form.LUE_CRMReasons.DataSource, IList).Cast(Of CRMData.CRMEnrollmentStatusReason)(), Function(r) r.Value = "Part time")
            End Using
        Finally
            ' Removing user 35's credentials restores the test's starting point, nothing stored,
            ' for the next run.
            QueryValue("DELETE FROM G_ExtrasData WHERE ExtraID = 60 AND KeyValue = '35'")
            UseDatabase()
        End Try
    End Sub

    <Fact>
    Public Sub OpeningTheReasonOfAStatusWithoutReasonsClearsTheStoredReason()
        Prepare()
        AddEnrollmentStatus(9803, "Mapping Test Stale Reason")
        Dim lastId As Integer = CInt(QueryValue("SELECT COALESCE(MAX(CRMStatusMappingId), 0) FROM CRM_StatusMapping"))
        Dim oldSync As Boolean = CRMCredentialManager.LoadSyncValue(-1)
        Try
            ' Stored earlier as Tour Scheduled with a reason of Waitlist.
            QueryValue("INSERT INTO CRM_StatusMapping (EnrollmentStatusTID, CRMStatusId, CRMReasonId) VALUES (@p0, 4, 101)", 9803)
            Using form As FrmCRMStatusMapping = OpenStatusMapping()
                ' Status 4 has no reasons, so merely opening the reason editor sets it to -1 and
                ' enables Save.
                OpenEditor(form, 9803, form.colCRMReasonEdit)
                Assert.Equal(-1, CInt(form.GridView1.ActiveEditor.EditValue))
                form.GridView1.CloseEditor()
                Assert.True(form.BtnSave.Enabled)
                CallMember(form, "BtnSave_Click", form, EventArgs.Empty)
            End Using
            ' The save replaced the stale reason 101 with -1 in the existing row instead of adding
            ' a new one.
            Assert.Equal(-1, CInt(QueryValue("SELECT CRMReasonId FROM CRM_StatusMapping WHERE EnrollmentStatusTID = @p0", 9803)))
            Assert.Equal(1, CInt(QueryValue("SELECT COUNT(*) FROM CRM_StatusMapping WHERE EnrollmentStatusTID = @p0", 9803)))
        Finally
            RestoreStatusMappings(lastId, oldSync)
        End Try
    End Sub

    <Fact>
    Public Sub SavingAStatusMappingInsertsANewRowAndUpdatesAStoredOne()
        Prepare()
        AddEnrollmentStatus(9804, "Mapping Test Insert Update")
        Dim lastId As Integer = CInt(QueryValue("SELECT COALESCE(MAX(CRMStatusMappingId), 0) FROM CRM_StatusMapping"))
        Try
            ' Every enrollment status is listed, and 9804, with no stored mapping, is a new item.
            Dim list As CRMStatusMappingCollection = CRMStatusMappingCollection.LoadAllCRMStatusMappingItems()
            Dim item As CRMStatusMappingItem = list.First(Function(m) m.EnrollmentStatusTID = 9804)
            Assert.True(item.IsNew)
            item.CRMStatusId = 3
            ' The first save inserts the row and gives the item its new id.
            CRMStatusMappingCollection.SaveAllStatuses(list)
            Dim id As Integer = CInt(QueryValue("SELECT CRMStatusMappingId FROM CRM_StatusMapping WHERE EnrollmentStatusTID = @p0", 9804))
            Assert.Equal(id, item.CRMStatusMappingId)
            ' Edited between BeginEdit and EndEdit, the same item is saved again from the list.
            ' The final count shows it was updated, not inserted twice.
            item.BeginEdit()
            item.CRMReasonId = 301
            item.EndEdit()
            CRMStatusMappingCollection.SaveAllStatuses(list)

            ' Reloaded from the database, the item is no longer new.
            item = CRMStatusMappingCollection.LoadAllCRMStatusMappingItems().First(Function(m) m.EnrollmentStatusTID = 9804)
            Assert.False(item.IsNew)
            item.BeginEdit()
            item.CRMStatusId = 2
            item.CRMReasonId = 201
            item.EndEdit()
            ' A collection holding only this item is enough for the save.
            CRMStatusMappingCollection.SaveAllStatuses(New CRMStatusMappingCollection From {item})
            Assert.Equal(1, CInt(QueryValue("SELECT COUNT(*) FROM CRM_StatusMapping WHERE EnrollmentStatusTID = @p0", 9804)))
            ' CONCAT puts status, reason and id into one value: the row was updated in place and
            ' kept its first id.
            Assert.Equal("2/201/" & id, CStr(QueryValue("SELECT CONCAT(CRMStatusId, '/', CRMReasonId, '/', CRMStatusMappingId) FROM CRM_StatusMapping WHERE EnrollmentStatusTID = @p0", 9804)))
        Finally
            ' Nothing is passed for the sync value, since this test leaves the sync choice alone.
            RestoreStatusMappings(lastId, Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub MappedCountTakesEveryRowWithACrmStatusWithOrWithoutReason()
        Using form As New FrmCRMStatusMapping()
            ' Three rows: a status with a reason, a status with reason -1, and a row with no
            ' status.
            SetField(form, "_crmStatusMappingList", New CRMStatusMappingCollection From {
                New CRMStatusMappingItem With {.CRMStatusId = 2, .CRMReasonId = 201}, New CRMStatusMappingItem With {.CRMStatusId = 4, .CRMReasonId = -1},
                New CRMStatusMappingItem With {.CRMStatusId = -1, .CRMReasonId = -1}})
            CallMember(form, "DisplayCurrentMappingCount")
            ' Rows with a status above 0 count whatever their reason, and the -1 status does not
            ' count.
            Assert.Equal("Enrollment Status(es) 2 of 3 are mapped.", form.lblMappingCount.Text)
        End Using
    End Sub

    ' --- helpers ---

    ''' <summary>The supervisor's database and stored CRM login, as the main form leaves them before it opens a mapping screen.</summary>
    Private Shared Sub Prepare()
        ' Selects the supervisor's database, the user whose CRM credentials the mapping screens
        ' use.
        UseDatabase(SupervisorId)
        Dim credentials As New CRMCredentialManager()
        ' Credentials are saved only when none are stored, so credentials already there are left
        ' as they are.
        If Not credentials.HasValues() Then
            credentials.UserName = CrmUserName
            credentials.Password = CrmPassword
            credentials.SaveValues(True)
        End If
    End Sub

    Private Shared Sub AddSchool(ByVal id As Integer, ByVal name As String)
        ' The Code is "T" plus the id, and the id is reused as SortOrder through @p0.
        QueryValue("INSERT INTO G_Schools (SchoolID, RegionID, Code, SchoolName, SortOrder) VALUES (@p0, 1, @p1, @p2, @p0)", id, "T" & id, name)
    End Sub

    Private Shared Sub AddEnrollmentStatus(ByVal id As Integer, ByVal name As String)
        ' An active, non-system row in the EnrollmentStatus group, sorted by its id.
        QueryValue("INSERT INTO G_TypesTable (TypeID, GroupName, TypeDescription, SortOrder, Comment, Active, SysItem) VALUES (@p0, 'EnrollmentStatus', @p1, @p0, '', 1, 0)", id, name)
    End Sub

    Private Shared Function SchoolMappings() As List(Of Object())
        Dim rows As New List(Of Object())
        ' Read with a plain SqlClient connection, keeping each value as returned so it can be
        ' written back as is.
        Using connection As New SqlClient.SqlConnection(ConnectionString), command As New SqlClient.SqlCommand("SELECT SchoolID, CRMLocationsID FROM CRM_SchoolMapping", connection)
            connection.Open()
            Using reader = command.ExecuteReader()
                While reader.Read()
                    rows.Add({reader.GetValue(0), reader.GetValue(1)})
                End While
            End Using
        End Using
        Return rows
    End Function

    ''' <summary>Puts the school mappings back as they were and drops this file's schools 71-79.</summary>
    Private Shared Sub RestoreSchoolMappings(ByVal rows As List(Of Object()))
        ' Every mapping is deleted, then the snapshot rows are put back.
        QueryValue("DELETE FROM CRM_SchoolMapping")
        For Each row In rows
            ' Each row is an Object array, which VB hands to the ParamArray as the array itself,
            ' giving @p0 and @p1.
            QueryValue("INSERT INTO CRM_SchoolMapping (SchoolID, CRMLocationsID) VALUES (@p0, @p1)", row)
        Next
        ' The per-school extras rows for schools 71-79 are removed before the schools themselves.
        QueryValue("DELETE FROM G_ExtrasData WHERE ExtraID = 60 AND SchoolID BETWEEN 71 AND 79")
        QueryValue("DELETE FROM G_Schools WHERE SchoolID BETWEEN 71 AND 79")
    End Sub

    ''' <summary>Drops the status mappings made since lastId and this file's statuses; puts the sync choice back when given.</summary>
    Private Shared Sub RestoreStatusMappings(ByVal lastId As Integer, ByVal oldSync As Boolean?)
        ' Deletes only rows with ids above the snapshot id.
        QueryValue("DELETE FROM CRM_StatusMapping WHERE CRMStatusMappingId > @p0", lastId)
        QueryValue("DELETE FROM G_TypesTable WHERE TypeID BETWEEN 9801 AND 9809")
        ' With no sync value given, the stored choice stays as it is.
        If oldSync.HasValue Then CRMCredentialManager.InsertUpdateSyncValue(-1, oldSync.Value)
    End Sub

    Private Shared Function OpenLocationMapping() As FrmCRMLocationMapping
        ' The form is marked as signed in, and its load handler is called through reflection,
        ' since the form is never shown.
        Dim form As New FrmCRMLocationMapping With {.UserId = SupervisorId, .SchoolId = SchoolId, .IsAuthenticated = True}
        CallMember(form, "FrmCRMLocationMapping_Load", form, EventArgs.Empty)
        Return form
    End Function

    Private Shared Function OpenStatusMapping() As FrmCRMStatusMapping
        Dim form As New FrmCRMStatusMapping With {.UserId = SupervisorId, .SchoolId = SchoolId, .IsAuthenticated = True}
        CallMember(form, "FrmCRMStatusMapping_Load", form, EventArgs.Empty)
        Return form
    End Function

    ''' <summary>Opens the grid's editor on a status's cell, as a click on it does.</summary>
    Private Shared Sub OpenEditor(ByVal form As FrmCRMStatusMapping, ByVal statusTypeId As Integer, ByVal column As DevExpress.XtraGrid.Columns.GridColumn)
        Dim list As CRMStatusMappingCollection = CType(form.GridControl1.DataSource, CRMStatusMappingCollection)
        ' Closing an open editor first commits a value picked in another cell, such as one set by
        ' PickInGrid.
        form.GridView1.CloseEditor()
        ' Found by position: the items' Equals makes every unmapped row equal, so IndexOf would take the first of them.
        form.GridView1.FocusedRowHandle = form.GridView1.GetRowHandle(Enumerable.Range(0, list.Count).First(Function(i) list(i).EnrollmentStatusTID = statusTypeId))
        form.GridView1.FocusedColumn = column
        ' ShowEditor opens the editor on the focused row and column.
        form.GridView1.ShowEditor()
    End Sub

    ''' <summary>Picks a value in a status's cell editor.</summary>
    Private Shared Sub PickInGrid(ByVal form As FrmCRMStatusMapping, ByVal statusTypeId As Integer, ByVal column As DevExpress.XtraGrid.Columns.GridColumn, ByVal value As Integer)
        OpenEditor(form, statusTypeId, column)
        ' The value stays in the open editor until the next OpenEditor or the caller's CloseEditor
        ' commits it.
        form.GridView1.ActiveEditor.EditValue = value
    End Sub

    ''' <summary>Runs an action and closes each modal dialog it opens; returns their captions, each followed by ";".</summary>
    Private Shared Function WithDialogsClosed(ByVal action As Action) As String
        Dim captions As String = ""
        ' The action is wrapped in a function because RunWithDialogs takes one, and that
        ' function's result is dropped.
        RunWithDialogs(Function()
                           action()
                           Return True
                       End Function, Sub(dialog)
                                         captions &= dialog.Text & ";"
                                         dialog.Close()
                                     End Sub)
        Return captions
    End Function

    Private Shared Sub SetField(ByVal target As Object, ByVal name As String, ByVal value As Object)
        ' Only non-public instance fields are searched. A wrong name makes GetField return
        ' Nothing, and the SetValue call then throws.
        target.GetType().GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(target, value)
    End Sub

End Class
