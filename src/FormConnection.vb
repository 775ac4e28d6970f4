' Windows Forms dialog that edits one hosting connection, picked by combo box as one of four
' connection types. On its first activation it copies m_server into the controls and sizes itself.
' A change of combo index shows or hides panels and resizes the form again. Import, code check and
' code request replace m_server with another object, while the web-solution fetch copies values
' into the current one. OK validates the fields, writes them back into m_server and sets
' DialogResult, so the caller reads the result from the public m_server, which may no longer be
' the object it passed in.
Imports LMHypKernelWrp10
Imports LMWebCreatorKernelRes10
Imports LMHypAppWRP10

Public Class FormConnection

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start(m_resman.GetString("LMSOFTHOSTINGURL"))
    End Sub

    ''' <summary>
    ''' Public so the caller can read the edited or replaced connection after the dialog closes.
    ''' </summary>
    Public m_server As DALSATIXHostingServer = Nothing
    Private m_resman As New Resources.ResourceManager("GALLETO.strings", Me.GetType.Assembly)
    Private m_proj As CLMProject
    ''' <summary>
    ''' Ensures FillControls runs on the first Activated event only, so returning to the form does
    ''' not overwrite the user's edits.
    ''' </summary>
    Private m_activated As Boolean = False
    Private m_hosting As DALSATIXHosting
    ''' <summary>
    ''' Keeps the reference passed to the constructor, so the duplicate-name check can still skip it
    ''' after m_server has been replaced.
    ''' </summary>
    Private m_edited As DALSATIXHostingServer

    Sub New(ByVal serv As DALSATIXHostingServer, ByVal proj As CLMProject, ByVal enableImport As Boolean, ByVal hosting As DALSATIXHosting)
        InitializeComponent()
        m_hosting = hosting
        m_server = serv
        m_edited = serv
        m_proj = proj
        ' Only a starting height; ResizeForContents sets the real client height on first
        ' activation and on every combo change.
        Me.Height = 415
        If enableImport Then
            butImport.Visible = True
        End If
    End Sub

    Private Sub FillControls()
        If m_server Is Nothing Then
            Exit Sub
        End If
        txtDisplayName.Text = m_server.displayName
        txtDomain.Text = m_server.domain
        txtHost.Text = m_server.host
        txtPassword.Text = m_server.password
        ' For the connection named as the hosting's default, the remote folder comes from the
        ' hosting object rather than the server entry.
        If m_server.displayName = m_hosting.m_defaultCon Then
            txtRemoteDir.Text = m_hosting.m_remoteFolder
        Else
            txtRemoteDir.Text = m_server.folder
        End If
        txtUsername.Text = m_server.username
        txtPort.Text = m_server.port.ToString
        lblDomainWS.Text = m_server.domain
        lblDomainDemo.Text = m_server.domain
        ' This index order must match the chain that maps the index back to a type in ButOK_Click.
        ' Setting SelectedIndex raises SelectedIndexChanged, which updates panel visibility.
        Select Case m_server.type
            Case ConnectionType.WEBSOLUTION
                ComboBox1.SelectedIndex = 0
            Case ConnectionType.LMSOFTHOSTING
                ComboBox1.SelectedIndex = 1
            Case ConnectionType.TRIAL
                ComboBox1.SelectedIndex = 2
            Case ConnectionType.CUSTOM
                ComboBox1.SelectedIndex = 3
        End Select
        ' Year 1 is the year of a default DateTime, so it is treated as "no creation date":
        ' expiration shows the not-available text, and the domain labels do too when the domain is
        ' empty.
        If m_server.creationDate.Year = 1 Then
            lblExpirationWS.Text = m_resman.GetString("RES_NA")
            lblExpirationDemo.Text = m_resman.GetString("RES_NA")
            If m_server.domain = "" Then
                lblDomainWS.Text = m_resman.GetString("RES_NA")
                lblDomainDemo.Text = m_resman.GetString("RES_NA")
            End If
        Else
            ' Rebuilding from year, month and day drops the time of day. A trial created on day D
            ' shows D + 90 days, and any other type shows D + 365 days.
            Dim dt As New DateTime(m_server.creationDate.Year, m_server.creationDate.Month, m_server.creationDate.Day)
            Dim ts As TimeSpan
            If m_server.type = ConnectionType.TRIAL Then
                ts = New TimeSpan(90, 0, 0, 0)
                dt = dt.Add(ts)
            Else
                ts = New TimeSpan(365, 0, 0, 0)
                dt = dt.Add(ts)
            End If
            lblExpirationWS.Text = dt.ToLongDateString
            lblExpirationDemo.Text = dt.ToLongDateString
        End If
    End Sub

    Private Sub ButOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButOK.Click
        If txtDisplayName.Text = "" Then
            MsgBox(m_resman.GetString("RES_NEEDDISPLAYNAME"))
            Exit Sub
        End If
        ' The name check ignores case and skips the entry being edited by reference, also after
        ' an import or fetch replaced m_server.
        For Each s As DALSATIXHostingServer In m_hosting.m_servers
            ' The entry being edited, matched by reference, is skipped so that saving it unchanged
            ' does not count as a duplicate of itself.
            If s Is m_server Or s Is m_edited Then
            Else
                If s.displayName.ToUpper = txtDisplayName.Text.ToUpper Then
                    MsgBox(m_resman.GetString("RES_CONALREADYEXISTS"))
                    Exit Sub
                End If
            End If
        Next
        ' Index 0 is accepted only when m_server already has a creation date, which Button2_Click
        ' fills in from the fetched web solutions.
        If ComboBox1.SelectedIndex = 0 And m_server.creationDate.Year = 1 Then
            MsgBox(m_resman.GetString("RES_MUSTBUYWEBSOL"))
            Exit Sub
        End If
        If txtDomain.Text = "" Then
            MsgBox(m_resman.GetString("RES_PROVIDEDOMAIN"))
            Exit Sub
        End If
        ' The code is checked again on OK, and the demo server it returns fills the fields.
        If ComboBox1.SelectedIndex = 2 Then
            'Verify the code is good
            If txtCode.Text = "" Then
                MsgBox("You must enter the code you got my email for this demo hosting plan", MsgBoxStyle.Exclamation, m_resman.GetString("RES_ERROR"))
                Exit Sub
            End If
            ' Uses a separate hosting object with empty serial and key, so m_hosting's server list
            ' is not touched. The code must yield exactly one server, or its last error is shown.
            Dim hosting As New DALSATIXHosting("", "", m_proj)
            hosting.FetchDemoHosting(txtCode.Text)
            If hosting.m_servers.Count <> 1 Then
                MsgBox(hosting.m_lastError, MsgBoxStyle.Exclamation, m_resman.GetString("RES_ERROR"))
                Exit Sub
            End If
            Dim demo As DALSATIXHostingServer = CType(hosting.m_servers(0), DALSATIXHostingServer)
            txtDomain.Text = demo.domain
            txtHost.Text = demo.host
            txtPort.Text = demo.port.ToString
            txtUsername.Text = demo.username
            txtPassword.Text = demo.password
            ' Only these two fields go straight into m_server. The others travel through the text
            ' boxes and are written back below, after the remaining checks pass.
            m_server.defaultFolder = demo.defaultFolder
            m_server.creationDate = demo.creationDate
        End If
        If ComboBox1.SelectedIndex = 1 Then
            Dim sLower As String = txtDomain.Text.ToLower
            Dim ind As Integer = sLower.IndexOf("http://")
            If ind <> -1 Then
                txtHost.Text = sLower.Replace("http://", "ftp://")
            Else
                txtHost.Text = "ftp://" + sLower
            End If
        End If
        If txtHost.Text = "" Or txtHost.Text = "ftp://" Then
            MsgBox(m_resman.GetString("RES_PROVIDEHOST"))
            Exit Sub
        End If
        If txtUsername.Text = "" Then
            MsgBox(m_resman.GetString("RES_PROVIDEUSERNAME"))
            Exit Sub
        End If
        ' m_server is written only after every check passes. An earlier Exit Sub leaves it
        ' unchanged, apart from the demo folder and creation date copied above.
        m_server.displayName = txtDisplayName.Text
        m_server.domain = txtDomain.Text
        m_server.host = txtHost.Text
        m_server.password = txtPassword.Text
        m_server.folder = txtRemoteDir.Text
        m_server.username = txtUsername.Text

        If ComboBox1.SelectedIndex = 0 Then
            m_server.type = ConnectionType.WEBSOLUTION
        Else
            If ComboBox1.SelectedIndex = 1 Then
                m_server.type = ConnectionType.LMSOFTHOSTING
            Else
                If ComboBox1.SelectedIndex = 2 Then
                    m_server.type = ConnectionType.TRIAL
                Else
                    m_server.type = ConnectionType.CUSTOM
                End If
            End If
        End If
        ' Integer.TryParse sets port to 0 when parsing fails. Text such as "abc" therefore gives
        ' 0, which falls back to 21, and an explicit "0" also becomes 21.
        Dim port As Integer = 21
        Integer.TryParse(txtPort.Text, port)
        If port <> 0 Then
            m_server.port = port
        Else
            m_server.port = 21
        End If
        ' Setting DialogResult closes the modal dialog and reports OK to the caller of ShowDialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' The height is the sum of the visible panels. The header, FTP config, display name, folder
    ''' and bottom panels always count, and the code panel is added together with the demo panel.
    ''' </summary>
    Private Sub ResizeForContents()
        Dim s As Integer = PanelHeader.Height
        If PanelHosting.Visible Then
            s += PanelHosting.Height
        End If
        If PanelWebSolution.Visible Then
            s += PanelWebSolution.Height
        End If
        If panDemo.Visible Then
            s += panDemo.Height
            s += panCode.Height
        End If
        s += PanelFTPConfig.Height
        s += panDisplayName.Height
        If PanelDomain.Visible Then
            s += PanelDomain.Height
        End If
        If PanelHost.Visible Then
            s += PanelHost.Height
        End If
        If PanelUserPass.Visible Then
            s += PanelUserPass.Height
        End If
        s += PanelFolder.Height
        s += PanelBottom.Height
        Me.ClientSize = New Size(Me.ClientSize.Width, s)
    End Sub

    Private Sub FormConnection_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If m_activated Then
            Exit Sub
        End If
        FillControls()

        ResizeForContents()
        m_activated = True
    End Sub

    Private Sub butDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDefault.Click
        ' Restores the folder that the fetched or imported server entry supplies as its default.
        txtRemoteDir.Text = m_server.defaultFolder
    End Sub

    ''' <summary>
    ''' Fetches the web solutions licensed to this project's serial and activation key, then copies
    ''' each one whose domain exactly equals m_server's domain into m_server in place, keeping the
    ''' same object. If several match, the last one's values remain. If none match, a refresh
    ''' message is shown.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim k As CLMKernel = Nothing
        m_proj.GetKernel(k)
        Dim l As CLMLicence = LMWebCreatorKernelRes10.VBHelpers.GetLicence(k)
        Dim hosting As New DALSATIXHosting(l.GetSerialNumber(), l.GetActivationKey(), m_proj)
        hosting.FetchWebSolutions()
        Dim found As Boolean = False
        For Each s As DALSATIXHostingServer In hosting.m_servers
            If s.domain = m_server.domain Then
                found = True
                Me.m_server.host = s.host
                Me.m_server.port = s.port
                Me.m_server.username = s.username
                Me.m_server.password = s.password
                Me.m_server.defaultFolder = s.defaultFolder
                Me.m_server.creationDate = s.creationDate
                FillControls()
            End If
        Next
        If Not found Then
            MsgBox(m_resman.GetString("RES_REFRESHWEBSOL"))
        End If
    End Sub

    Private Sub butBuyNow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butBuyNow.Click
        OpenPage(m_resman.GetString("WEBSOLUTIONURL"))
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs)
        System.Diagnostics.Process.Start(m_resman.GetString("WEBSOLUTIONURL"))
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        OpenPage(m_resman.GetString("LMSOFTHOSTINGURL"))
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        OpenPage(m_resman.GetString("LMSOFTHOSTINGURL"))
    End Sub

    Private Sub butImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butImport.Click
        Dim k As CLMKernel = Nothing
        m_proj.GetKernel(k)
        ' The import dialog is opened only when its list has items; otherwise a message is shown
        ' and the form is disposed at once.
        Dim f As New FormImportedConnections(m_proj, k)
        If f.ListView1.Items.Count = 0 Then
            MsgBox(m_resman.GetString("RES_NOIMPORTS"))
            f.Dispose()
            Exit Sub
        End If
        Dim res As DialogResult = f.ShowDialog
        If res = Windows.Forms.DialogResult.OK Then
            ' On OK, the first selected item's Tag becomes m_server, and the controls are refilled
            ' from it.
            m_server = CType(f.ListView1.SelectedItems(0).Tag, DALSATIXHostingServer)
            FillControls()
        End If
        f.Dispose()
    End Sub

    Private Sub butCheck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCheck.Click
        ' Unlike the OK path, a successful check replaces m_server with the returned demo server,
        ' so every field, including type and creation date, comes from it.
        Dim hosting As New DALSATIXHosting("", "", m_proj)
        hosting.FetchDemoHosting(txtCode.Text)
        If hosting.m_servers.Count <> 1 Then
            MsgBox(hosting.m_lastError, MsgBoxStyle.Exclamation, m_resman.GetString("RES_ERROR"))
            Exit Sub
        End If
        m_server = CType(hosting.m_servers(0), DALSATIXHostingServer)
        FillControls()
    End Sub

    Private Sub butRequestCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRequestCode.Click
        ' A demo server produced by the wizard replaces m_server on OK. The wizard form is
        ' disposed either way.
        Dim f As New FormDemoWiz(m_proj)
        Dim res As DialogResult = f.ShowDialog
        If res = Windows.Forms.DialogResult.OK Then
            m_server = f.m_server
            FillControls()
        End If
        f.Dispose()
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Index 0 shows the web-solution panel, 1 the hosting panel with domain and user fields, 2
        ' the demo and code panels, and 3 the domain, host and user fields. Only index 3 shows the
        ' host box, because index 1 derives the host from the domain on OK.
        PanelWebSolution.Visible = ComboBox1.SelectedIndex = 0
        PanelHosting.Visible = ComboBox1.SelectedIndex = 1
        panDemo.Visible = ComboBox1.SelectedIndex = 2
        panCode.Visible = ComboBox1.SelectedIndex = 2
        PanelFTPConfig.Visible = True
        PanelDomain.Visible = ComboBox1.SelectedIndex = 1 Or ComboBox1.SelectedIndex = 3
        PanelHost.Visible = ComboBox1.SelectedIndex = 3
        PanelUserPass.Visible = ComboBox1.SelectedIndex = 1 Or ComboBox1.SelectedIndex = 3
        PanelFolder.Visible = True
        Me.ResizeForContents()
    End Sub
End Class
