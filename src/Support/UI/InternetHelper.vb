' Sends form-encoded POST requests to an online service and reads the replies as text or bytes.
' Each request carries a user agent built from the running assembly's version and, once a server
' has set one, the cookie kept in a shared field; any later non-empty Set-Cookie header replaces
' it until ClearCookie empties it. A reply whose Err header holds a nonzero code is closed and
' turned into a ZalnevelOnlineException. Callers own every response returned and read it with
' GetResponseBody or GetResponseBytes.
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Text

Namespace Support.UI
Friend NotInheritable Class InternetHelper

    ' group manager cookie
    Private Shared _cookieId As String = Nothing


    Friend Shared Function GetZalnevelOnlineServerAddress() As String
        Return "www.service-host.example"
    End Function

    Friend Shared Function GetZalnevelOnlineUrl() As String
        ' Only the host comes from GetZalnevelOnlineServerAddress; the scheme is always https.
        Return "https://" & GetZalnevelOnlineServerAddress()
    End Function

    ''' <summary>
    ''' The reader is disposed here, but the response object itself is left for the caller to close.
    ''' </summary>
    Friend Shared Function GetResponseBody(ByVal response As HttpWebResponse) As String
        Dim body As String
        Using responseStream As New StreamReader(response.GetResponseStream())
            body = responseStream.ReadToEnd()
            responseStream.Close()
        End Using

        Return body
    End Function

    Friend Shared Function GetResponseBytes(ByVal response As HttpWebResponse) As Byte()
        Using responseStream As Stream = response.GetResponseStream()
            ' ContentLength is -1 when the server sends no length, so Math.Max makes the starting
            ' capacity zero and the stream grows as data arrives.
            Using memStream As New MemoryStream(CType(Math.Max(response.ContentLength, 0L), Integer))
                Dim buffer(32768) As Byte
                Dim bytesRead As Integer
                ' Reading stops when Read returns zero at the end of the stream; each chunk is
                ' copied only up to bytesRead, not the whole buffer.
                Do
                    bytesRead = responseStream.Read(buffer, 0, buffer.Length)
                    If bytesRead <= 0 Then
                        Exit Do
                    End If
                    memStream.Write(buffer, 0, bytesRead)
                Loop

                Return memStream.ToArray()
            End Using
        End Using
    End Function

    Friend Shared Function MakeWebRequest(ByVal requestUrl As String, Optional ByVal timeout As Integer = 30000) As HttpWebResponse
        ' Without form data the request is still a POST, sent with a zero content length.
        Return MakeWebRequest(requestUrl, Nothing, timeout)
    End Function

    Friend Shared Function MakeWebRequest(ByVal requestUrl As String, ByVal formData As Specialized.NameValueCollection, Optional ByVal timeout As Integer = 30000) As HttpWebResponse
        ' This setting is process-wide, so every later request also sends its body without waiting
        ' for a 100-continue reply.
        ServicePointManager.Expect100Continue = False
        Dim request As HttpWebRequest = CType(WebRequest.Create(requestUrl), HttpWebRequest)
        request.ContentType = "application/x-www-form-urlencoded"
        request.KeepAlive = True
        request.Method = "POST"
        ' A Nothing proxy sends the request directly, bypassing any system proxy.
        request.Proxy = Nothing
        request.UserAgent = "Zalnevel_v" & GetProgramVersionDetail()
        request.Timeout = timeout

        ' The stored Set-Cookie text is sent as the Cookie header unchanged, attributes included.
        If Not String.IsNullOrEmpty(_cookieId) Then request.Headers.Add(HttpRequestHeader.Cookie, _cookieId)

        If formData Is Nothing Then
            request.ContentLength = 0
        Else
            Dim postDataString As String = String.Empty
            ' Keys and values are URL-encoded and joined with '&'; e.g. a='x y' and b='1' give
            ' 'a=x+y&b=1&', and the Substring drops the trailing '&'. An empty collection yields
            ' an empty body.
            For Each key As String In formData.AllKeys
                postDataString &= WebUtility.UrlEncode(key) & "=" & WebUtility.UrlEncode(formData(key)) & "&"
            Next
            Dim postData As Byte() = Encoding.UTF8.GetBytes(postDataString.Substring(0, Math.Max(postDataString.Length - 1, 0)))
            ' ContentLength counts UTF-8 bytes, not characters, and has to be set before
            ' GetRequestStream is called.
            request.ContentLength = postData.Length

            Dim requestStream As Stream = request.GetRequestStream()
            requestStream.Write(postData, 0, postData.Length)
            requestStream.Close()
        End If

        ' GetResponse throws a WebException for error status codes, so only replies reaching this
        ' point have their cookie and Err header handled.
        Dim response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
        If Not String.IsNullOrEmpty(response.Headers("Set-Cookie")) Then
            Dim setCookie As String = response.Headers("Set-Cookie")
            _cookieId = setCookie
            ' Only the last comma-separated entry that starts with a name=value pair is kept,
            ' e.g. "a=1,b=2" stores "b=2".
            If setCookie.Contains(",") Then
                Dim cookie As String() = setCookie.Split(New Char() {","c}, StringSplitOptions.RemoveEmptyEntries)
                For i As Integer = cookie.Length - 1 To 0 Step -1
                    If cookie(i).Split(";"c)(0).Contains("=") Then
                        _cookieId = cookie(i)
                        Exit For
                    End If
                Next
            End If
        End If
        ' On a server-reported error the response is closed before rethrowing, because the caller
        ' never receives it.
        Try
            CheckResponseHeaders(response.Headers)
        Catch
            response.Close()
            Throw
        End Try

        Return response
    End Function

    Friend Shared Function GetProgramVersionDetail() As String
        Dim executingAssemVersion As Version = Assembly.GetExecutingAssembly().GetName().Version
        Return String.Format("{0}.{1}.{2}", executingAssemVersion.Major, executingAssemVersion.Minor, executingAssemVersion.Build)
    End Function

    Private Shared Sub CheckResponseHeaders(ByVal headers As WebHeaderCollection)
        Dim errString As String = headers("Err")
        If Not String.IsNullOrEmpty(errString) Then
            ' An absent, empty or "0" Err header counts as success. A non-numeric value throws
            ' FormatException rather than ZalnevelOnlineException.
            Dim errCode As Integer = Integer.Parse(errString)
            If errCode <> 0 Then
                ' ErrMsg may be absent; ProcessErrorCode then falls back to a generic message.
                Dim errMessage As String = headers("ErrMsg")
                Throw New ZalnevelOnlineException(errCode, errMessage)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The next request goes out with no cookie until a server sets a new one.
    ''' </summary>
    Friend Shared Sub ClearCookie()
        _cookieId = Nothing
    End Sub

End Class
End Namespace
