' The host's part, and no more: a kernel, a project and a licence of the host's stand-ins, then
' the plug-in's upload call. Usage: Example.exe <site folder> <project folder>
Module Program
    Sub Main(args As String())
        Dim kernel As New LMHypKernelWrp10.CLMKernel()
        kernel.WebPath = Path.GetFullPath(args(0))
        kernel.ScnPath = Path.GetFullPath(args(1)).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        kernel.Licence = New LMHypAppWRP10.CLMLicence("GAL-0001", "EXAMPLE-KEY", 1)
        ' The project's own FTP settings: the FTP server that the README's start command runs.
        Dim project As New LMHypAppWRP10.CLMProject()
        project.Kernel = kernel
        project.FTPaddress = "ftp://127.0.0.1"
        project.FTPport = 21
        project.FTPuser = "galleto"
        project.FTPpassword = "galleto"
        project.FTPremotedir = "site"
        Dim parent As Windows.Forms.Form = Nothing
        Call New GALLETO.LMUploader().UploadSite(parent, kernel, project, True)
    End Sub
End Module
