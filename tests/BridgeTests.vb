''' <summary>The vendor's bridge, its web solutions and demo hostings; its reply reader.</summary>
Public Class BridgeTests
    ''' <summary>
    ''' Messages are compared against the plug-in assembly's own resource strings, so they match
    ''' what the forms show.
    ''' </summary>
    Private Shared ReadOnly Strings As New Resources.ResourceManager("GALLETO.strings", GetType(FormMain2).Assembly)

    <Fact>
    Public Sub TheLicencesWebSolutionsJoinTheSavedList()
        Dim host As New Host()
        ' Each of the two web solutions is bought for this licence with its creation time in the
        ' bridge's dd-mm-yyyy hh:mm:ss form.
        host.BuyWebSolution("mine.example", "newpass", "public_html", "05-06-2025 10:11:12")
        host.BuyWebSolution("second.example", "pw2", "public_html/second", "31-12-2024 00:00:00")
        Dim saved As DALSATIXHosting = host.NewHosting()
        ' A saved WEBSOLUTION entry for mine.example holds a stale host, port, user and password.
        ' Loading should replace these with the bridge's values while keeping its display name and
        ' folder.
        saved.m_servers.Add(New DALSATIXHostingServer("My site", "mine.example", "ftp://old", 2121, "old", "oldpass", "www", "old", ConnectionType.WEBSOLUTION, Nothing))
        saved.Save()
        Dim hosting As DALSATIXHosting = host.NewHosting()
        hosting.LoadAllServers()
        Dim servers As DALSATIXHostingServer() = hosting.m_servers.Cast(Of DALSATIXHostingServer).ToArray()
        ' The saved entry keeps "My site". The solution that was never saved is listed under its
        ' domain in upper case.
        Assert.Equal({"My site", "SECOND.EXAMPLE"}, servers.Select(Function(s) s.displayName))
        ' The bridge's folder goes into defaultFolder and the saved folder "www" stays. The host
        ' becomes ftp. plus the domain, the port 21, and only the date part of the creation time
        ' is kept.
        Assert.Equal(("www", "ftp.mine.example", 21, "user-mine.example", "newpass", "public_html", New Date(2025, 6, 5)),
                     (servers(0).folder, servers(0).host, servers(0).port, servers(0).username, servers(0).password, servers(0).defaultFolder, servers(0).creationDate))
        Assert.Equal(("second.example", 21, "public_html/second", ConnectionType.WEBSOLUTION, New Date(2024, 12, 31)),
                     (servers(1).domain, servers(1).port, servers(1).folder, servers(1).type, servers(1).creationDate))
        Assert.Equal("", hosting.m_lastError)
    End Sub

    <Fact>
    Public Sub WithoutWebSolutionsOnlyTheSavedOnesAreListedAndTheBridgesMessageKept()
        Dim host As New Host()
        Dim saved As DALSATIXHosting = host.NewHosting()
        ' Only a saved CUSTOM entry exists, and no web solution was bought with this licence.
        saved.m_servers.Add(New DALSATIXHostingServer("Mine", "", "ftp://mine.example", 21, "u", "p", "", "", ConnectionType.CUSTOM, Nothing))
        saved.Save()
        Dim hosting As DALSATIXHosting = host.NewHosting()
        hosting.LoadAllServers()
        Assert.Equal("Mine", hosting.m_servers.Cast(Of DALSATIXHostingServer).Single().displayName)
        ' The bridge's refusal is kept in m_lastError, while the saved list still loads.
        Assert.Equal("No web solution was bought with this licence.", hosting.m_lastError)
    End Sub

    ' FormDemoWiz's request: the messages it shows.
    Private Shared Function RequestDemo(host As Host, email As String, subdomain As String, times As Integer) As List(Of String)
        Dim dialogs As New Dialogs()
        dialogs.Handle(Of FormDemoWiz)(
            Sub(w)
                w.txtFirstName.Text = "Ann"
                w.txtLastName.Text = "Émile"
                w.txtEmail.Text = email
                w.txtSubDomain.Text = subdomain
                ' Clicking times times asks for the same subdomain again. Each click records one
                ' message, the second of which is the bridge's "already taken".
                For i As Integer = 1 To times
                    w.butRequestCode.PerformClick()
                Next
                ' Cancel closes the wizard so that ShowDialog returns and the messages can be
                ' read.
                w.butCancel.PerformClick()
            End Sub)
        dialogs.Run(Sub() Call New FormDemoWiz(host.Project).ShowDialog())
        Return dialogs.Messages
    End Function

    Private Shared Function MailedCode(email As String) As String
        Dim mailbox As String = File.ReadAllText(Path.Combine(Environment.GetEnvironmentVariable("GALLETO_BRIDGE_DATA"), "mailbox.txt"))
        ' The first To/Subject/Code block for this address supplies the code. If none matches,
        ' Groups(1).Value is "".
        Return Text.RegularExpressions.Regex.Match(mailbox, "To: " & Text.RegularExpressions.Regex.Escape(email) & "\nSubject: [^\n]*\nCode: (\w+)").Groups(1).Value
    End Function

    <Fact>
    Public Sub ARequestMailsACodeAndASubdomainIsGivenOnce()
        Dim host As New Host()
        ' The prefix "d", unlike "a" in the next test, keeps the two tests' subdomains apart when
        ' they share the bridge's requests.txt.
        Dim subdomain As String = "d" & host.Serial.ToLower()
        Dim messages As List(Of String) = RequestDemo(host, subdomain & "@mail.example", subdomain, 2)
        Assert.NotEqual("", MailedCode(subdomain & "@mail.example"))
        Assert.Equal(Strings.GetString("RES_DOMAIN_SUCCESS"), messages(0))
        ' On failure, the error resource is followed by two line breaks and then the bridge's own
        ' message.
        Assert.Equal(Strings.GetString("RES_DOMAIN_ERROR") & vbCrLf & vbCrLf & "The subdomain " & subdomain & " is already taken.", messages(1))
        Assert.Equal(2, messages.Count)
        ' With an empty e-mail and a fresh subdomain, the request fails on the e-mail before the
        ' subdomain is checked.
        Assert.Contains("An e-mail address is needed.", RequestDemo(host, "", "x" & subdomain, 1).Single())
    End Sub

    <Fact>
    Public Sub TheMailedCodeActivatesTheDemoHostingAndAWrongCodeShowsTheMessage()
        Dim host As New Host()
        Dim subdomain As String = "a" & host.Serial.ToLower()
        RequestDemo(host, subdomain & "@mail.example", subdomain, 1)
        Dim code As String = MailedCode(subdomain & "@mail.example")
        Dim server As DALSATIXHostingServer = Nothing
        Dim dialogs As New Dialogs()
        dialogs.Handle(Of FormDemoWiz)(
            Sub(w)
                ' Three OK clicks in turn: an empty code gives RES_MUSTENTERCODE, and a wrong code
                ' shows the bridge's message and leaves the wizard open. The right code, typed in
                ' upper case, still matches, because the code is a lowercase hex Guid slice and
                ' the bridge lowercases what it receives.
                w.ButOK.PerformClick()
                w.txtCode.Text = "wrong"
                w.ButOK.PerformClick()
                Assert.True(w.Visible)
                w.txtCode.Text = code.ToUpper()
                w.ButOK.PerformClick()
            End Sub)
        Dim result As DialogResult
        Dim wizard As New FormDemoWiz(host.Project)
        dialogs.Run(Sub() result = wizard.ShowDialog())
        Assert.Equal({Strings.GetString("RES_MUSTENTERCODE"), "This code is not valid."}, dialogs.Messages)
        Assert.Equal(DialogResult.OK, result)
        server = wizard.m_server
        ' The domain is the subdomain plus ".webhost.example". Host, user and password are the
        ' bridge's GALLETO_FTP defaults, and the folder is demo/<subdomain>. The creation date is
        ' today with the time dropped.
        Assert.Equal((subdomain & ".webhost.example", ConnectionType.TRIAL, "127.0.0.1", 21, "galleto", "galleto", "demo/" & subdomain, Date.Today),
                     (server.domain, server.type, server.host, server.port, server.username, server.password, server.folder, server.creationDate))

        ' OK on the demo type without Check takes the demo server the code fetches.
        Dim edited As New DALSATIXHostingServer("Old demo", "old.webhost.example", "ftp://old.example", 2121, "old", "oldpass", "www", "www", ConnectionType.TRIAL, New Date(2020, 1, 1))
        dialogs = New Dialogs()
        dialogs.Handle(Of FormConnection)(
            Sub(c)
                ' The same code is typed into the editor for a TRIAL entry.
                c.txtCode.Text = code
                c.ButOK.PerformClick()
            End Sub, ConnectionTests.Filled)
        dialogs.Run(Sub() result = New FormConnection(edited, host.Project, False, host.NewHosting()).ShowDialog())
        Assert.Equal(DialogResult.OK, result)
        ' The fetched values overwrite the old ones. The bridge's folder goes into defaultFolder.
        Assert.Equal((subdomain & ".webhost.example", "127.0.0.1", 21, "galleto", "galleto", "demo/" & subdomain, Date.Today),
                     (edited.domain, edited.host, edited.port, edited.username, edited.password, edited.defaultFolder, edited.creationDate))

        Dim wrong As DALSATIXHosting = host.NewHosting()
        ' An unknown code adds no server and keeps the bridge's message.
        wrong.FetchDemoHosting("nosuchcode")
        Assert.Empty(wrong.m_servers)
        Assert.Equal("This code is not valid.", wrong.m_lastError)
    End Sub

    <Fact>
    Public Sub TheReplyReaderTrimsLinesAndFindsWholeQuotedTags()
        ' The line breaks are mixed. The message line has spaces before its trailing comma, and a
        ' comma inside its value.
        Dim reply As New StringArray("{" & vbLf & "  ""success"": false," & vbCrLf & "  ""message"": ""Taken, sorry"" ," & vbLf & "}")
        Assert.Equal(4, reply.Count)
        Assert.Equal("""success"": false", reply(1))
        Assert.Equal(2, reply.LocateTag("message"))
        ' A tag only matches when it is quoted whole, so "succ" does not find "success".
        Assert.Equal(-1, reply.LocateTag("succ"))
        Assert.Equal(-1, reply.LocateTag("username"))
        Assert.Equal("Taken, sorry", reply.ParseValue(reply(2)))
        ' An unquoted value such as false comes back as its bare text.
        Assert.Equal("false", reply.ParseValue(reply(1)))
    End Sub
End Class
