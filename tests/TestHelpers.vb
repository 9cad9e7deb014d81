Imports ValidEmailCollectorSearch
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Reaches Form1's default instance on the test's thread, runs task files and waits for their end.</summary>
Module TestHelpers
    ''' <summary>A fresh Form1 whose BackgroundWorker events come back to this thread.</summary>
    Function NewForm() As Form1
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ValidEmailCollectorSearch.My.MyProject.Forms.Form1 = Nothing
        Return ValidEmailCollectorSearch.My.MyProject.Forms.Form1
    End Function

    Function TempFile(ByVal name As String, ByVal text As String) As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), "vec-tests")
        IO.Directory.CreateDirectory(folder)
        Dim path As String = IO.Path.Combine(folder, name)
        IO.File.WriteAllText(path, text)
        Return path
    End Function

    Sub WaitUntil(ByVal done As Func(Of Boolean), Optional ByVal seconds As Integer = 60)
        Dim limit As Date = Now.AddSeconds(seconds)
        Do Until done()
            If Now > limit Then Throw New TimeoutException()
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>Starts the task file's mode as Form1 does and waits until the task calls enableall.</summary>
    Function RunTask(ByVal form As Form1, ByVal taskfile As String) As Form1
        form.runtask(TempFile("task.txt", taskfile))
        WaitUntil(Function() Not form.ButtonStop.Enabled)
        Return form
    End Function

    Function Addresses(ByVal form As Form1) As String()
        Return form.ListViewEx1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).OrderBy(Function(s) s).ToArray()
    End Function

    Sub Click(ByVal button As Button)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(button, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Starts stubs/WebStandIn on a free loopback port and points .NET's proxy at it.</summary>
    Function StartWebStandIn() As Net.Sockets.TcpListener
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", port)
        Return WebStandIn.Program.Start(port, IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "sites"))
    End Function
End Module
