<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Drives the windows that open while a test's body runs, modal dialogs and message boxes
''' included, from a timer of the test thread's message loop: each handled window gets its
''' handler once; each message box is recorded and closed. Nothing waits on a person.
''' </summary>
Public Class Dialogs
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly m_handlers As New Dictionary(Of Type, Action(Of Form))
    Private ReadOnly m_done As New HashSet(Of Form)
    Private m_failure As Exception
    Private m_started As DateTime

    Private ReadOnly m_ready As New Dictionary(Of Type, Func(Of Form, Boolean))

    ' Hands each window of type T to the handler once, when it is shown and ready.
    Public Sub Handle(Of T As Form)(handler As Action(Of T), Optional ready As Func(Of T, Boolean) = Nothing)
        m_handlers(GetType(T)) = Sub(f) handler(CType(f, T))
        m_ready(GetType(T)) = Function(f) ready Is Nothing OrElse ready(CType(f, T))
    End Sub

    Public Sub Run(body As Action)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, AddressOf Tick
        m_started = DateTime.Now
        timer.Start()
        Try
            body()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        If m_failure IsNot Nothing Then Throw New Exception("A dialog handler failed", m_failure)
    End Sub

    Private Sub Tick(sender As Object, e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If m_failure IsNot Nothing OrElse (DateTime.Now - m_started).TotalSeconds > 60 Then
                If m_failure Is Nothing Then m_failure = New TimeoutException(f.Text & " stayed open")
                f.Close()
            ElseIf Not f.Visible Then
            ElseIf f.GetType().Name = "MessageBoxForm" Then
                ' Closed again at each tick: a message box can miss a close while it opens.
                If m_done.Add(f) Then Messages.Add(CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f)))
                f.Close()
            ElseIf m_done.Contains(f) Then
            ElseIf m_handlers.ContainsKey(f.GetType()) AndAlso m_ready(f.GetType())(f) Then
                m_done.Add(f)
                ' Run from the message loop, not inside the tick, so that the handler may open
                ' nested dialogs that this timer then drives.
                f.BeginInvoke(New MethodInvoker(Sub()
                                                    Try
                                                        m_handlers(f.GetType())(f)
                                                    Catch ex As Exception
                                                        m_failure = ex
                                                    End Try
                                                End Sub))
            End If
        Next
    End Sub
End Class

''' <summary>A host's kernel, project and licence in a fresh project folder; the plug-in's registry keys cleared.</summary>
Public Class Host
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "galleto-test-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Kernel As New LMHypKernelWrp10.CLMKernel()
    Public ReadOnly Project As New LMHypAppWRP10.CLMProject()
    Public ReadOnly Serial As String = "S" & Guid.NewGuid().ToString("N").Substring(0, 8)

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Folder, "site"))
        Kernel.WebPath = Path.Combine(Folder, "site")
        Kernel.ScnPath = Folder & Path.DirectorySeparatorChar
        Kernel.Licence = New LMHypAppWRP10.CLMLicence(Serial, "KEY", 7)
        Project.Kernel = Kernel
        Registry.CurrentUser.DeleteSubKeyTree("Software\DALSATIX\GALLETO", False)
    End Sub

    Public ReadOnly Property Ini As String
        Get
            Return Path.Combine(Folder, "galleto.ini")
        End Get
    End Property

    Public Function NewHosting() As DALSATIXHosting
        Return New DALSATIXHosting(Serial, "KEY", Project)
    End Function

    ''' <summary>Gives the bridge stand-in a web solution for this licence.</summary>
    Public Sub BuyWebSolution(domain As String, password As String, folder As String, created As String)
        File.AppendAllText(Path.Combine(Environment.GetEnvironmentVariable("GALLETO_BRIDGE_DATA"), "websolutions.txt"),
            String.Join(vbTab, Serial, "KEY", domain, "user-" & domain, password, "ftp." & domain, folder, created) & vbLf)
    End Sub
End Class
