' Stand-in for the CRM's REST API: an HttpListener on 127.0.0.1 serving the /api/v3 calls of CRMSyncService from a JSON data file.
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Text.RegularExpressions
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' Usage: CrmApi.exe port data.json. The data file is read once and never rewritten. Completed
''' exports are kept in memory, and every accepted PUT and POST is appended to data.json.posts.json
''' as {method, path, body}; that file is emptied at start.
''' </summary>
Public Module Program

    Private Const _BasePath As String = "/api/v3"

    Private _Data As JObject
    Private _Token As String
    Private _PostsFile As String
    Private ReadOnly _Posts As New JArray()
    ' Completed exports, keyed by family id and by "familyId/childId", holding the body that was sent.
    Private ReadOnly _CompletedFamilies As New Dictionary(Of String, JToken)
    Private ReadOnly _CompletedChildren As New Dictionary(Of String, JToken)

    Public Function Main(args() As String) As Integer
        Dim port As Integer

        If args.Length < 2 OrElse Not Integer.TryParse(args(0), port) Then
            Console.Error.WriteLine("Usage: mono CrmApi.exe <port> <data.json>")
            Return 2
        End If

        Dim dataFile As String = Path.GetFullPath(args(1))

        Try
            _Data = TryCast(ParseJson(File.ReadAllText(dataFile)), JObject)

            If _Data Is Nothing Then
                Throw New InvalidDataException("the file does not hold a JSON object")
            End If
        Catch ex As Exception
            Console.Error.WriteLine("Cannot read data file {0}: {1}", dataFile, ex.Message)
            Return 1
        End Try

        _Token = CStr(_Data.SelectToken("auth.login_response.token"))
        _PostsFile = dataFile & ".posts.json"
        File.WriteAllText(_PostsFile, "[]")

        Dim listener As New HttpListener()
        listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", port))
        listener.Start()
        Console.WriteLine("CRM stand-in listening on http://127.0.0.1:{0}{1} (data: {2})", port, _BasePath, dataFile)

        ' One request at a time, so the in-memory state needs no locking.
        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim status As Integer

            Try
                status = Handle(context)
            Catch ex As Exception
                status = 500
                Try
                    Send(context, 500, ErrorBody(ex.Message))
                Catch
                    ' the client has gone away
                End Try
            End Try

            Console.WriteLine("{0} {1} -> {2}", context.Request.HttpMethod, context.Request.Url.PathAndQuery, status)
        Loop
    End Function

    ''' <summary>
    ''' Answers one request and returns the status code sent.
    ''' </summary>
    Private Function Handle(context As HttpListenerContext) As Integer
        Dim request As HttpListenerRequest = context.Request
        Dim fullPath As String = request.Url.AbsolutePath.TrimEnd("/"c)
        Dim body As String = String.Empty

        If request.HasEntityBody Then
            Using reader As New StreamReader(request.InputStream, Encoding.UTF8)
                body = reader.ReadToEnd()
            End Using
        End If

        If Not fullPath.StartsWith(_BasePath & "/", StringComparison.Ordinal) Then
            Return Send(context, 404, ErrorBody("Not found"))
        End If

        ' For example "GET /centers" or "PUT /families/9001/complete-export".
        Dim route As String = request.HttpMethod.ToUpperInvariant() & " " & fullPath.Substring(_BasePath.Length)
        Dim m As Match = Nothing

        If route = "POST /login" Then
            Dim login As JObject = TryCast(ParseJson(body), JObject)
            Dim accept As JToken = _Data.SelectToken("auth.accept")

            If login Is Nothing OrElse accept Is Nothing OrElse String.IsNullOrEmpty(_Token) OrElse
               CStr(login("username")) <> CStr(accept("username")) OrElse CStr(login("password")) <> CStr(accept("password")) Then
                Return Send(context, 401, ErrorBody("Invalid user name or password"))
            End If

            Return Send(context, 200, _Data.SelectToken("auth.login_response"))
        End If

        If request.Headers("Authorization") <> "Bearer " & _Token Then
            Return Send(context, 401, ErrorBody("Unauthorized"))
        End If

        If IsRoute(route, "^GET /integrations/zalnevel/info/([^/]+)$", m) Then
            Return SendItem(context, _Data("integration_info")?(m.Groups(1).Value))

        ElseIf IsRoute(route, "^GET /centers$", m) Then
            Return SendPage(context, List("centers"))

        ElseIf IsRoute(route, "^GET /families/pending-exports$", m) Then
            Return SendPage(context, PendingFamilies(If(request.QueryString("org_id"), String.Empty)))

        ElseIf IsRoute(route, "^GET /enrollments/(\d+)$", m) Then
            Return SendItem(context, FindById(List("enrollments"), m.Groups(1).Value))

        ElseIf IsRoute(route, "^GET /enrollments$", m) Then
            Dim centerIds As String = request.QueryString("center_ids")
            Dim enrollments As JArray = List("enrollments")

            If Not String.IsNullOrEmpty(centerIds) Then
                Dim ids As String() = centerIds.Split(","c)
                enrollments = New JArray(enrollments.Where(Function(e) ids.Contains(CStr(e.SelectToken("center.id")))))
            End If

            Return SendPage(context, enrollments)

        ElseIf IsRoute(route, "^GET /statuses$", m) Then
            Return SendPage(context, List("statuses"))

        ElseIf IsRoute(route, "^GET /statuses/(\d+)$", m) Then
            Return SendItem(context, FindById(List("statuses"), m.Groups(1).Value))

        ElseIf IsRoute(route, "^GET /types/reasons/statuses/(\d+)$", m) Then
            ' A status without reasons is a 404, which the client reads as "has no reasons".
            Dim reasons As JArray = TryCast(_Data("reasons_by_status")?(m.Groups(1).Value), JArray)

            If reasons Is Nothing OrElse reasons.Count = 0 Then
                Return Send(context, 404, ErrorBody("No reasons for this status"))
            End If

            Return SendPage(context, reasons)

        ElseIf IsRoute(route, "^PUT /families/(\d+)/complete-export$", m) Then
            If FindFamily(m.Groups(1).Value) Is Nothing Then
                Return Send(context, 404, ErrorBody("Family not found"))
            End If

            Return Keep(context, fullPath, body, _CompletedFamilies, m.Groups(1).Value)

        ElseIf IsRoute(route, "^PUT /families/(\d+)/children/(\d+)/complete-export$", m) Then
            Dim family As JToken = FindFamily(m.Groups(1).Value)

            If family Is Nothing OrElse FindById(TryCast(family("children"), JArray), m.Groups(2).Value) Is Nothing Then
                Return Send(context, 404, ErrorBody("Child not found in this family"))
            End If

            Return Keep(context, fullPath, body, _CompletedChildren, m.Groups(1).Value & "/" & m.Groups(2).Value)

        ElseIf IsRoute(route, "^POST /integrations/zalnevel/updates(/centers)?$", m) Then
            Return Keep(context, fullPath, body, Nothing, Nothing)

        ElseIf IsRoute(route, "^POST /integrations/zalnevel/updates/centers/(\d+)/classrooms$", m) Then
            If FindById(List("centers"), m.Groups(1).Value) Is Nothing Then
                Return Send(context, 404, ErrorBody("Center not found"))
            End If

            Return Keep(context, fullPath, body, Nothing, Nothing)

        ElseIf IsRoute(route, "^POST /integrations/zalnevel/updates/statuses/(\d+)$", m) Then
            If FindById(List("statuses"), m.Groups(1).Value) Is Nothing Then
                Return Send(context, 404, ErrorBody("Status not found"))
            End If

            Return Keep(context, fullPath, body, Nothing, Nothing)
        End If

        Return Send(context, 404, ErrorBody("Not found"))
    End Function

#Region "Data"

    ''' <summary>
    ''' The families of one organization that are still pending: completed children are left
    ''' out, and so are completed families that have no other children left.
    ''' </summary>
    Private Function PendingFamilies(orgId As String) As JArray
        Dim result As New JArray()
        Dim families As JArray = TryCast(_Data("pending_exports_by_org")?(orgId), JArray)

        If families Is Nothing Then
            Return result
        End If

        For Each family As JToken In families
            Dim familyId As String = CStr(family("id"))

            Dim copy As JToken = family.DeepClone()
            Dim children As JArray = TryCast(copy("children"), JArray)

            If children IsNot Nothing Then
                For Each child As JToken In children.ToList()
                    If _CompletedChildren.ContainsKey(familyId & "/" & CStr(child("id"))) Then
                        child.Remove()
                    End If
                Next
            End If

            ' A family whose guardian was exported stays pending while some of its children are not.
            If Not _CompletedFamilies.ContainsKey(familyId) OrElse (children IsNot Nothing AndAlso children.Count > 0) Then
                result.Add(copy)
            End If
        Next

        Return result
    End Function

    ''' <summary>
    ''' A family of any organization, completed or not.
    ''' </summary>
    Private Function FindFamily(familyId As String) As JToken
        Dim byOrg As JObject = TryCast(_Data("pending_exports_by_org"), JObject)

        If byOrg Is Nothing Then
            Return Nothing
        End If

        For Each org As JProperty In byOrg.Properties()
            Dim family As JToken = FindById(TryCast(org.Value, JArray), familyId)

            If family IsNot Nothing Then
                Return family
            End If
        Next

        Return Nothing
    End Function

    Private Function FindById(items As JArray, id As String) As JToken
        If items Is Nothing Then
            Return Nothing
        End If

        Return items.FirstOrDefault(Function(item) CStr(item("id")) = id)
    End Function

    Private Function List(name As String) As JArray
        Return If(TryCast(_Data(name), JArray), New JArray())
    End Function

    ''' <summary>
    ''' Dates stay as the text they were written in, in both the data file and posted bodies.
    ''' </summary>
    Private Function ParseJson(text As String) As JToken
        Try
            Using reader As New JsonTextReader(New StringReader(text))
                reader.DateParseHandling = DateParseHandling.None
                Return JToken.ReadFrom(reader)
            End Using
        Catch ex As JsonException
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Accepts a JSON body for a PUT or POST: remembers it under key when a store is given,
    ''' records it in the posts file and answers 200.
    ''' </summary>
    Private Function Keep(context As HttpListenerContext, fullPath As String, body As String, store As Dictionary(Of String, JToken), key As String) As Integer
        Dim content As JToken = ParseJson(body)

        If content Is Nothing OrElse content.Type <> JTokenType.Object Then
            Return Send(context, 400, ErrorBody("The body must be a JSON object"))
        End If

        If store IsNot Nothing Then
            store(key) = content
        End If

        _Posts.Add(New JObject(New JProperty("method", context.Request.HttpMethod.ToUpperInvariant()), New JProperty("path", fullPath), New JProperty("body", content)))
        File.WriteAllText(_PostsFile, _Posts.ToString(Formatting.Indented))

        Return Send(context, 200, New JObject())
    End Function

#End Region

#Region "Responses"

    Private Function IsRoute(route As String, pattern As String, ByRef m As Match) As Boolean
        m = Regex.Match(route, pattern)
        Return m.Success
    End Function

    Private Function SendItem(context As HttpListenerContext, item As JToken) As Integer
        If item Is Nothing OrElse item.Type = JTokenType.Null Then
            Return Send(context, 404, ErrorBody("Not found"))
        End If

        Return Send(context, 200, item)
    End Function

    ''' <summary>
    ''' One page of a list, chosen by offset and limit; X-Total-Count is the size of the whole list.
    ''' </summary>
    Private Function SendPage(context As HttpListenerContext, items As JArray) As Integer
        Dim offset As Integer = QueryInt(context.Request, "offset", 0)
        Dim limit As Integer = QueryInt(context.Request, "limit", items.Count)

        context.Response.AddHeader("X-Total-Count", items.Count.ToString())

        Return Send(context, 200, New JArray(items.Skip(offset).Take(limit)))
    End Function

    Private Function QueryInt(request As HttpListenerRequest, name As String, defaultValue As Integer) As Integer
        Dim value As Integer

        If Integer.TryParse(request.QueryString(name), value) AndAlso value >= 0 Then
            Return value
        End If

        Return defaultValue
    End Function

    Private Function ErrorBody(message As String) As JObject
        Return New JObject(New JProperty("error", message))
    End Function

    Private Function Send(context As HttpListenerContext, status As Integer, content As JToken) As Integer
        Dim bytes() As Byte = Encoding.UTF8.GetBytes(content.ToString(Formatting.None))
        Dim response As HttpListenerResponse = context.Response

        response.StatusCode = status
        response.ContentType = "application/json; charset=utf-8"
        response.ContentLength64 = bytes.Length
        response.OutputStream.Write(bytes, 0, bytes.Length)
        response.Close()

        Return status
    End Function

#End Region

End Module
