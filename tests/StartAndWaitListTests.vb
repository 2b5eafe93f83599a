Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Runtime.Serialization
Imports DevExpress.XtraEditors
Imports Newtonsoft.Json
Imports TelmeTia.CRMData
Imports TelmeTia.Support
Imports TelmeTia.Support.TelmeTia

''' <summary>
''' The program's start in a child process of the tests (the main form reads its command line, which an in-process test
''' cannot give): started like TelmeTia.exe with the program's arguments, it runs the program's own application framework.
''' Every dialog is closed and printed. When the main form is shown it prints the school, the database version and the grid,
''' focuses the last child, clicks the copy buttons, prints the clipboard and exits (so no closing sync runs). "ENDED" is printed
''' when the framework returns, that is when the start failed.
''' </summary>
Public Module StartAndWaitListProgram

    Private WithEvents _dialogCloser As New Timer With {.Interval = 100}

    Public Sub Main(ByVal args() As String)
        _dialogCloser.Start()
        Call New StartedProgram().Run(args)
        Print("ENDED")
    End Sub

    Private Sub Print(ByVal ParamArray values() As Object)
        Console.WriteLine(String.Join("|", values.Select(Function(v) Convert.ToString(v).Replace(vbCr, "").Replace(vbLf, "\n"))))
        Console.Out.Flush()
    End Sub

    Private Sub CloseDialogs(sender As Object, e As EventArgs) Handles _dialogCloser.Tick
        For Each dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToArray()
            Print("DIALOG", dialog.Text, dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)?.GetValue(dialog))
            dialog.Close()
        Next
    End Sub

    Private Sub MainFormShown(sender As Object, e As EventArgs)
        Dim form As FrmWaitListSchoolMaintenance = CType(sender, FrmWaitListSchoolMaintenance)
        Print("SCHOOL", form.LblSchoolName.Text)
        Print("DB VERSION", form.Controls.Find("lblDbVersion", True)(0).Text)
        For handle As Integer = 0 To form.GV_Child.RowCount - 1
            Dim row As DataRow = form.GV_Child.GetDataRow(handle)
            Print("ROW", row("ChildID"), row("FullName"), row("IsAlreadyImported"), row("IsMissingNameData"))
        Next
        form.GV_Child.FocusedRowHandle = form.GV_Child.RowCount - 1
        Print("FOCUSED", form.GV_Child.GetDataRow(form.GV_Child.FocusedRowHandle)("ChildID"), form.LblSponsor.Text, form.RECChild.Text)
        For Each button As SimpleButton In {form.BtnCRMCopy, form.BtnCopyEmail, form.BtnCopyPhone, form.BtnCopyAll}
            button.PerformClick()
            Print("CLIPBOARD", button.Name, Clipboard.GetText())
        Next
        Environment.Exit(0)
    End Sub

    ''' <summary>The program's start (My.MyApplication), watching the main form it creates.</summary>
    Private Class StartedProgram
        Inherits Global.TelmeTia.My.MyApplication

        Protected Overrides Sub OnCreateMainForm()
            MyBase.OnCreateMainForm()
            AddHandler MainForm.Shown, AddressOf MainFormShown
        End Sub
    End Class

End Module

Public Class StartAndWaitListTests

    ''' <summary>
    ''' J1-J3: started with stored CRM credentials and the school mapped to its CRM location, the main form shows the
    ''' school, the database version and the pending children of the school's CRM organization (withdrawn ones and other
    ''' organizations' left out, the imported and missing-name marks set); the focused child shows its parent and
    ''' schedule, and the copy buttons put that child's text on the clipboard.
    ''' </summary>
    <Fact>
    Public Sub StartShowsTheSchoolsWaitListAndCopiesTheFocusedChildsText()
        UseDatabase()
        Dim credentials As New CRMCredentialManager()
        credentials.HasValues()
        credentials.UserName = CrmUserName
        credentials.Password = CrmPassword
        credentials.SaveValues()
        Call New CRMSchoolMappingItem With {.SchoolId = SchoolId, .CRMLocationId = "501"}.SpecialSave(Nothing)
        ExternalSystemMapping.UpdatePersonAsEnrolled(SchoolId, ExternalSystemMapping.PersonMappingKey, 1, "9206")
        Dim output As List(Of String)
        Try
            output = RunProgram(ConnectionString, CStr(SupervisorId), CStr(SchoolId))
        Finally
            QueryValue("DELETE FROM G_ExternalSystemKey WHERE ExternalSystemKeyVal = @p0", "9206")
        End Try

        Assert.Contains("SCHOOL|Sunny Days Learning Center", output)
        Assert.Contains("DB VERSION|10.3.22088.2", output)
        Dim rows As List(Of String) = output.Where(Function(l) l.StartsWith("ROW|")).ToList()
        Assert.Equal({"ROW|9206|Smith, Unknown|1|1", "ROW|9207|Unknown, Ava|0|1"}, rows.Skip(rows.Count - 2))
        Assert.All(rows.Take(rows.Count - 2), Sub(r) Assert.Contains(r, {"ROW|9201|Doe, Emma|0|0", "ROW|9202|Doe, Liam|0|0", "ROW|9203|Lopez, Sofia|0|0"}))

        Dim parent As String = "Kim  Smith  [Female]\nCell 555 610-2020\nkim.smith@mail.example"
        Dim focused() As String = output.Single(Function(l) l.StartsWith("FOCUSED|")).Split("|"c)
        Assert.Equal("9207", focused(1))
        Assert.StartsWith(parent, focused(2))
        Assert.Contains("Schedule:\n\nMonday: Am\n", focused(3))
        Assert.Contains(output, Function(l) l.StartsWith("CLIPBOARD|BtnCRMCopy|Child\nAva Unknown  [Female]\n\nParent\n" & parent) AndAlso l.Contains("Half Days: 5\n\nCRM Parent Marketing Information\n"))
        Assert.Contains("CLIPBOARD|BtnCopyEmail|kim.smith@mail.example", output)
        Assert.Contains("CLIPBOARD|BtnCopyPhone|Cell 555 610-2020", output)
        Assert.Contains("CLIPBOARD|BtnCopyAll|" & parent, output)
    End Sub

    ''' <summary>
    ''' The start gates: a missing argument and a database older than 10.3.22088.2 each show their message, and the
    ''' program then ends.
    ''' </summary>
    <Fact>
    Public Sub StartWithAMissingArgumentOrAnOldDatabaseShowsWhyAndEnds()
        Dim output As List(Of String) = RunProgram(ConnectionString, CStr(SupervisorId))
        Assert.Contains(output, Function(l) l.StartsWith("DIALOG|Startup Aborted|") AndAlso l.Contains("Execution Command Parameters missing."))
        Assert.Equal("ENDED", output.Last())

        QueryValue("UPDATE ExtendedProperties SET Value = @p0 WHERE Name = 'VER'", "10.3.22088.1")
        Try
            output = RunProgram(ConnectionString, CStr(SupervisorId), CStr(SchoolId))
        Finally
            QueryValue("UPDATE ExtendedProperties SET Value = @p0 WHERE Name = 'VER'", "10.3.22088.2")
        End Try
        Assert.Contains(output, Function(l) l.StartsWith("DIALOG|Startup Aborted|") AndAlso l.Contains("Your current database version is 10.3.22088.1."))
        Assert.Equal("ENDED", output.Last())
    End Sub

    ''' <summary>
    ''' The rules of the conversion of the CRM's families into the grid: a family whose children are all withdrawn and a
    ''' withdrawn child are left out; a child whose CRM id is stored for this school is flagged imported, one stored for
    ''' another school is not; a missing first or last name becomes "Unknown" and is flagged, and the missing-name note
    ''' shows only while such a child is listed; a guardian without an alternate email is converted too.
    ''' </summary>
    <Fact>
    Public Sub ConversionLeavesOutWithdrawnAndFlagsImportedChildrenAndMissingNames()
        UseDatabase()
        ExternalSystemMapping.UpdatePersonAsEnrolled(SchoolId, ExternalSystemMapping.PersonMappingKey, 1, "88101")
        ExternalSystemMapping.UpdatePersonAsEnrolled(SchoolId + 1, ExternalSystemMapping.PersonMappingKey, 1, "88102")
        Try
            ExternalSystemMapping.PersonsAlreadyImportedList = ExternalSystemMapping.GetPersonsAlreadyEnrolled(SchoolId, ExternalSystemMapping.PersonMappingKey)
        Finally
            QueryValue("DELETE FROM G_ExternalSystemKey WHERE ExternalSystemKeyVal IN (@p0, @p1)", "88101", "88102")
        End Try
        Dim form As FrmWaitListSchoolMaintenance = CType(FormatterServices.GetUninitializedObject(GetType(FrmWaitListSchoolMaintenance)), FrmWaitListSchoolMaintenance)
        GC.SuppressFinalize(form)
        form.lblMissingData = New LabelControl()
        Dim child = Function(id As Integer, first As String, last As String, status As String) String.Format(
            "{{""id"":{0},""first_name"":""{1}"",""last_name"":""{2}"",""gender"":""Female"",""comments"":"""",""system_date"":""2024-06-01T00:00:00"",""status"":{{""id"":1,""values"":{{""value"":""{3}"",""name"":""{3}""}}}}}}", id, first, last, status)
        Dim families = Function(children() As String) JsonConvert.DeserializeObject(Of List(Of CRMPendingExport))("[" & String.Join(",", children.Select(Function(c, i) String.Format(
            "{{""id"":{0},""primary_guardian"":{{""id"":{0},""first_name"":""Pat"",""last_name"":""Gray"",""gender"":""F"",""email"":"""",""alternate_email"":""""}},""children"":[{1}]}}", 99001 + i, c))) & "]")
        Dim convert = Function(crmFamilies As List(Of CRMPendingExport)) CType(GetType(FrmWaitListSchoolMaintenance).GetMethod("ConvertToFamilyDataSet", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {crmFamilies, Nothing, 2}), DataSet).
            Tables("Child").Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r("ChildID"), r("FullName"), r("IsAlreadyImported"), r("IsMissingNameData")))

        Assert.Equal({"88101|Gray, Unknown|1|1", "88102|Unknown, Bo|0|1"}, convert(families({
            child(88101, "", "Gray", "Waitlist") & "," & child(88103, "Tom", "Gray", "Withdrawn"),
            child(99104, "Ann", "Hill", "Withdrawn"),
            child(88102, "Bo", "", "Waitlist")})))
        Assert.True(form.lblMissingData.Visible)
        Assert.Equal({"99105|Hill, Cy|0|0"}, convert(families({child(99105, "Cy", "Hill", "Waitlist")})))
        Assert.False(form.lblMissingData.Visible)
        ' A guardian the CRM sends without an alternate email.
        Dim withoutAlternateEmail = families({child(99106, "Di", "Hill", "Waitlist")})
        withoutAlternateEmail(0).Sponsor.AlternateEmail = Nothing
        Assert.Equal({"99106|Hill, Di|0|0"}, convert(withoutAlternateEmail))
    End Sub

    ''' <summary>Runs StartAndWaitListProgram in a child process with the given arguments; the lines it printed.</summary>
    Private Shared Function RunProgram(ParamArray args() As String) As List(Of String)
        Dim info As New ProcessStartInfo("mono", String.Join(" ", {New Uri(GetType(StartAndWaitListTests).Assembly.CodeBase).LocalPath}.Concat(args).Select(Function(a) """" & a & """"))) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True, .WorkingDirectory = Path.GetDirectoryName(CrmPostsFile)}
        Using child As Process = Process.Start(info)
            Dim output As Threading.Tasks.Task(Of String) = child.StandardOutput.ReadToEndAsync()
            Dim errors As Threading.Tasks.Task(Of String) = child.StandardError.ReadToEndAsync()
            If Not child.WaitForExit(120000) Then child.Kill()
            child.WaitForExit()
            Assert.True(child.ExitCode = 0, output.Result & errors.Result)
            Return output.Result.Split({vbLf}, StringSplitOptions.RemoveEmptyEntries).ToList()
        End Using
    End Function

End Class
