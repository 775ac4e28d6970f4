' STAND-IN for the vendor's bridge server, which is not here: a small HTTP server on loopback.
' It listens on GALLETO_BRIDGE_URL (default http://127.0.0.1:8765) and keeps its files in
' GALLETO_BRIDGE_DATA (default the current folder):
'   websolutions.txt  bought web solutions, written by tests only: serial, key, domain, username,
'                     password, host, folder, created (dd-mm-yyyy hh:mm:ss), tab-separated
'   requests.txt      the demo hostings asked for: code, subdomain, e-mail, created
'   mailbox.txt       the stand-in for the e-mail that carries a demo code
' The demo hostings it hands out are on the FTP server named by GALLETO_FTP_HOST,
' GALLETO_FTP_USER and GALLETO_FTP_PASSWORD.
' Replies are JSON written one key per line, as the plug-in's line reader expects.
Module BridgeServer
    Private m_data As String

    Sub Main()
        Dim url As String = If(Environment.GetEnvironmentVariable("GALLETO_BRIDGE_URL"), "http://127.0.0.1:8765")
        m_data = If(Environment.GetEnvironmentVariable("GALLETO_BRIDGE_DATA"), Directory.GetCurrentDirectory())
        Dim listener As New HttpListener()
        listener.Prefixes.Add(url.TrimEnd("/"c) & "/")
        listener.Start()
        Console.WriteLine("Bridge stand-in listening on " & url)
        While True
            Dim context As HttpListenerContext = listener.GetContext()
            Dim reply As String
            Try
                reply = Answer(context.Request)
            Catch ex As Exception
                reply = Json(context.Request, False, Nothing, ex.Message)
            End Try
            Dim bytes As Byte() = Text.Encoding.UTF8.GetBytes(reply)
            context.Response.ContentType = "application/json"
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        End While
    End Sub

    Private Function Answer(request As HttpListenerRequest) As String
        Dim parts As String() = request.Url.AbsolutePath.Trim("/"c).Split("/"c)
        Dim route As String = String.Join("/", parts, 0, Math.Min(3, parts.Length))
        If route = "bridge/wc/getAccountWebsites" AndAlso parts.Length = 6 Then
            Dim sites As New List(Of String())
            For Each fields As String() In ReadRecords("websolutions.txt")
                If fields(0) = parts(4) AndAlso fields(1) = parts(5) Then sites.Add(fields)
            Next
            If sites.Count = 0 Then Return Json(request, False, Nothing, "No web solution was bought with this licence.")
            Dim objects As New List(Of KeyValuePair(Of String, String()))
            For Each f As String() In sites
                objects.Add(New KeyValuePair(Of String, String())(f(2), {"username", f(3), "password", f(4), "host", f(5), "folder", f(6), "created_date", f(7)}))
            Next
            Return Json(request, True, objects, Nothing)
        ElseIf route = "bridge/wcdemo/requesthostingtrial" AndAlso request.HttpMethod = "POST" Then
            Dim info As New Dictionary(Of String, String)
            Using reader As New StreamReader(request.InputStream)
                For Each pair As String In reader.ReadToEnd().Split("&"c)
                    Dim eq As Integer = pair.IndexOf("="c)
                    If eq > 0 Then info(Uri.UnescapeDataString(pair.Substring(0, eq))) = Uri.UnescapeDataString(pair.Substring(eq + 1).Replace("+", " "))
                Next
            End Using
            Dim email As String = If(info.ContainsKey("info[email]"), info("info[email]").Trim(), "")
            Dim subdomain As String = If(info.ContainsKey("info[subdomain]"), info("info[subdomain]").Trim().ToLower(), "")
            If email = "" Then Return Json(request, False, Nothing, "An e-mail address is needed.")
            If subdomain = "" Then Return Json(request, False, Nothing, "A subdomain is needed.")
            For Each fields As String() In ReadRecords("requests.txt")
                If fields(1) = subdomain Then Return Json(request, False, Nothing, "The subdomain " & subdomain & " is already taken.")
            Next
            Dim code As String = Guid.NewGuid().ToString("N").Substring(0, 10)
            Dim created As String = DateTime.Now.ToString("dd-MM-yyyy HH:mm:ss")
            File.AppendAllText(Path.Combine(m_data, "requests.txt"), String.Join(vbTab, code, subdomain, email, created) & vbLf)
            File.AppendAllText(Path.Combine(m_data, "mailbox.txt"), "To: " & email & vbLf & "Subject: Your demo hosting code" & vbLf & "Code: " & code & vbLf & vbLf)
            Return Json(request, True, Nothing, Nothing)
        ElseIf route = "bridge/wcdemo/activatehostingtrial" AndAlso parts.Length = 5 Then
            For Each fields As String() In ReadRecords("requests.txt")
                If fields(0) = parts(4).ToLower() Then
                    Dim ftpHost As String = If(Environment.GetEnvironmentVariable("GALLETO_FTP_HOST"), "127.0.0.1")
                    Dim values As String() = {"subdomain", fields(1), "username", If(Environment.GetEnvironmentVariable("GALLETO_FTP_USER"), "galleto"),
                        "password", If(Environment.GetEnvironmentVariable("GALLETO_FTP_PASSWORD"), "galleto"), "host", ftpHost,
                        "folder", "demo/" & fields(1), "created_date", fields(3)}
                    Return Json(request, True, {New KeyValuePair(Of String, String())(fields(1), values)}, Nothing)
                End If
            Next
            Return Json(request, False, Nothing, "This code is not valid.")
        End If
        Return Json(request, False, Nothing, "Unknown request.")
    End Function

    Private Function ReadRecords(name As String) As List(Of String())
        Dim records As New List(Of String())
        Dim file As String = Path.Combine(m_data, name)
        If IO.File.Exists(file) Then
            For Each line As String In IO.File.ReadAllLines(file)
                If line.Trim() <> "" Then records.Add(line.Split(ControlChars.Tab))
            Next
        End If
        Return records
    End Function

    ' One key per line; ": {" ends the line that opens an object.
    Private Function Json(request As HttpListenerRequest, success As Boolean, objects As IEnumerable(Of KeyValuePair(Of String, String())), message As String) As String
        Dim lines As New List(Of String) From {"{", "    ""dalsatix.request"": {", "        ""method"": " & Quote(request.HttpMethod) & ",",
            "        ""path"": " & Quote(request.Url.AbsolutePath), "    },", "    ""success"": " & If(success, "true", "false")}
        If message IsNot Nothing Then
            lines(lines.Count - 1) &= ","
            lines.Add("    ""message"": " & Quote(message))
        End If
        If objects IsNot Nothing Then
            For Each obj As KeyValuePair(Of String, String()) In objects
                lines(lines.Count - 1) &= ","
                lines.Add("    " & Quote(obj.Key) & ": {")
                For i As Integer = 0 To obj.Value.Length - 1 Step 2
                    lines.Add("        " & Quote(obj.Value(i)) & ": " & Quote(obj.Value(i + 1)) & If(i + 2 < obj.Value.Length, ",", ""))
                Next
                lines.Add("    }")
            Next
        End If
        lines.Add("}")
        Return String.Join(vbLf, lines) & vbLf
    End Function

    Private Function Quote(value As String) As String
        Dim sb As New Text.StringBuilder("""")
        For Each c As Char In value
            If c = """"c OrElse c = "\"c OrElse c = "/"c Then
                sb.Append("\"c).Append(c)
            ElseIf AscW(c) > 126 OrElse AscW(c) < 32 Then
                sb.Append("\u").Append(AscW(c).ToString("x4"))
            Else
                sb.Append(c)
            End If
        Next
        Return sb.Append(""""c).ToString()
    End Function
End Module
