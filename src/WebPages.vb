''' <summary>
''' Opens the vendor's pages in the desktop's browser.
''' </summary>
Public Module WebPages
    ''' <summary>
    ''' Process.Start on an address. Mono's shell execute on Linux does not hand an address to the
    ''' desktop's URL opener, so there the address goes to xdg-open itself.
    ''' </summary>
    Public Sub OpenPage(url As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            Process.Start(New ProcessStartInfo("xdg-open", url) With {.UseShellExecute = False})
        Else
            Process.Start(url)
        End If
    End Sub
End Module
