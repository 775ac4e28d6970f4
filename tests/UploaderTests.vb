''' <summary>The upload dialog as LMUploader opens it, the FTP upload, the saved list.</summary>
Public Class UploaderTests
    ''' <summary>
    ''' Builds a connection whose domain is the lowercased name plus ".example", on port 21, with
    ''' user "galleto" and default folder "public_html". For example, "Mine" gives "mine.example",
    ''' which the assertion below expects back.
    ''' </summary>
    Private Shared Function Server(name As String, host As String, password As String, folder As String, type As ConnectionType, created As Date) As DALSATIXHostingServer
        Return New DALSATIXHostingServer(name, name.ToLower() & ".example", host, 21, "galleto", password, folder, "public_html", type, created)
    End Function

    ' Saves the connections as the previous run would have, the first as the default one.
    Private Shared Sub SaveConnections(host As Host, ParamArray servers As DALSATIXHostingServer())
        ' At least one server is needed: servers(0) names the default connection and gives the
        ' remote folder.
        Dim hosting As DALSATIXHosting = host.NewHosting()
        hosting.m_servers.AddRange(servers)
        hosting.m_defaultCon = servers(0).displayName
        hosting.m_remoteFolder = servers(0).folder
        hosting.Save()
    End Sub

    ' Shows the upload dialog, clicks Upload, then Close; gives what the status showed.
    Private Shared Function UploadThenClose(show As Action) As String
        ' Set inside the handler, which runs on the message loop while the dialog is still open,
        ' so the status is read before Close is clicked.
        Dim status As String = ""
        Dim dialogs As New Dialogs()
        dialogs.Handle(Of FormMain2)(
            Sub(f)
                f.butUpload.PerformClick()
                status = f.lblStatus.Text
                ' Upload must leave the dialog open. A failed assertion here is caught by Dialogs
                ' and thrown again from Run.
                Assert.True(f.Visible)
                f.butClose.PerformClick()
            End Sub)
        dialogs.Run(show)
        ' An empty list means no message box appeared during the upload.
        Assert.Empty(dialogs.Messages)
        Return status
    End Function

    <Fact>
    Public Sub SavedConnectionsComeBackInTheNextRun()
        Dim host As New Host()
        ' A filter section is written before saving, and the final assertion checks that saving
        ' connections keeps it.
        File.WriteAllText(host.Ini, "[Filter]" & vbLf & "Active=True" & vbLf)
        Dim mine As DALSATIXHostingServer = Server("Mine", "ftp://ftp.mine.example", "secret", "www", ConnectionType.CUSTOM, New Date(2025, 3, 4, 10, 11, 12))
        mine.port = 2121
        SaveConnections(host, mine, Server("Hosted", "ftp://hosted.example", "", "", ConnectionType.LMSOFTHOSTING, Nothing))
        ' The first server is stored under the key Connection1, and its stored password must
        ' differ from the plain one.
        Assert.NotEqual("secret", Registry.CurrentUser.OpenSubKey("Software\DALSATIX\GALLETO\Connection1").GetValue("password"))

        Dim loaded As DALSATIXHosting = host.NewHosting()
        loaded.LoadAllServers()
        Assert.Equal({"Mine", "Hosted"}, loaded.m_servers.Cast(Of DALSATIXHostingServer).Select(Function(s) s.displayName))
        Dim first As DALSATIXHostingServer = loaded.m_servers(0)
        ' The creation time 10:11:12 is expected to be dropped, so only the date comes back, while
        ' the custom port 2121 survives.
        Assert.Equal(("mine.example", "ftp://ftp.mine.example", 2121, "galleto", "secret", "www", "public_html", ConnectionType.CUSTOM, New Date(2025, 3, 4)),
                     (first.domain, first.host, first.port, first.username, first.password, first.folder, first.defaultFolder, first.type, first.creationDate))
        Assert.Equal(ConnectionType.LMSOFTHOSTING, CType(loaded.m_servers(1), DALSATIXHostingServer).type)
        ' The default connection and its folder come from the first server saved.
        Assert.Equal(("Mine", "www"), (loaded.m_defaultCon, loaded.m_remoteFolder))
        Assert.Contains("Active=True", File.ReadAllText(host.Ini))
    End Sub

    <Fact>
    Public Sub UploadSiteShowsTheStoredFilterAndStoresWhatTheDialogHolds()
        Dim host As New Host()
        File.WriteAllText(host.Ini, "[Filter]" & vbLf & "Active=True" & vbLf & "Date=2025-03-04" & vbLf & "Time=05:06:07" & vbLf)
        ' "Other" comes first, so it is the default, and the combo box must show it selected.
        SaveConnections(host, Server("Other", "ftp://other.example", "", "", ConnectionType.CUSTOM, Nothing), Server("Mine", "ftp://mine.example", "", "www", ConnectionType.CUSTOM, Nothing))
        Dim dialogs As New Dialogs()
        dialogs.Handle(Of FormMain2)(
            Sub(f)
                Assert.Equal(host.Kernel.WebPath, f.txtLocalDir.Text)
                ' The ini's Date and Time values are expected split across the two pickers.
                Assert.Equal(New Date(2025, 3, 4), f.dtDate.Value.Date)
                Assert.Equal(New TimeSpan(5, 6, 7), f.dtTime.Value.TimeOfDay)
                Assert.True(f.chkDatetimeFilter.Checked And f.dtDate.Enabled And f.dtTime.Enabled)
                Assert.Equal("Other", f.ComboBox1.SelectedItem.ToString())
                f.dtDate.Value = New Date(2024, 1, 2)
                f.dtTime.Value = New Date(2024, 1, 2, 22, 23, 24)
                ' Unchecking the filter must disable both pickers.
                f.chkDatetimeFilter.Checked = False
                Assert.False(f.dtDate.Enabled Or f.dtTime.Enabled)
                ' Index 1 is "Mine", whose folder "www" is expected in the ini as RemoteFolder.
                f.ComboBox1.SelectedIndex = 1
                f.butClose.PerformClick()
            End Sub)
        dialogs.Run(Sub() Call New LMUploader().UploadSite(Nothing, host.Kernel, host.Project, True))
        Dim ini As String = File.ReadAllText(host.Ini)
        ' The ini keeps the dates picked even though the filter was turned off.
        For Each line As String In {"Active=False", "Date=2024-01-02", "Time=22:23:24", "DisplayName=Mine", "RemoteFolder=www"}
            Assert.Contains(line, ini)
        Next
    End Sub

    <Fact>
    Public Sub UploadSendsTheChangedFilesUnderTheConnectionsFolder()
        Dim host As New Host()
        Directory.CreateDirectory(Path.Combine(host.Kernel.WebPath, "sub"))
        File.WriteAllText(Path.Combine(host.Kernel.WebPath, "sub", "new.html"), "new")
        File.WriteAllText(Path.Combine(host.Kernel.WebPath, "old.html"), "old")
        ' The 2020 timestamp falls before the 2024-01-01 filter, so only new.html qualifies, which
        ' gives "1 file(s) sent".
        File.SetLastWriteTime(Path.Combine(host.Kernel.WebPath, "old.html"), New Date(2020, 1, 1))
        File.WriteAllText(host.Ini, "[Filter]" & vbLf & "Active=True" & vbLf & "Date=2024-01-01" & vbLf & "Time=00:00:00" & vbLf)
        ' The serial makes the remote folder unique to this test's host.
        Dim folder As String = "up" & host.Serial
        SaveConnections(host, Server("Local", "127.0.0.1", "galleto", folder & "/site", ConnectionType.CUSTOM, Nothing))
        Dim status As String = UploadThenClose(Sub() Call New LMUploader().UploadSite(Nothing, host.Kernel, host.Project, True))
        ' The uploaded tree is checked on disk under the folder that GALLETO_FTP_ROOT names.
        Dim remote As String = Path.Combine(Environment.GetEnvironmentVariable("GALLETO_FTP_ROOT"), folder, "site")
        Assert.Equal("new", File.ReadAllText(Path.Combine(remote, "sub", "new.html")))
        Assert.False(File.Exists(Path.Combine(remote, "old.html")))
        Assert.Contains("1 file(s) sent", status)
    End Sub

    <Fact>
    Public Sub AFailedLoginShowsTheFtpErrorAndSendsNothing()
        Dim host As New Host()
        File.WriteAllText(Path.Combine(host.Kernel.WebPath, "index.html"), "index")
        Dim folder As String = "fail" & host.Serial
        Dim hosting As DALSATIXHosting = host.NewHosting()
        ' A wrong password. The connection is kept only in memory and never saved.
        hosting.m_servers.Add(Server("Local", "ftp://127.0.0.1", "wrong", folder, ConnectionType.CUSTOM, Nothing))
        hosting.m_defaultCon = "Local"
        ' The dialog is built directly rather than through LMUploader, so the local folder is set
        ' by hand.
        Dim dialog As New FormMain2(hosting, host.Kernel.Licence)
        dialog.txtLocalDir.Text = host.Kernel.WebPath
        Dim status As String = UploadThenClose(Sub() dialog.ShowDialog())
        ' 530 is the FTP reply for a login that was not accepted.
        Assert.Contains("(530)", status)
        Assert.Contains("0 file(s) sent", status)
        ' A rejected login must not create the remote folder.
        Assert.False(Directory.Exists(Path.Combine(Environment.GetEnvironmentVariable("GALLETO_FTP_ROOT"), folder)))
    End Sub
End Class
