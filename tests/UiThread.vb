Imports System.IO
Imports System.Threading
Imports OneBoxDownloader
Imports OneBoxDownloader.Modulo

''' <summary>
''' Runs the program's forms on one long-lived UI thread with a message loop, as the program runs
''' them, so that WebClient events and Invoke calls come back to that thread. The default instance
''' My.Forms.Home is per thread, so it is only touched through Run.
''' </summary>
Module UiThread
    Private host As Control
    Private server As WebServer.StandInServer

    ''' <summary>The stand-in web server, reached by the program through the default proxy.</summary>
    Public ReadOnly Property Web As WebServer.StandInServer
        Get
            Start()
            Return server
        End Get
    End Property

    Private Sub Start()
        If host IsNot Nothing Then Return
        server = New WebServer.StandInServer(0)
        server.ChunkDelay = 2
        server.Start()
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & server.Port)
        Dim ready As New ManualResetEvent(False)
        Dim loopThread As New Thread(Sub()
                                         Dim marshal As New Control()
                                         marshal.CreateControl()
                                         host = marshal
                                         ready.Set()
                                         Application.Run()
                                     End Sub)
        loopThread.SetApartmentState(ApartmentState.STA)
        loopThread.IsBackground = True
        loopThread.Start()
        ready.WaitOne()
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() host.Invoke(New Action(AddressOf Application.ExitThread))
    End Sub

    ''' <summary>Runs the work with the network out of reach: the proxy is a closed port.</summary>
    Public Sub Offline(ByVal work As Action)
        Dim closed As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        closed.Start()
        closed.Stop()
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & CType(closed.LocalEndpoint, Net.IPEndPoint).Port)
        Try
            work()
        Finally
            Net.WebRequest.DefaultWebProxy = New Net.WebProxy("http://127.0.0.1:" & Web.Port)
        End Try
    End Sub

    Public Function Run(Of T)(ByVal work As Func(Of T)) As T
        Start()
        Return CType(host.Invoke(work), T)
    End Function

    Public Sub Run(ByVal work As Action)
        Start()
        host.Invoke(work)
    End Sub

    ''' <summary>Starts work that opens a modal message box, without waiting for it.</summary>
    Public Sub Post(ByVal work As Action)
        Start()
        host.BeginInvoke(work)
    End Sub

    ''' <summary>The program's main window (its default instance on the UI thread).</summary>
    Public ReadOnly Property Main As Home
        Get
            Return Global.OneBoxDownloader.My.MyProject.Forms.Home
        End Get
    End Property

    Public Function WaitFor(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20) As Boolean
        Dim limit As Date = Date.Now.AddSeconds(seconds)
        Do Until Run(condition)
            If Date.Now > limit Then Return False
            Thread.Sleep(50)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' Waits for the message box that the UI thread shows, answers it and returns its text.
    ''' </summary>
    Public Function AnswerMessage(Optional ByVal answer As DialogResult = DialogResult.OK) As String
        Dim box As Form = Nothing
        Assert.True(WaitFor(Function()
                                box = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm")
                                Return box IsNot Nothing
                            End Function), "no message box appeared")
        Return Run(Function()
                       Dim text As String = CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box))
                       box.DialogResult = answer
                       Return text
                   End Function)
    End Function

    ''' <summary>One config.ini line in the format Home_Load reads.</summary>
    Public Function Config(Optional ByVal folder As String = "", Optional ByVal mode As String = "1", Optional ByVal manager As String = "",
                           Optional ByVal language As Integer = 0, Optional ByVal parallel As Integer = 1, Optional ByVal update As Boolean = False) As String
        Return String.Join(",#@,", {mode, manager, folder, language.ToString(), parallel.ToString(), "260", "80", "160", "128", "100", "200", update.ToString()})
    End Function

    ''' <summary>
    ''' Writes config.ini and dlog.ini beside the program (unless configLine is Nothing), and opens a
    ''' new main window on them. A window left open by an earlier test is closed first. With wait
    ''' False the load is not waited for, as it may show a message box.
    ''' </summary>
    Public Function OpenHome(ByVal configLine As String, Optional ByVal dlog As String = "", Optional ByVal wait As Boolean = True) As Home
        Dim folder As String = Application.StartupPath
        Dim clients = {W, W1, W2, W3, W4}
        Run(Sub() Array.ForEach(clients, Sub(client) client.CancelAsync()))
        WaitFor(Function() Not clients.Any(Function(client) client.IsBusy))
        Run(Sub()
                If Global.OneBoxDownloader.My.MyProject.Forms.m_Home IsNot Nothing Then Main.Dispose()
            End Sub)
        If configLine IsNot Nothing Then
            File.WriteAllText(Path.Combine(folder, "config.ini"), configLine)
            File.WriteAllText(Path.Combine(folder, "dlog.ini"), dlog)
        End If
        Dim home As Home = Run(Function() Main)
        If wait Then Run(AddressOf home.Show) Else Post(AddressOf home.Show)
        Return home
    End Function

    ''' <summary>Opens the Home panel, types the address and presses the download button.</summary>
    Public Sub FindLinks(ByVal home As Home, ByVal address As String)
        Run(Sub()
                home.CmdHome.PerformClick()
                home.TxtURL.Text = address
                home.CmdDownload.PerformClick()
            End Sub)
    End Sub

    ''' <summary>Finds the links of a youtube stand-in page and downloads the chosen quality.</summary>
    Public Sub DownloadQuality(ByVal home As Home, ByVal video As String, ByVal quality As Integer)
        FindLinks(home, "http://www.youtube.com/watch?v=" & video)
        Run(Sub()
                home.CmbChooseDownload.SelectedIndex = quality
                home.CmdDownload02.PerformClick()
            End Sub)
    End Sub

    ''' <summary>The status text of each row of the progress list.</summary>
    Public Function Statuses(ByVal home As Home) As String()
        Return Run(Function() home.ProgressControl1.ListPX.Items.Cast(Of ListViewItem)().Select(Function(row) row.SubItems(2).Text).ToArray())
    End Function

    ''' <summary>Waits until the progress list has rows and each is completed or cancelled.</summary>
    Public Sub WaitForDownloads(ByVal home As Home)
        Assert.True(WaitFor(Function() Statuses(home).Any() AndAlso Statuses(home).All(Function(s) s = vettlang(1) OrElse s = vettlang(20)), 60), "downloads did not end")
    End Sub

    ''' <summary>
    ''' A copy of a stand-in script from stubs/ in the folder (a new one by default), where it writes
    ''' its log; an earlier log there is removed.
    ''' </summary>
    Public Function StubCopy(ByVal name As String, Optional ByVal folder As String = Nothing) As String
        If folder Is Nothing Then folder = NewFolder().TrimEnd("\"c)
        Dim copy As String = Path.Combine(folder, name)
        File.Copy(Path.Combine(Application.StartupPath, "..", "..", "..", "..", "stubs", name), copy, True)
        File.Delete(Path.ChangeExtension(copy, ".log"))
        Return copy
    End Function

    ''' <summary>A new empty folder, with the trailing "\" that CmdFBpath_Click gives it.</summary>
    Public Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(folder)
        Return folder & "\"
    End Function
End Module
