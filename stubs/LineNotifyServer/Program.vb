' Stand-in for the LINE Notify service, which no machine here can reach. It listens on loopback and
' takes POST /api/notify as the real service does: a Bearer token, then a form-urlencoded or a
' multipart/form-data body. Each accepted notification is printed as one line of its decoded fields.
'
' Usage: LineNotifyServer.exe <port> <access token>
Imports System.Text.RegularExpressions

Module Program
    Private ReadOnly Latin1 As Encoding = Encoding.GetEncoding(28591)

    Sub Main(args As String())
        Dim listener As New HttpListener()
        listener.Prefixes.Add("http://127.0.0.1:" & args(0) & "/")
        listener.Start()
        Console.WriteLine("LINE Notify stand-in on http://127.0.0.1:" & args(0) & "/api/notify")
        Do
            Dim context = listener.GetContext()
            Try
                Answer(context, args(1))
            Catch ex As Exception
                Console.Error.WriteLine(ex.Message)
            End Try
        Loop
    End Sub

    Private Sub Answer(context As HttpListenerContext, token As String)
        Dim request = context.Request
        Dim body As Byte()
        Using buffer As New IO.MemoryStream()
            request.InputStream.CopyTo(buffer)
            body = buffer.ToArray()
        End Using
        If request.HttpMethod <> "POST" OrElse request.Url.AbsolutePath <> "/api/notify" Then
            Reply(context, 404, "Not found")
        ElseIf request.Headers("Authorization") <> "Bearer " & token Then
            Reply(context, 401, "Invalid access token")
        Else
            Dim fields As New List(Of String)
            Dim message As String = Nothing
            Dim boundary = Regex.Match(If(request.ContentType, ""), "multipart/form-data;\s*boundary=""?([^"";]+)")
            For Each field In If(boundary.Success, MultipartFields(body, boundary.Groups(1).Value), UrlEncodedFields(body))
                If field.Key = "message" Then message = field.Value
                fields.Add(field.Key & "=" & field.Value.Replace("\", "\\").Replace(vbCr, "\r").Replace(vbLf, "\n"))
            Next
            If String.IsNullOrEmpty(message) Then
                Reply(context, 400, "message: must not be empty")
            Else
                Console.WriteLine("notify " & String.Join(" ", fields))
                Reply(context, 200, "ok")
            End If
        End If
    End Sub

    Private Function UrlEncodedFields(body As Byte()) As IEnumerable(Of KeyValuePair(Of String, String))
        Return Encoding.UTF8.GetString(body).Split("&"c).Where(Function(pair) pair.Length > 0).Select(
            Function(pair)
                Dim parts = pair.Split({"="c}, 2)
                Return New KeyValuePair(Of String, String)(WebUtility.UrlDecode(parts(0)), WebUtility.UrlDecode(If(parts.Length > 1, parts(1), "")))
            End Function)
    End Function

    ''' <summary>Each part's text, or for a file its name and byte count.</summary>
    Private Iterator Function MultipartFields(body As Byte(), boundary As String) As IEnumerable(Of KeyValuePair(Of String, String))
        ' Latin-1 keeps one character a byte, so the parts' bytes come back unchanged.
        Dim parts = Latin1.GetString(body).Split({"--" & boundary}, StringSplitOptions.None)
        For Each part In parts.Skip(1)
            If part.StartsWith("--") Then Exit For
            Dim headerEnd = part.IndexOf(vbCrLf & vbCrLf)
            Dim headers = part.Substring(0, headerEnd)
            Dim content = part.Substring(headerEnd + 4)
            If content.EndsWith(vbCrLf) Then content = content.Substring(0, content.Length - 2)
            Dim name = Regex.Match(headers, "name=""?([^"";\r\n]+)").Groups(1).Value
            Dim fileName = Regex.Match(headers, "filename=""?([^"";\r\n]+)")
            If fileName.Success Then
                Yield New KeyValuePair(Of String, String)(name, fileName.Groups(1).Value & " (" & content.Length & " bytes)")
            Else
                Yield New KeyValuePair(Of String, String)(name, Encoding.UTF8.GetString(Latin1.GetBytes(content)))
            End If
        Next
    End Function

    Private Sub Reply(context As HttpListenerContext, status As Integer, message As String)
        ' The reply has the real service's status and message JSON, but none of the X-RateLimit
        ' headers that LINE Notify adds.
        Dim json = Encoding.UTF8.GetBytes("{""status"":" & status & ",""message"":""" & message & """}")
        context.Response.StatusCode = status
        context.Response.ContentType = "application/json;charset=UTF-8"
        context.Response.OutputStream.Write(json, 0, json.Length)
        context.Response.Close()
    End Sub
End Module
