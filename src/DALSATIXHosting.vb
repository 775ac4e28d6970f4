Imports Microsoft.Win32

Partial Public Class DALSATIXHosting

    ''' <summary>
    ''' The vendor's bridge address, with its scheme and host taken from the setting
    ''' GALLETO_BRIDGE_URL where it is set; its path stays.
    ''' </summary>
    Public Shared Function BridgeAddress(url As String) As String
        Dim bridge As String = Environment.GetEnvironmentVariable("GALLETO_BRIDGE_URL")
        If String.IsNullOrEmpty(bridge) Then Return url
        Return bridge.TrimEnd("/"c) & New Uri(url).PathAndQuery
    End Function

    ''' <summary>
    ''' Reads back what Save writes: the registry list, then [Connection] of galleto.ini into
    ''' m_defaultCon and m_remoteFolder.
    ''' </summary>
    Public Sub Load()
        ' The key is opened read-only. If it is missing, the registry step is skipped. Entries are
        ' added to m_servers, so whatever it already holds stays.
        Dim rKey As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\DALSATIX\GALLETO", False)
        If rKey IsNot Nothing Then
            ' Subkeys Connection1 to Connection<count> are read, and a missing one is skipped. A
            ' missing "count" gives 0, so no subkey is read.
            Dim count As Integer = CInt(rKey.GetValue("count", 0))
            For i As Integer = 1 To count
                Dim subKey As RegistryKey = rKey.OpenSubKey("Connection" & i.ToString())
                If subKey Is Nothing Then Continue For
                ' If the stored text is not in yyyy-MM-dd form, TryParseExact leaves creation at
                ' DateTime.MinValue.
                Dim creation As DateTime = Nothing
                DateTime.TryParseExact(CStr(subKey.GetValue("creationDate", "")), "yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, creation)
                ' Missing values fall back to "", port 21 and type CUSTOM. The password is
                ' decrypted with the key string "Password".
                m_servers.Add(New DALSATIXHostingServer(CStr(subKey.GetValue("displayName", "")), CStr(subKey.GetValue("domain", "")),
                    CStr(subKey.GetValue("host", "")), CInt(subKey.GetValue("port", 21)), CStr(subKey.GetValue("username", "")),
                    g_crypto.Decrypt(CStr(subKey.GetValue("password", "")), "Password"), CStr(subKey.GetValue("folder", "")),
                    CStr(subKey.GetValue("defaultFolder", "")), CType(CInt(subKey.GetValue("type", ConnectionType.CUSTOM)), ConnectionType), creation))
                subKey.Close()
            Next
            rKey.Close()
        End If
        ' The ini step needs a project. Without one, m_defaultCon and m_remoteFolder keep their
        ' values.
        If m_proj Is Nothing Then Return
        Dim kernel As LMHypKernelWrp10.CLMKernel = Nothing
        m_proj.GetKernel(kernel)
        Dim fpath As String = kernel.ScnPath + "galleto.ini"
        ' The returned length l marks how much of the 1024-character buffer was filled. Left keeps
        ' only that part, so a missing key gives "".
        Dim buffer As String = Space(1024)
        Dim l As Integer = GetPrivateProfileString("Connection", "DisplayName", "", buffer, 1024, fpath)
        m_defaultCon = Left(buffer, l)
        ' The second key is read into a fresh buffer of the same size.
        buffer = Space(1024)
        l = GetPrivateProfileString("Connection", "RemoteFolder", "", buffer, 1024, fpath)
        m_remoteFolder = Left(buffer, l)
    End Sub
End Class
