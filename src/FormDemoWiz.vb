' Handles a dialog for getting demo hosting for a project. The user can post their details to a
' remote bridge to request a trial code, enter a code to fetch a hosting server, or open a
' connection dialog seeded with a blank server. The project passed to the constructor supplies the
' kernel and licence for the request and backs every hosting lookup. After OK, the caller reads
' m_server; on failure DialogResult is set back to None so the form stays open.
Imports System.Net
Imports System.IO
Imports System.Text.RegularExpressions
Imports LMWebCreatorKernelRes10.VBHelpers
Imports System.Reflection
Imports System.Resources
Public Class FormDemoWiz


#Region "members"

    Private m_proj As LMHypAppWRP10.CLMProject = Nothing
    ''' <summary>
    ''' Result read by the caller after OK; stays Nothing until a code yields exactly one server.
    ''' </summary>
    Public m_server As DALSATIXHostingServer = Nothing
    ''' <summary>
    ''' Source of every message text shown here, loaded from the "GALLETO.strings" resources in this
    ''' assembly.
    ''' </summary>
    Dim m_resman As New System.Resources.ResourceManager("GALLETO.strings", Me.GetType().Assembly)

#End Region

    Private Sub linklabelMoreInfo_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linklabelMoreInfo.LinkClicked

        Dim stLanguage As String = "en"
        Dim stURL As String
        Dim stUILanguage As String = System.Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
        ' Only French gets its own page; any other UI language, for example "de", falls back to
        ' "en".
        If (stUILanguage = "fr") Then
            stLanguage = "fr"
        Else
            stLanguage = "en"
        End If

        stURL = "http://www.vendor.example/sites/" + stLanguage
        OpenPage(stURL)
    End Sub

    Public Sub New(ByVal proj As LMHypAppWRP10.CLMProject)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_proj = proj

    End Sub


    Private Sub butRequestCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butRequestCode.Click

        Dim kernel As LMHypKernelWrp10.CLMKernel = Nothing
        Call m_proj.GetKernel(kernel)
        Dim licence As LMHypAppWRP10.CLMLicence = GetLicence(kernel)
        Call licence.IsValid(0)

        'find language 
        Dim language As String = "en"
        Dim threadLanguage As String = Threading.Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName
        ' Five languages are supported; any other, for example "it", becomes "en". The same value
        ' picks the bridge URL suffix and fills info[language].
        If (threadLanguage = "fr") Then
            language = "fr"
        ElseIf (threadLanguage = "es") Then
            language = "es"
        ElseIf (threadLanguage = "nl") Then
            language = "nl"
        ElseIf (threadLanguage = "de") Then
            language = "de"
        Else
            language = "en"
        End If

        'compose the query
        Dim postData As String = "info[firstname]=" + Me.txtFirstName.Text
        postData = postData + "&info[lastname]=" + Me.txtLastName.Text

        postData = postData + "&info[email]=" + Me.txtEmail.Text
        postData = postData + "&info[language]=" + language
        postData = postData + "&info[subdomain]=" + Me.txtSubDomain.Text
        ' The batch number comes from the project's licence, fetched through the kernel above.
        postData = postData + "&info[batch]=" + licence.GetBatchNumber().ToString

        ' The bridge URL is passed through BridgeAddress before the request is created, so the
        ' final address may differ from the literal.
        Dim request As WebRequest = WebRequest.Create(DALSATIXHosting.BridgeAddress("http://bridge.vendor.example/bridge/wcdemo/requesthostingtrial/" + language))
        request.Method = "POST"
        ' ContentLength must be the UTF-8 byte count, not the character count: "é" in a name takes
        ' two bytes.
        Dim byteArray As Byte() = System.Text.Encoding.UTF8.GetBytes(postData)

        ' Set the ContentType property of the WebRequest.
        request.ContentType = "application/x-www-form-urlencoded"
        ' Set the ContentLength property of the WebRequest.
        request.ContentLength = byteArray.Length

        ' Get the request stream.
        Dim dataStream As Stream = request.GetRequestStream()
        ' Write the data to the request stream.
        dataStream.Write(byteArray, 0, byteArray.Length)
        ' Close the Stream object.
        dataStream.Close()
        Dim response As WebResponse = request.GetResponse()
        dataStream = response.GetResponseStream()
        ' Open the stream using a StreamReader for easy access.
        Dim reader As New StreamReader(dataStream)
        Dim responseFromServer As String = reader.ReadToEnd()

        'fix unicode
        Dim regexUnicode As New Regex("\\[uU]([0-9A-Fa-f]{4})")
        responseFromServer = regexUnicode.Replace(responseFromServer, Function(match) ChrW(Int32.Parse(match.Value.Substring(2), System.Globalization.NumberStyles.HexNumber)).ToString)

        Dim arrayOfResponses As New StringArray(responseFromServer)
        Dim iIndexOfControl As Integer = arrayOfResponses.LocateTag("success")
        ' A response with no success tag gets the generic error text.
        If iIndexOfControl = -1 Then
            MsgBox(m_resman.GetString("RES_DOMAIN_ERROR_UNSPECIFIED"), MsgBoxStyle.Exclamation)
        Else
            ' Any success entry containing "true" counts as success.
            If arrayOfResponses(iIndexOfControl).Contains("true") = True Then
                MsgBox(m_resman.GetString("RES_DOMAIN_SUCCESS"), MsgBoxStyle.Information)
            Else
                iIndexOfControl = arrayOfResponses.LocateTag("message")
                Dim stError As String = arrayOfResponses(iIndexOfControl)
                ' Strips the key and surrounding quotes, so "message": "Taken" becomes Taken for
                ' display.
                stError = stError.Replace("""message"": ", "")
                stError = stError.Trim(""""c)
                MsgBox(m_resman.GetString("RES_DOMAIN_ERROR") + vbCrLf + vbCrLf + stError, MsgBoxStyle.Exclamation)
            End If


        End If
        ' Clean up the streams.
        reader.Close()
        ' Closed in order: reader, then stream, then response.
        dataStream.Close()
        response.Close()


    End Sub

    Private Sub ButOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButOK.Click
        If (txtCode.Text = "") Then
            MsgBox(m_resman.GetString("RES_MUSTENTERCODE"), MsgBoxStyle.Exclamation, m_resman.GetString("RES_ERROR"))
            Me.DialogResult = Windows.Forms.DialogResult.None

        Else
            ' A throwaway hosting object with empty strings, used only to fetch servers for the
            ' code.
            Dim tempHosting As New DALSATIXHosting("", "", m_proj)
            tempHosting.FetchDemoHosting(txtCode.Text)

            ' Exactly one server is accepted; zero or several show the hosting's last error and
            ' keep the dialog open.
            If tempHosting.m_servers.Count = 1 Then
                m_server = tempHosting.m_servers.Item(0)
                Me.DialogResult = Windows.Forms.DialogResult.OK

            Else
                MsgBox(tempHosting.m_lastError, MsgBoxStyle.Exclamation, m_resman.GetString("RES_ERROR"))
                Me.DialogResult = Windows.Forms.DialogResult.None

            End If

        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click


        Dim tempHosting As New DALSATIXHosting("", "", m_proj)
        Dim stDefaultPath As String = tempHosting.GetDefaultRemoteFolder()
        Dim tempServer As New DALSATIXHostingServer("", "", "ftp://", 21, "", "", stDefaultPath, stDefaultPath, ConnectionType.WEBSOLUTION, Date.MinValue)

        Dim dlg As New FormConnection(tempServer, m_proj, True, tempHosting)
        If (dlg.ShowDialog() = Windows.Forms.DialogResult.OK) Then


        End If
        ' The dialog's result is not used here, so it is disposed either way.
        dlg.Dispose()

    End Sub
End Class
