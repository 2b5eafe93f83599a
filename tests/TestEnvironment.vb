Imports System.IO
Imports TelmeTia.Support

''' <summary>
''' Where the tests find the stand-ins that tests/run.sh starts, and the data they were started with.
''' </summary>
Public Module TestEnvironment

    Public Const CrmUserName As String = "director@sunny-days.example"
    Public Const CrmPassword As String = "Passw0rd!"
    Public Const SupervisorId As Integer = 1
    Public Const TeacherId As Integer = 2
    Public Const SchoolId As Integer = 1

    Public ReadOnly Property ConnectionString As String
        Get
            Return String.Format("Data Source=127.0.0.1,{0};Initial Catalog=TelmeTia;User ID=sa;Password=sa",
                                 If(Environment.GetEnvironmentVariable("TELMETIA_DB_PORT"), "14330"))
        End Get
    End Property

    ''' <summary>What the CRM stand-in has kept of the PUTs and POSTs it was sent.</summary>
    Public ReadOnly Property CrmPostsFile As String
        Get
            Return Path.Combine(If(Environment.GetEnvironmentVariable("TELMETIA_TEST_DIR"), "/tmp/telmetia-test"), "crm.json.posts.json")
        End Get
    End Property

    ''' <summary>Points the program's classes at the database stand-in, as the main form does at start, for the given user, and at the CRM stand-in.</summary>
    Public Sub UseDatabase(Optional ByVal userId As Integer = SupervisorId)
        DatabaseHelper.ConnectionString = ConnectionString
        FrmWaitListSchoolMaintenance._userID = userId
        ' Mono's settings provider does not read the tests' config file, so the CRM stand-in's address is set here.
        Global.TelmeTia.My.MySettings.Default("CrmDataSyncApiBaseUrl") = String.Format("http://127.0.0.1:{0}/api/v3", If(Environment.GetEnvironmentVariable("TELMETIA_CRM_PORT"), "18080"))
    End Sub

    ''' <summary>One value read with a plain query, to check what the program wrote.</summary>
    Public Function QueryValue(ByVal sql As String, ParamArray values() As Object) As Object
        Using connection As New SqlClient.SqlConnection(ConnectionString), command As New SqlClient.SqlCommand(sql, connection)
            For i As Integer = 0 To values.Length - 1
                command.Parameters.AddWithValue("@p" & i, values(i))
            Next
            connection.Open()
            Return command.ExecuteScalar()
        End Using
    End Function

    ''' <summary>Runs a form's own handler or method by name, as its event or the program would.</summary>
    Public Function CallMember(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Return target.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).Invoke(target, args)
    End Function

    ''' <summary>A message box's message (Mono keeps it in its first string field), else the caption.</summary>
    Public Function DialogText(ByVal f As Form) As String
        If f.GetType().Name <> "MessageBoxForm" Then Return f.Text
        Return CStr(f.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).First(Function(x) x.FieldType Is GetType(String)).GetValue(f))
    End Function

    ''' <summary>
    ''' Runs body; each modal dialog it shows is handed to onDialog once per showing, from the dialog's message loop
    ''' (posted by a timer, which Mono does not let tick again while its Tick handler runs).
    ''' </summary>
    Public Function RunWithDialogs(Of T)(ByVal body As Func(Of T), ByVal onDialog As Action(Of Form)) As T
        Dim handled As New HashSet(Of Form)
        Using timer As New Timer With {.Interval = 50}
            AddHandler timer.Tick,
                Sub()
                    For Each dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
                        If dialog.Modal AndAlso dialog.Visible AndAlso handled.Add(dialog) Then
                            AddHandler dialog.VisibleChanged, Sub() handled.Remove(dialog)
                            dialog.BeginInvoke(onDialog, dialog)
                        End If
                    Next
                End Sub
            timer.Start()
            Return body()
        End Using
    End Function

End Module
