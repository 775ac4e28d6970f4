''' <summary>The connection editor, the import dialog, the vendor's pages.</summary>
Public Class ConnectionTests
    Private Shared ReadOnly Strings As New Resources.ResourceManager("GALLETO.strings", GetType(FormMain2).Assembly)

    ' FormConnection fills itself when first activated.
    Friend Shared ReadOnly Filled As Func(Of FormConnection, Boolean) = Function(c) c.ComboBox1.SelectedIndex >= 0

    <Fact>
    Public Sub NewAndEditInTheUploadDialogPutTheFieldsIntoTheList()
        Dim host As New Host()
        ' With this flag set, the Default button gives the folder "public_html/mobile", as the
        ' first assertion expects.
        host.Kernel.isjQueryMobileVersion = True
        Dim hosting As DALSATIXHosting = host.NewHosting()
        Dim opened As Integer = 0
        Dim dialogs As New Dialogs()
        dialogs.Handle(Of FormConnection)(
            Sub(c)
                opened += 1
                If opened = 1 Then
                    ' Index 3 is CUSTOM in ConnectionType's combo order.
                    c.ComboBox1.SelectedIndex = 3
                    c.txtDisplayName.Text = "Custom"
                    c.txtDomain.Text = "ftp.example"
                    c.txtHost.Text = "ftp://ftp.example"
                    ' The port "abc" is not a number. It ends as 21, and no message is shown, as
                    ' the final Assert.Empty confirms.
                    c.txtPort.Text = "abc"
                    c.txtUsername.Text = "me"
                    c.txtPassword.Text = "pw"
                    c.txtRemoteDir.Text = "elsewhere"
                    ' Default replaces the typed remote folder "elsewhere".
                    c.butDefault.PerformClick()
                Else
                    c.ComboBox1.SelectedIndex = 1
                    c.txtDomain.Text = "Hosted.example"
                    c.txtPort.Text = "2121"
                End If
                c.ButOK.PerformClick()
            End Sub, Filled)
        dialogs.Handle(Of FormMain2)(
            Sub(f)
                f.butNew.PerformClick()
                ' New adds the entry and selects it.
                Dim added As DALSATIXHostingServer = f.ComboBox1.SelectedItem
                Assert.Equal(("Custom", "ftp.example", "ftp://ftp.example", 21, "me", "pw", "public_html/mobile", ConnectionType.CUSTOM),
                             (added.displayName, added.domain, added.host, added.port, added.username, added.password, added.folder, added.type))
                f.butEdit.PerformClick()
                ' Edit changes the same object in place, so the list still holds one entry.
                Assert.Same(added, f.ComboBox1.SelectedItem)
                Assert.Equal(("ftp://hosted.example", 2121, ConnectionType.LMSOFTHOSTING), (added.host, added.port, added.type))
                Assert.Equal(1, f.ComboBox1.Items.Count)
                f.butClose.PerformClick()
            End Sub)
        dialogs.Run(Sub() Call New FormMain2(hosting, host.Kernel.Licence).ShowDialog())
        Assert.Equal(2, opened)
        Assert.Empty(dialogs.Messages)
    End Sub

    <Fact>
    Public Sub AStopShowsItsMessageAndLeavesTheDialogOpenAndTheServerUnchanged()
        Dim host As New Host()
        Dim hosting As DALSATIXHosting = host.NewHosting()
        ' An existing entry lets the name check fail. "TAKEN" is caught as well, so names are
        ' compared without regard to case.
        hosting.m_servers.Add(New DALSATIXHostingServer("Taken", "", "ftp://taken.example", 21, "u", "", "", "", ConnectionType.CUSTOM, Nothing))
        Dim server As New DALSATIXHostingServer("Mine", "mine.example", "ftp://mine.example", 21, "u", "p", "www", "www", ConnectionType.CUSTOM, Nothing)
        Dim result As DialogResult
        Dim dialogs As New Dialogs()
        dialogs.Handle(Of FormConnection)(
            Sub(c)
                For Each stop_ As Action In {Sub() c.txtDisplayName.Text = "", Sub() c.txtDisplayName.Text = "TAKEN",
                                             Sub() c.ComboBox1.SelectedIndex = 0, Sub() c.txtDomain.Text = "", Sub() c.txtHost.Text = "ftp://",
                                             Sub() c.txtUsername.Text = ""}
                    c.txtDisplayName.Text = "Renamed"
                    c.ComboBox1.SelectedIndex = 3
                    c.txtDomain.Text = "mine.example"
                    c.txtHost.Text = "ftp://mine.example"
                    c.txtUsername.Text = "u"
                    stop_()
                    c.ButOK.PerformClick()
                    Assert.True(c.Visible)
                    Assert.Equal(DialogResult.None, c.DialogResult)
                Next
                ' Quit gives Cancel. Since neither the refused OK clicks nor Quit write back, the
                ' server keeps "Mine" and its host.
                c.ButQuit.PerformClick()
            End Sub, Filled)
        dialogs.Run(Sub() result = New FormConnection(server, host.Project, False, hosting).ShowDialog())
        Assert.Equal(DialogResult.Cancel, result)
        ' The messages come in the same order as the rules broken above.
        Assert.Equal({"RES_NEEDDISPLAYNAME", "RES_CONALREADYEXISTS", "RES_MUSTBUYWEBSOL", "RES_PROVIDEDOMAIN", "RES_PROVIDEHOST", "RES_PROVIDEUSERNAME"}.Select(Function(k) Strings.GetString(k)), dialogs.Messages)
        Assert.Equal(("Mine", "ftp://mine.example"), (server.displayName, server.host))
    End Sub

    <Fact>
    Public Sub TheExpiryIsTheCreationPlus90DaysForADemoAnd365ForTheOthers()
        Dim host As New Host()
        For Each type As ConnectionType In {ConnectionType.TRIAL, ConnectionType.WEBSOLUTION, ConnectionType.LMSOFTHOSTING}
            ' The creation is 15:00 on 1 January 2025.
            Dim server As New DALSATIXHostingServer("Plan", "plan.example", "ftp://plan.example", 21, "u", "p", "", "", type, New Date(2025, 1, 1, 15, 0, 0))
            Dim shown As String = ""
            Dim dialogs As New Dialogs()
            dialogs.Handle(Of FormConnection)(
                Sub(c)
                    shown = If(type = ConnectionType.TRIAL, c.lblExpirationDemo.Text, c.lblExpirationWS.Text)
                    c.Close()
                End Sub, Filled)
            dialogs.Run(Sub() Call New FormConnection(server, host.Project, False, host.NewHosting()).ShowDialog())
            ' A demo adds 90 days, and 2025-01-01 plus 90 days is 2025-04-01. The other types add
            ' 365 days, giving 2026-01-01. The label shows a long date with no time.
            Assert.Equal(If(type = ConnectionType.TRIAL, New Date(2025, 4, 1), New Date(2026, 1, 1)).ToLongDateString(), shown)
        Next
    End Sub

    <Fact>
    Public Sub ImportListsTheOtherToolsConnectionsAndTheChosenRowFillsTheEditor()
        Dim host As New Host()
        host.Project.FTPaddress = "ftp://project.example"
        host.Project.FTPuser = "puser"
        Using key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\DalsaTix\FTPCoyDirConfiguration")
            key.SetValue("Server", "ftp.copydir.example")
            key.SetValue("Login", "cuser")
        End Using
        Dim crypto As New LMWebCreatorKernelRes10.Crypto(LMWebCreatorKernelRes10.Crypto.Providers.DefaultProvider)
        ' SaveSetting writes under HKCU\Software\VB and VBA Program Settings\<app>\<section>. Each
        ' password is encrypted with the key string that the editor must decrypt with, since
        ' "spass2" is expected back.
        SaveSetting("DALSATIX FTP Site Manager", "Connections", "count", "2")
        For i As Integer = 1 To 2
            SaveSetting("DALSATIX FTP Site Manager", "Connections\Connection" & i, "EntryName", "Site" & i)
            SaveSetting("DALSATIX FTP Site Manager", "Connections\Connection" & i, "HostName", "ftp.site" & i & ".example")
            SaveSetting("DALSATIX FTP Site Manager", "Connections\Connection" & i, "Port", "2" & i)
            SaveSetting("DALSATIX FTP Site Manager", "Connections\Connection" & i, "Username", "suser" & i)
            SaveSetting("DALSATIX FTP Site Manager", "Connections\Connection" & i, "Password", crypto.Encrypt("spass" & i, "DalsaTix.GalleTo.Globals"))
            SaveSetting("DALSATIX FTP Site Manager", "Connections\Connection" & i, "RemoteDir", "sdir" & i)
        Next
        ' The Finally block removes both registry areas even when an assertion fails.
        Try
            Dim rows As String() = Nothing
            Dim fields As String() = Nothing
            Dim dialogs As New Dialogs()
            dialogs.Handle(Of FormImportedConnections)(
                Sub(f)
                    rows = f.ListView1.Items.Cast(Of ListViewItem).Select(Function(r) r.Text & " " & r.SubItems(1).Text).ToArray()
                    ' Row 3 is the second FTP Site Manager entry. It follows FTPCopyDir, the
                    ' project's own FTP settings and Site1, the order the first assertion below
                    ' checks.
                    f.ListView1.Items(3).Selected = True
                    f.ButOK.PerformClick()
                End Sub)
            dialogs.Handle(Of FormConnection)(
                Sub(c)
                    c.butImport.PerformClick()
                    fields = {c.txtDisplayName.Text, c.txtHost.Text, c.txtPort.Text, c.txtUsername.Text, c.txtPassword.Text, c.txtRemoteDir.Text}
                    c.Close()
                End Sub, Filled)
            Dim server As New DALSATIXHostingServer("", "", "ftp://", 21, "", "", "", "", ConnectionType.CUSTOM, Nothing)
            dialogs.Run(Sub() Call New FormConnection(server, host.Project, True, host.NewHosting()).ShowDialog())
            Assert.Equal({"FTPCopyDir ftp.copydir.example", "FTP Site Uploader ftp://project.example", "FTP Site Manager ftp.site1.example", "FTP Site Manager ftp.site2.example"}, rows)
            ' The port "22" comes from "2" and the index 2.
            Assert.Equal({"Site2", "ftp.site2.example", "22", "suser2", "spass2", "sdir2"}, fields)
        Finally
            Registry.CurrentUser.DeleteSubKeyTree("Software\DalsaTix\FTPCoyDirConfiguration", False)
            DeleteSetting("DALSATIX FTP Site Manager")
        End Try
    End Sub

    <Fact>
    Public Sub TheBuyButtonOpensTheWebSolutionPage()
        Dim host As New Host()
        Dim log As String = Path.Combine(host.Folder, "browser.log")
        ' The page opening is expected to write the address to this log file, which the test reads
        ' back.
        Environment.SetEnvironmentVariable("GALLETO_BROWSER_LOG", log)
        Dim dialogs As New Dialogs()
        dialogs.Handle(Of FormConnection)(
            Sub(c)
                c.butBuyNow.PerformClick()
                c.Close()
            End Sub, Filled)
        Dim server As New DALSATIXHostingServer("", "", "ftp://", 21, "", "", "", "", ConnectionType.WEBSOLUTION, Nothing)
        dialogs.Run(Sub() Call New FormConnection(server, host.Project, False, host.NewHosting()).ShowDialog())
        ' The test waits up to 100 tries of 100 ms, about 10 seconds, because the log may only
        ' appear after the dialog has closed.
        For i As Integer = 1 To 100
            If File.Exists(log) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal(Strings.GetString("WEBSOLUTIONURL"), File.ReadAllText(log).Trim())
    End Sub
End Class
