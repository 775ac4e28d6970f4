' Lets the user pick an FTP connection and send a local web folder to it, and keeps the list of
' connections between runs. LMUploader.UploadSiteInternal builds a DALSATIXHosting from the
' licence, loads its servers, and shows FormMain2 with the date filter read from galleto.ini.
' After the dialog closes it writes back the filter, the chosen connection and, through Save, the
' whole server list. FormMain2 changes the shared m_servers list in place while FormConnection
' edits an entry. Its Upload button walks the local folder, creating each remote folder once
' before sending the files under it. DALSATIXHosting fills m_servers from stored settings and from
' the web bridge replies, merging accounts it already holds by domain.
Imports System.Net
Imports System.IO
Imports System.Text.RegularExpressions
Imports Microsoft.Win32
Imports System.Threading

''' <summary>
''' The upload dialog: the local folder, the connections, the date filter; Upload sends the folder's
''' files by FTP to the selected connection.
''' </summary>
Public Class FormMain2
    ''' <summary>
    ''' Public because UploadSiteInternal reads m_defaultCon and calls Save through it after the
    ''' dialog closes; the list changes made here are what Save later persists.
    ''' </summary>
    Public m_hosting As DALSATIXHosting
    Private m_licence As LMHypAppWRP10.CLMLicence
    ''' <summary>
    ''' Supplies the localized message shown when Upload is pressed with no connection selected.
    ''' </summary>
    Private m_resman As New Resources.ResourceManager("GALLETO.strings", GetType(FormMain2).Assembly)

    Public Sub New(hosting As DALSATIXHosting, licence As LMHypAppWRP10.CLMLicence)
        InitializeComponent()
        m_hosting = hosting
        m_licence = licence
        ' Passing Nothing makes the combo preselect the entry whose display name equals
        ' m_defaultCon as it stands after loading.
        FillServers(Nothing)
    End Sub

    ''' <summary>Lists m_hosting.m_servers and selects the given one, or else the default connection.</summary>
    Private Sub FillServers(selected As DALSATIXHostingServer)
        ComboBox1.Items.Clear()
        For Each server As DALSATIXHostingServer In m_hosting.m_servers
            ComboBox1.Items.Add(server)
            ' A reference match selects the object just returned by the edit dialog. Without one,
            ' display names are compared; if several match, the last one wins because each match
            ' reassigns SelectedItem. If none match, nothing is selected and Upload refuses to
            ' run.
            If server Is selected OrElse (selected Is Nothing AndAlso server.displayName = m_hosting.m_defaultCon) Then
                ComboBox1.SelectedItem = server
            End If
        Next
    End Sub

    Private Sub chkDatetimeFilter_CheckedChanged(sender As Object, e As EventArgs) Handles chkDatetimeFilter.CheckedChanged
        ' The pickers can only be changed while the filter is on; Upload ignores their values when
        ' the box is unchecked.
        dtDate.Enabled = chkDatetimeFilter.Checked
        dtTime.Enabled = chkDatetimeFilter.Checked
    End Sub

    Private Sub butNew_Click(sender As Object, e As EventArgs) Handles butNew.Click
        Dim folder As String = m_hosting.GetDefaultRemoteFolder()
        EditServer(New DALSATIXHostingServer("", "", "ftp://", 21, "", "", folder, folder, ConnectionType.WEBSOLUTION, Date.MinValue), Nothing)
    End Sub

    Private Sub butEdit_Click(sender As Object, e As EventArgs) Handles butEdit.Click
        If ComboBox1.SelectedItem IsNot Nothing Then
            ' The selected object is both the dialog's input and the entry to replace, so
            ' EditServer can find its slot even if the dialog returns a different object.
            EditServer(ComboBox1.SelectedItem, ComboBox1.SelectedItem)
        End If
    End Sub

    ''' <summary>After OK the dialog's server takes the place of the edited one, or is added.</summary>
    Private Sub EditServer(server As DALSATIXHostingServer, edited As DALSATIXHostingServer)
        Using dlg As New FormConnection(server, m_hosting.m_proj, True, m_hosting)
            If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
            ' DALSATIXHostingServer does not override Equals, so IndexOf finds the entry by
            ' reference; Nothing gives -1 and leads to an append.
            Dim index As Integer = m_hosting.m_servers.IndexOf(edited)
            If index >= 0 Then
                m_hosting.m_servers(index) = dlg.m_server
            Else
                m_hosting.m_servers.Add(dlg.m_server)
            End If
            ' Rebuilding the combo shows a changed display name and selects the edited entry.
            FillServers(dlg.m_server)
        End Using
    End Sub

    Private Sub butUpload_Click(sender As Object, e As EventArgs) Handles butUpload.Click
        Dim server As DALSATIXHostingServer = ComboBox1.SelectedItem
        If server Is Nothing Then
            MsgBox(m_resman.GetString("RES_SELECT1CON"))
            Return
        End If
        ' Joins the day from dtDate with the time of day from dtTime; a day at midnight plus
        ' 14:30:00 gives that day at 14:30.
        Dim since As DateTime = dtDate.Value.Date + dtTime.Value.TimeOfDay
        Dim host As String = server.host.Trim().TrimEnd("/"c)
        If Not host.ToLower().StartsWith("ftp://") Then host = "ftp://" & host
        Dim root As String = host & ":" & server.port
        ' A full path makes the Substring below cut off exactly the folder prefix and leave the
        ' path relative to it.
        Dim localDir As String = Path.GetFullPath(txtLocalDir.Text)
        ' Remote folder URLs already requested during this click, so each folder is created only
        ' once even when many files share it.
        Dim made As New HashSet(Of String)
        Dim sent As Integer = 0
        Try
            ' Lists every file in all subfolders before the first send; a missing folder raises an
            ' IOException, which the handler below reports.
            For Each localFile As String In Directory.GetFiles(localDir, "*", SearchOption.AllDirectories)
                ' Files written before the filter moment are skipped; a file written exactly at
                ' that moment is still sent.
                If chkDatetimeFilter.Checked AndAlso File.GetLastWriteTime(localFile) < since Then Continue For
                ' Builds the remote path as folder segments plus a file name. With folder
                ' "public_html/mobile", local folder C:\site and file C:\site\img\a.png, the
                ' joined text "public_html/mobile//img/a.png" splits into public_html, mobile, img
                ' and a.png. Dropping empty entries absorbs doubled or missing slashes.
                Dim parts As String() = (server.folder.Trim("/"c) & "/" & localFile.Substring(localDir.Length).Replace(Path.DirectorySeparatorChar, "/"c)).Split(New Char() {"/"c}, StringSplitOptions.RemoveEmptyEntries)
                Dim remote As String = root
                ' Every segment but the last is a folder; a file at the root with an empty folder
                ' leaves this loop empty.
                For i As Integer = 0 To parts.Length - 2
                    remote &= "/" & parts(i)
                    If made.Add(remote) Then MakeFtpDirectory(remote, server)
                Next
                ' The last segment is the file name, appended to the deepest folder URL.
                Dim request As FtpWebRequest = CreateFtpRequest(remote & "/" & parts(parts.Length - 1), server, WebRequestMethods.Ftp.UploadFile)
                Using stream As Stream = request.GetRequestStream()
                    ' The whole file is read into memory and written in one call.
                    Dim data As Byte() = File.ReadAllBytes(localFile)
                    stream.Write(data, 0, data.Length)
                End Using
                ' Getting the response completes the transfer and turns an FTP error into a
                ' WebException; closing it releases the connection.
                request.GetResponse().Close()
                sent += 1
                lblStatus.Text = String.Format("{0} file(s) sent", sent)
                ' Lets the status label repaint while the loop runs on the UI thread.
                Application.DoEvents()
            Next
            ' Reached only when every listed file has been handled.
            lblStatus.Text = String.Format("Done: {0} file(s) sent", sent)
        Catch ex As Exception When TypeOf ex Is WebException OrElse TypeOf ex Is IOException
            ' The first failure ends the whole run; the count reports the files sent before it.
            ' Exceptions of other types are not caught here.
            lblStatus.Text = String.Format("{0} file(s) sent. Error: {1}", sent, ex.Message)
        End Try
    End Sub

    Private Function CreateFtpRequest(url As String, server As DALSATIXHostingServer, method As String) As FtpWebRequest
        ' The cast holds because butUpload_Click always gives the URL an ftp scheme.
        Dim request As FtpWebRequest = CType(WebRequest.Create(url), FtpWebRequest)
        request.Method = method
        request.Credentials = New NetworkCredential(server.username, server.password)
        ' Each operation fails with a WebException after 10 seconds without completion.
        request.Timeout = 10000
        Return request
    End Function

    ''' <summary>Makes a remote folder; one that is there already is no error.</summary>
    Private Sub MakeFtpDirectory(url As String, server As DALSATIXHostingServer)
        Try
            ' Only an FTP 550 reply is absorbed, as servers send it for a folder that already
            ' exists. Any other failure reaches butUpload_Click and stops the upload.
            CreateFtpRequest(url, server, WebRequestMethods.Ftp.MakeDirectory).GetResponse().Close()
        Catch ex As WebException When TypeOf ex.Response Is FtpWebResponse AndAlso
            CType(ex.Response, FtpWebResponse).StatusCode = FtpStatusCode.ActionNotTakenFileUnavailable
        End Try
    End Sub
End Class

''' <summary>
''' One connection entry as it is shown in the combo, edited and stored in the registry.
''' </summary>
Public Class DALSATIXHostingServer
    Public displayName As String
    Public domain As String
    Public host As String
    Public port As Integer
    Public username As String
    Public password As String
    Public folder As String
    Public defaultFolder As String
    Public type As ConnectionType
    ''' <summary>
    ''' Constructors passed Nothing store Date.MinValue here; Save keeps only the date part.
    ''' </summary>
    Public creationDate As DateTime

    Public Sub New(p_displayName As String, p_domain As String, p_host As String, p_port As Integer, p_username As String, p_password As String, p_folder As String, p_defaultFolder As String, p_type As ConnectionType, p_creation As DateTime)
        displayName = p_displayName
        domain = p_domain
        host = p_host
        port = p_port
        username = p_username
        password = p_password
        folder = p_folder
        defaultFolder = p_defaultFolder
        type = p_type
        creationDate = p_creation
    End Sub

    ''' <summary>
    ''' The combo box shows this text for each entry.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return displayName
    End Function
End Class

Partial Public Class DALSATIXHosting
    Public m_lastError As String = ""
    ''' <summary>
    ''' Holds DALSATIXHostingServer objects; FormMain2 adds and replaces entries in this same list.
    ''' </summary>
    Public m_servers As ArrayList = New ArrayList
    Public g_crypto As LMWebCreatorKernelRes10.Crypto = New LMWebCreatorKernelRes10.Crypto(LMWebCreatorKernelRes10.Crypto.Providers.DefaultProvider)
    ''' <summary>
    ''' Display name of the connection to preselect; Save trims it and writes it to galleto.ini.
    ''' </summary>
    Public m_defaultCon As String = ""
    Public m_remoteFolder As String = ""

    Dim m_serial As String
    Dim m_key As String
    Public m_proj As LMHypAppWRP10.CLMProject


    Public Sub New(serial As String, key As String, proj As LMHypAppWRP10.CLMProject)
        m_serial = serial
        m_key = key
        m_proj = proj
    End Sub

    Sub LoadAllServers()
        ' A fresh list avoids duplicates on reload. Load runs first so FetchWebSolutions can
        ' update matching stored accounts instead of adding them again.
        m_servers = New ArrayList
        Load()
        FetchWebSolutions()
    End Sub

    Public Sub Save()
        ' Nothing is written without a list or a project, since the ini path comes from the
        ' project's kernel.
        If m_servers Is Nothing Then Return
        If m_proj Is Nothing Then Return
        If m_defaultCon Is Nothing Then
            m_defaultCon = ""
        End If
        Dim rKey As RegistryKey
        ' Opens the key, creating it if needed; entries are stored as numbered subkeys from
        ' Connection1, in list order, with count giving how many.
        rKey = Registry.CurrentUser.CreateSubKey("Software\DALSATIX\GALLETO")
        rKey.SetValue("count", m_servers.Count)
        Dim i As Integer = 1
        For Each serv As DALSATIXHostingServer In m_servers
            Dim subKey As RegistryKey = rKey.CreateSubKey("Connection" & i.ToString())
            subKey.SetValue("displayName", serv.displayName)
            subKey.SetValue("domain", serv.domain)
            subKey.SetValue("host", serv.host)
            subKey.SetValue("port", serv.port)
            subKey.SetValue("username", serv.username)
            ' Only the password is encrypted through g_crypto before storing; the other fields are
            ' written as they are.
            subKey.SetValue("password", g_crypto.Encrypt(serv.password, "Password"))
            subKey.SetValue("folder", serv.folder)
            subKey.SetValue("defaultFolder", serv.defaultFolder)
            ' The enum is stored as its integer value.
            subKey.SetValue("type", CInt(serv.type))
            subKey.SetValue("creationDate", serv.creationDate.ToString("yyyy-MM-dd"))
            subKey.Close()
            i += 1
        Next
        rKey.Close()
        Dim kernel As LMHypKernelWrp10.CLMKernel
        m_proj.GetKernel(kernel)
        ' ScnPath is joined without a separator, so it must end with one; UploadSiteInternal keeps
        ' its Filter section in this same file.
        Dim fpath As String = kernel.ScnPath + "galleto.ini"
        m_defaultCon = m_defaultCon.Trim
        WritePrivateProfileString("Connection", "DisplayName", m_defaultCon, fpath)
        WritePrivateProfileString("Connection", "RemoteFolder", m_remoteFolder, fpath)
    End Sub

    Public Function GetDefaultRemoteFolder() As String
        ' With a jQuery Mobile project this gives "public_html/mobile".
        Dim folder As String = "public_html"
        Dim kernel As LMHypKernelWrp10.CLMKernel
        m_proj.GetKernel(kernel)
        If kernel.isjQueryMobileVersion Then
            folder += "/mobile"
        End If
        Return folder
    End Function

    Public Sub LoadProjectConnection()
        ' No project connection is added when its address is empty or only the scheme prefix.
        If (m_proj.FTPaddress = "" Or m_proj.FTPaddress = "ftp://") Then Return
        ' The FTP address serves as display name, domain and host; a creation date of Nothing
        ' becomes Date.MinValue.
        Dim server As DALSATIXHostingServer = New DALSATIXHostingServer(m_proj.FTPaddress, m_proj.FTPaddress, m_proj.FTPaddress, m_proj.FTPport, m_proj.FTPuser, m_proj.FTPpassword, m_proj.FTPremotedir, m_proj.FTPremotedir, ConnectionType.CUSTOM, Nothing)
        m_servers.Add(server)
    End Sub

    Public Sub LoadFTPCopyDirConnection()
        Dim subKey As RegistryKey
        ' Opened read-only; when the key is absent no entry is added.
        subKey = Registry.CurrentUser.OpenSubKey("Software\DalsaTix\FTPCoyDirConfiguration", False)
        If subKey IsNot Nothing Then
            Dim server As DALSATIXHostingServer = New DALSATIXHostingServer("", "", "", 21, "", "", "", "", ConnectionType.CUSTOM, Nothing)
            Try
                ' Each value is read in its own Try, so a failing read leaves that field at its
                ' default and the rest are still read.
                server.host = subKey.GetValue("Server")
            Catch
            End Try
            Try
                server.username = subKey.GetValue("Login")
            Catch
            End Try
            Try
                server.password = subKey.GetValue("Password")
            Catch
            End Try
            Try
                server.folder = subKey.GetValue("ServerPath")
                server.defaultFolder = server.folder
            Catch
            End Try
            server.domain = ""
            server.displayName = "DALSATIX FTPCopyDir"
            ' The port is fixed at 21 whatever the stored settings hold.
            server.port = 21
            m_servers.Add(server)
        End If
    End Sub

    Public Sub FetchWebSolutions()
        Dim frm As FormWait = New FormWait
        ' Showing the wait form and pumping messages lets it paint before the request blocks the
        ' UI thread.
        frm.Show()
        Application.DoEvents()
        Try
            m_lastError = ""
            Dim lang As String = "en"
            Dim culture As String = Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
            ' Only five interface languages are passed to the bridge; any other culture falls back
            ' to "en".
            Select Case culture
                Case "fr"
                    lang = "fr"
                Case "es"
                    lang = "es"
                Case "nl"
                    lang = "nl"
                Case "de"
                    lang = "de"
                Case Else
                    lang = "en"
            End Select
            ' The licence serial and key form the account part of the request path, passed through
            ' BridgeAddress before use.
            Dim url As String = BridgeAddress("https://bridge.example/bridge/wc/getAccountWebsites/" & lang & "/" & m_serial & "/" & m_key)
            ' Adds TLS 1.2 to the protocols already allowed; this setting is process-wide and
            ' affects later requests too.
            ServicePointManager.SecurityProtocol = ServicePointManager.SecurityProtocol Or SecurityProtocolType.Tls12
            Dim request As WebRequest = WebRequest.Create(url)
            request.Timeout = 10000
            Try
                Dim response As WebResponse = request.GetResponse()
                Dim sr As StreamReader = New StreamReader(response.GetResponseStream())
                Dim content As String = sr.ReadToEnd()
                response.Close()
                sr.Close()

                Dim rex As Regex = New Regex("\\[uU]([0-9A-Fa-f]{4})")

                content = rex.Replace(content, New MatchEvaluator(Function(match As Match) ChrW(Int32.Parse(match.Value.Substring(2), Globalization.NumberStyles.HexNumber)).ToString()))

                Dim sa As StringArray = New StringArray(content)
                Dim successPos As Integer = sa.LocateTag("success")
                ' The success flag is read from the entry LocateTag returns.
                Dim successValue As String = sa(successPos)
                If successValue.Contains("true") Then
                    ' Parsed entries are tagged WEBSOLUTION, which the merge below matches on.
                    Dim servers As ArrayList = ParseJSON(sa, ConnectionType.WEBSOLUTION)
                    For Each server As DALSATIXHostingServer In servers
                        Dim exist As Boolean = False
                        For Each item As DALSATIXHostingServer In m_servers
                            ' Every WEBSOLUTION entry with the same domain is updated, not only
                            ' the first. Its display name and folder are left alone, so the user's
                            ' chosen remote folder survives a refresh.
                            If server.domain = item.domain And item.type = ConnectionType.WEBSOLUTION Then
                                exist = True
                                item.host = server.host
                                item.port = server.port
                                item.username = server.username
                                item.password = server.password
                                item.defaultFolder = server.defaultFolder
                                item.creationDate = server.creationDate
                            End If
                        Next
                        If exist = False Then
                            ' Accounts with no matching entry are appended.
                            m_servers.Add(server)
                        End If
                    Next
                Else
                    ' On failure the entry after the success flag holds the message; the key and
                    ' quotes are stripped, so "message": "Bad key" becomes Bad key.
                    Dim message As String = sa(successPos + 1)
                    message = message.Replace("""message"": ", "")
                    message = message.Trim("""")
                    m_lastError = message
                End If
            Catch webex As WebException
            End Try
        Finally
            ' The wait form is disposed even when parsing throws.
            frm.Dispose()
        End Try
    End Sub


    Public Sub FetchDemoHosting(code As String)
        Dim frm As FormWait = New FormWait
        frm.Show()
        Application.DoEvents()
        Try
            m_lastError = ""
            Dim lang As String = "en"
            Dim culture As String = Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
            Select Case culture
                Case "fr"
                    lang = "fr"
                Case "es"
                    lang = "es"
                Case "nl"
                    lang = "nl"
                Case "de"
                    lang = "de"
                Case Else
                    lang = "en"
            End Select
            ' The trial code is lowercased before it goes into the request path.
            Dim url As String = BridgeAddress("https://bridge.example/bridge/wcdemo/activatehostingtrial/" & lang & "/" & code.ToLower)
            ServicePointManager.SecurityProtocol = ServicePointManager.SecurityProtocol Or SecurityProtocolType.Tls12
            Dim request As WebRequest = WebRequest.Create(url)
            request.Timeout = 10000
            Try
                Dim response As WebResponse = request.GetResponse()
                Dim sr As StreamReader = New StreamReader(response.GetResponseStream())
                Dim content As String = sr.ReadToEnd()
                response.Close()
                sr.Close()

                Dim rex As Regex = New Regex("\\[uU]([0-9A-Fa-f]{4})")

                content = rex.Replace(content, New MatchEvaluator(Function(match As Match) ChrW(Int32.Parse(match.Value.Substring(2), Globalization.NumberStyles.HexNumber)).ToString()))

                Dim sa As StringArray = New StringArray(content)
                Dim successPos As Integer = sa.LocateTag("success")
                Dim successValue As String = sa(successPos)
                If successValue.Contains("true") Then
                    ' Entries created here are typed TRIAL, but the merge below updates only
                    ' WEBSOLUTION entries of the same domain.
                    Dim servers As ArrayList = ParseJSON(sa, ConnectionType.TRIAL)
                    For Each server As DALSATIXHostingServer In servers
                        Dim exist As Boolean = False
                        For Each item As DALSATIXHostingServer In m_servers
                            If server.domain = item.domain And item.type = ConnectionType.WEBSOLUTION Then
                                exist = True
                                item.host = server.host
                                item.port = server.port
                                item.username = server.username
                                item.password = server.password
                                item.defaultFolder = server.defaultFolder
                                item.creationDate = server.creationDate
                            End If
                        Next
                        If exist = False Then
                            m_servers.Add(server)
                        End If
                    Next
                Else
                    Dim message As String = sa(successPos + 1)
                    message = message.Replace("""message"": ", "")
                    message = message.Trim("""")
                    m_lastError = message
                End If
            Catch webex As WebException
                ' Network errors are stored as m_lastError for the caller to show.
                m_lastError = webex.Message
            End Try
        Finally
            frm.Dispose()
        End Try
    End Sub

    Private Function ParseJSON(ByRef sa As StringArray, contype As ConnectionType) As ArrayList
        Dim servers As ArrayList = New ArrayList()
        Dim line As String
        Dim i As Integer = 0
        For i = 0 To sa.Count - 1
            line = sa(i)
            ' The reply is scanned line by line. Each line ending in ": {" opens an object
            ' whose quoted key becomes the domain, except the "dalsatix.request" object.
            If line.EndsWith(": {") And line.Contains("dalsatix.request") = False Then
                ' The quoted key of the object becomes its domain, so a line "mysite": { gives
                ' mysite.
                Dim domain As String = line.Trim(""""c, " "c, ":"c, "{"c)
                Dim creation As DateTime = Nothing
                Dim username As String = ""
                Dim password As String = ""
                Dim host As String = ""
                Dim folder As String = ""
                Dim k As Integer
                ' Reads the object's lines up to the first one containing "}"; fields absent
                ' before it keep their empty defaults.
                For k = i + 1 To sa.Count - 1
                    line = sa(k)
                    If line.Contains("}") Then
                        ' Moving the outer index past the closing line makes the outer scan resume
                        ' after this object.
                        i = k
                        ' Objects without a username are dropped.
                        If username <> "" Then
                            ' The uppercased domain is the display name, the port is always 21 and
                            ' the folder fills both folder fields.
                            Dim server As DALSATIXHostingServer = New DALSATIXHostingServer(domain.ToUpper, domain, host, 21, username, password, folder, folder, contype, creation)
                            servers.Add(server)
                        End If
                        Exit For
                    ElseIf line.Contains("username"": ") Then
                        username = sa.ParseValue(line)
                    ElseIf line.Contains("password"": ") Then
                        password = sa.ParseValue(line)
                    ElseIf line.Contains("host"": ") Or line.Contains("server"": ") Then
                        host = sa.ParseValue(line)
                    ElseIf line.Contains("folder"": ") Or line.Contains("remotefolder"": ") Then
                        folder = sa.ParseValue(line)
                        ' Undoes JSON's escaped slashes, so "public_html\/mobile" becomes
                        ' "public_html/mobile".
                        folder = folder.Replace("\/", "/")
                    ElseIf line.Contains("created_date"": ") Or line.Contains("createdDate"": ") Then
                        Dim dateString As String = sa.ParseValue(line)
                        ' Any time part after the first space is dropped.
                        Dim pos As Integer = dateString.IndexOf(" ")
                        If pos <> -1 Then
                            dateString = dateString.Substring(0, pos)
                        End If
                        Dim dateParts As String() = dateString.Split("-"c)
                        ' Parts are read as day-month-year: part 2 is the year, part 1 the month
                        ' and part 0 the day.
                        creation = New Date(dateParts(2), dateParts(1), dateParts(0))
                    ElseIf line.Contains("subdomain"": ") Then
                        domain = sa.ParseValue(line)
                        ' A subdomain key replaces the object's domain and gets a fixed host
                        ' suffix appended.
                        domain += ".webhost.example"
                    End If
                Next
            End If
        Next
        Return servers
    End Function

    Sub LoadSiteManagerServers()
        ' GetSetting reads Visual Basic's own per-user settings area; with no stored count the
        ' loop does not run.
        Dim msrvcount As Integer = GetSetting("DALSATIX FTP Site Manager", "Connections", "count", "0")
        ' Entries are numbered from Connection1 up to the stored count.
        For i As Integer = 1 To msrvcount
            Dim server As DALSATIXHostingServer = New DALSATIXHostingServer("", "", "", 21, "", "", "", "", ConnectionType.CUSTOM, Nothing)
            server.displayName = GetSetting("DALSATIX FTP Site Manager", "Connections\Connection" & i, "EntryName", "")
            server.domain = ""
            server.host = GetSetting("DALSATIX FTP Site Manager", "Connections\Connection" & i, "HostName", "")
            server.port = GetSetting("DALSATIX FTP Site Manager", "Connections\Connection" & i, "Port", "")
            server.username = GetSetting("DALSATIX FTP Site Manager", "Connections\Connection" & i, "Username", "")
            ' The stored password is decrypted with g_crypto before use.
            server.password = g_crypto.Decrypt(GetSetting("DALSATIX FTP Site Manager", "Connections\Connection" & i, "Password", ""), "DalsaTix.GalleTo.Globals")
            server.folder = GetSetting("DALSATIX FTP Site Manager", "Connections\Connection" & i, "RemoteDir", "")
            server.defaultFolder = server.folder
            m_servers.Add(server)
        Next
    End Sub

End Class

Public Class LMUploader


    Public Sub UploadSite(ByRef parent As Form, kernel As LMHypKernelWrp10.CLMKernel, project As LMHypAppWRP10.CLMProject, ftpOffer As Boolean)
        ' Forwards every argument unchanged.
        UploadSiteInternal(parent, kernel, project, ftpOffer)
    End Sub


    Public Sub UploadSiteInternal(ByRef parent As Form, kernel As LMHypKernelWrp10.CLMKernel, project As LMHypAppWRP10.CLMProject, ftpOffer As Boolean)
        Dim valid As Integer
        Dim licence As LMHypAppWRP10.CLMLicence = LMWebCreatorKernelRes10.VBHelpers.GetLicence(kernel)
        valid = licence.IsValid(0)

        ' The licence serial and activation key are what FetchWebSolutions puts in its request
        ' path.
        Dim hostmngr As DALSATIXHosting = New DALSATIXHosting(licence.GetSerialNumber, licence.GetActivationKey, project)
        ' Servers must be loaded before the form is built, because its constructor fills the combo
        ' box at once.
        hostmngr.LoadAllServers()
        Dim frm As FormMain2 = New FormMain2(hostmngr, licence)
        frm.txtLocalDir.Text = kernel.WebPath

        Dim filePath As String = kernel.ScnPath + "galleto.ini"
        Dim dateFilter As String
        Dim timeFilter As String
        Dim dateFilterActive As String = "False"
        ' Today's date and the current time are the defaults when the ini has no Filter values.
        dateFilter = Format(Now, "yyyy-MM-dd")
        timeFilter = Format(Now, "HH:mm:ss")

        Dim l As Integer
        ' Buffer sizes fit each value plus its terminating null: "False" needs 6, a yyyy-MM-dd
        ' date needs 11 and an HH:mm:ss time needs 9.
        GetPrivateProfileString("Filter", "Active", "False", dateFilterActive, 6, filePath)
        ' Keeps only the text before the first null character so the comparison with "True" below
        ' can match.
        l = dateFilterActive.IndexOf(Chr(0))
        If (l >= 0) Then
            dateFilterActive = Left(dateFilterActive, l)
        End If
        GetPrivateProfileString("Filter", "Date", Format(Now, "yyyy-MM-dd"), dateFilter, 11, filePath)
        GetPrivateProfileString("Filter", "Time", Format(Now, "HH:mm:ss"), timeFilter, 9, filePath)
        Try
            ' Reads year, month and day from fixed positions; any malformed value falls back to
            ' now.
            frm.dtDate.Value = New Date(CInt(dateFilter.Substring(0, 4)), CInt(dateFilter.Substring(5, 2)), CInt(dateFilter.Substring(8, 2)))
        Catch
            frm.dtDate.Value = Now
        End Try
        Try
            ' The stored time is applied to today's date, since only the picker's time of day is
            ' used.
            frm.dtTime.Value = New Date(Now.Year, Now.Month, Now.Day, CInt(timeFilter.Substring(0, 2)), CInt(timeFilter.Substring(3, 2)), CInt(timeFilter.Substring(6, 2)))
        Catch
            frm.dtTime.Value = Now
        End Try
        Try
            frm.chkDatetimeFilter.Checked = (dateFilterActive = "True")
            frm.dtDate.Enabled = frm.chkDatetimeFilter.Checked
            frm.dtTime.Enabled = frm.chkDatetimeFilter.Checked
        Catch
            frm.chkDatetimeFilter.Checked = False
        End Try
        ' Modal; the code below runs after the user closes the dialog.
        frm.ShowDialog(parent)
        Dim server As DALSATIXHostingServer = frm.ComboBox1.SelectedItem
        If server IsNot Nothing Then
            ' The connection selected when the dialog closed becomes the default that FillServers
            ' preselects next time.
            frm.m_hosting.m_defaultCon = server.displayName
            frm.m_hosting.m_remoteFolder = server.folder
        Else
            frm.m_hosting.m_defaultCon = ""
            frm.m_hosting.m_remoteFolder = ""
        End If
        ' Saved in the same fixed formats the parsing above expects.
        dateFilter = Format(frm.dtDate.Value, "yyyy-MM-dd")
        timeFilter = Format(frm.dtTime.Value, "HH:mm:ss")
        If frm.chkDatetimeFilter.Checked Then
            dateFilterActive = "True"
        Else
            dateFilterActive = "False"
        End If
        WritePrivateProfileString("Filter", "Active", dateFilterActive, filePath)
        WritePrivateProfileString("Filter", "Date", dateFilter, filePath)
        WritePrivateProfileString("Filter", "Time", timeFilter, filePath)


        ' This runs after the filter keys are written. It writes the registry connections and
        ' the Connection section of the same galleto.ini.
        frm.m_hosting.Save()
        ' Disposed only after its selection and filter values have been read.
        frm.Dispose()


    End Sub

End Class
