''' <summary>
''' A dialog that gathers saved server connections from four sources and lets the user pick one of
''' them. The constructor builds a single hosting object from the licence's serial number,
''' activation key and the project. It then calls four load methods in turn and reads
''' hosting.m_servers after each call. m_servers is swapped for a new ArrayList between loads, so
''' each group of rows gets only its own source label. OK returns DialogResult.OK only when a row is
''' selected, and a double click goes through the same check.
''' </summary>
Public Class FormImportedConnections
    ''' <summary>
    ''' Looks up the localized message text, such as the prompt shown when no row is selected.
    ''' </summary>
    Dim m_resman As New System.Resources.ResourceManager("GALLETO.strings", Me.GetType().Assembly)
    Public Sub New(proj As LMHypAppWRP10.CLMProject, kern As LMHypKernelWrp10.CLMKernel)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        Dim lic As LMHypAppWRP10.CLMLicence = LMWebCreatorKernelRes10.VBHelpers.GetLicence(kern)
        Dim bSvalid As Integer = lic.IsValid(0)
        Dim hosting As New GALLETO.DALSATIXHosting(lic.GetSerialNumber(), lic.GetActivationKey(), proj)



        hosting.LoadFTPCopyDirConnection()
        ' The first column shows the source label. Tag holds the server object itself, so a
        ' selected row carries the whole connection record and not just the text shown in its
        ' columns.
        For Each serv As GALLETO.DALSATIXHostingServer In hosting.m_servers
            With ListView1.Items.Add("FTPCopyDir")
                .SubItems.Add(serv.host)
                .SubItems.Add(serv.port.ToString)
                .SubItems.Add(serv.username)
                .SubItems.Add(serv.folder)
                .Tag = serv
            End With
        Next
        ' If the next load appends to m_servers, this reset stops the rows already listed from
        ' being added again under the next label.
        hosting.m_servers = New ArrayList

        hosting.LoadProjectConnection()
        For Each serv As GALLETO.DALSATIXHostingServer In hosting.m_servers
            With ListView1.Items.Add("FTP Site Uploader")
                .SubItems.Add(serv.host)
                .SubItems.Add(serv.port.ToString)
                .SubItems.Add(serv.username)
                .SubItems.Add(serv.folder)
                .Tag = serv
            End With
        Next
        hosting.m_servers = New ArrayList
        hosting.LoadSiteManagerServers()


        For Each serv As GALLETO.DALSATIXHostingServer In hosting.m_servers
            With ListView1.Items.Add("FTP Site Manager")
                .SubItems.Add(serv.host)
                .SubItems.Add(serv.port.ToString)
                .SubItems.Add(serv.username)
                .SubItems.Add(serv.folder)
                .Tag = serv
            End With
        Next
        hosting.m_servers = New ArrayList
        hosting.FetchWebSolutions()
        For Each serv As GALLETO.DALSATIXHostingServer In hosting.m_servers
            With ListView1.Items.Add("Web Solution")
                .SubItems.Add(serv.host)
                .SubItems.Add(serv.port.ToString)
                .SubItems.Add(serv.username)
                .SubItems.Add(serv.folder)
                .Tag = serv
            End With
        Next
    End Sub

    Private Sub ButOK_Click(sender As System.Object, e As System.EventArgs) Handles ButOK.Click
        ' With no selection the dialog stays open. Setting DialogResult is what closes the modal
        ' form.
        If (Me.ListView1.SelectedItems.Count = 0) Then
            MsgBox(m_resman.GetString("RES_SELECT1CON"))
            Return
        End If
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub ButQuit_Click(sender As System.Object, e As System.EventArgs) Handles ButQuit.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        ' A double click acts only when exactly one row is selected. It passes Nothing because
        ' ButOK_Click never reads its arguments.
        If (Me.ListView1.SelectedItems.Count = 1) Then
            ButOK_Click(Nothing, Nothing)
        End If
    End Sub
End Class
