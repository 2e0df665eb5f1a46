' Test helpers: the program's UI thread, message boxes and dialogs answered from the test, the
' site stand-in started on a free loopback port with tests/site.txt, and the program started and
' logged in as a user does it.
Imports System.Reflection

Public Module Ui
    Private pump As Control
    Private ReadOnly reports As New Text.StringBuilder()

    ' Standard error, kept as well where HandlerErrors reads it.
    Private Class Tee
        Inherits IO.TextWriter
        Private ReadOnly out As IO.TextWriter = Console.Error
        Public Overrides ReadOnly Property Encoding As Text.Encoding = out.Encoding
        Public Overrides Sub Write(c As Char)
            out.Write(c)
            SyncLock reports
                reports.Append(c)
            End SyncLock
        End Sub
    End Class

    ' What the engine stand-in reported since the last call of exceptions thrown by the
    ' program's page handlers (a browser swallows them, so the run itself goes on).
    Function HandlerErrors() As String
        SyncLock reports
            Dim s As String = String.Join(vbLf, reports.ToString().Split(CChar(vbLf)).Where(Function(l) l.StartsWith("mono-webkit: exception")))
            reports.Clear()
            Return s
        End SyncLock
    End Function

    ' One STA thread with a message loop runs every form, as the program's own thread does.
    Sub Start()
        If pump IsNot Nothing Then Return
        Console.SetError(New Tee())
        Dim ready As New Threading.ManualResetEvent(False)
        Dim t As New Threading.Thread(Sub()
                                          pump = New Control()
                                          pump.CreateControl()
                                          Dim h As IntPtr = pump.Handle
                                          ready.Set()
                                          Application.Run()
                                      End Sub)
        t.SetApartmentState(Threading.ApartmentState.STA)
        t.IsBackground = True
        t.Start()
        ready.WaitOne()
    End Sub

    Sub [Stop]()
        If pump IsNot Nothing Then pump.Invoke(New Action(AddressOf Application.ExitThread))
    End Sub

    ' Runs f on the UI thread and returns its value; f must not open a modal window.
    Function [Get](Of T)(f As Func(Of T)) As T
        Return CType(pump.Invoke(f), T)
    End Function

    Sub Run(a As Action)
        pump.Invoke(a)
    End Sub

    ' Starts a on the UI thread without waiting, for clicks that open message boxes or dialogs.
    Sub Post(a As Action)
        pump.BeginInvoke(a)
    End Sub

    Sub WaitFor(cond As Func(Of Boolean), Optional seconds As Integer = 60)
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do Until [Get](cond)
            If Now > deadline Then Throw New TimeoutException("waited " & seconds & "s; open: " & OpenNames())
            Threading.Thread.Sleep(100)
        Loop
    End Sub

    Function OpenNames() As String
        Return [Get](Function() String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType().Name & "(" & f.Text & ")" & If(f.GetType().Name = "MessageBoxForm", MessageText(f), ""))))
    End Function

    Private Function MessageText(f As Form) As String
        Return CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f))
    End Function

    ' Waits for a message box, closes it with the given answer and returns its text once the code
    ' that showed it has gone on (Mono runs invoked calls inside the modal loop, so the box must be
    ' gone, and the caller's next lines run, before the test reads what they did).
    Function Answer(Optional result As DialogResult = DialogResult.OK) As String
        Dim text As String = Nothing
        Dim box As Form = Nothing
        WaitFor(Function()
                    For Each f As Form In Application.OpenForms
                        If f.GetType().Name = "MessageBoxForm" AndAlso f.Visible Then
                            text = MessageText(f)
                            box = f
                            f.DialogResult = result
                            Return True
                        End If
                    Next
                    Return False
                End Function)
        WaitFor(Function() Not Application.OpenForms.Cast(Of Form).Contains(box))
        Threading.Thread.Sleep(300)
        Return text
    End Function

    ' Waits until cond holds, pressing OK once on each re-authentication dialog of type T that the
    ' site asks for on the way.
    Sub WaitPressing(Of T As Form)(ok As Func(Of T, Button), cond As Func(Of Boolean), Optional seconds As Integer = 180)
        Dim pressed As New List(Of T)
        WaitFor(Function()
                    For Each f As T In Application.OpenForms.OfType(Of T).Where(Function(x) x.Visible And Not pressed.Contains(x)).ToArray()
                        pressed.Add(f)
                        Dim b As Button = ok(f)
                        pump.BeginInvoke(New Action(Sub() b.PerformClick()))
                    Next
                    Return cond()
                End Function, seconds)
    End Sub

    ' Answer for the message box that ends a run with re-authentication dialogs of type T on the way.
    Function AnswerAfterReauth(Of T As Form)(ok As Func(Of T, Button)) As String
        WaitPressing(ok, Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible))
        Return Answer()
    End Function

    ' Waits for a visible form of type T.
    Function Opened(Of T As Form)() As T
        Dim found As T = Nothing
        WaitFor(Function()
                    found = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Visible)
                    Return found IsNot Nothing
                End Function)
        Return found
    End Function

    Function IsOpen(Of T As Form)() As Boolean
        Return [Get](Function() Application.OpenForms.OfType(Of T).Any(Function(f) f.Visible))
    End Function
End Module

Public Module Site
    Public Const Mail As String = "seller@mobile.example", Pw As String = "pass1234", Nick As String = "うり&かい"
    Public Port As Integer
    Private proc As Process

    Sub Start()
        If proc IsNot Nothing Then Return
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim psi As New ProcessStartInfo("mono", """" & IO.Path.Combine(dir, "mbok.exe") & """ " & Port & " """ & IO.Path.Combine(dir, "site.txt") & """")
        psi.UseShellExecute = False
        psi.RedirectStandardOutput = True
        proc = Process.Start(psi)
        proc.StandardOutput.ReadLine()
        ' Read by the engine stand-in when a WebBrowser is created.
        Environment.SetEnvironmentVariable("MONO_BROWSER_ENGINE", "webkit")
        Environment.SetEnvironmentVariable("MONO_WEBKIT_HOSTS", "www.mbok.jp=127.0.0.1:" & Port)
    End Sub

    Sub StopSite()
        If proc IsNot Nothing AndAlso Not proc.HasExited Then proc.Kill()
    End Sub

    ' A page of the site as the test account now sees it, read in a session of its own.
    Function Page(path As String) As String
        Dim jar As New Net.CookieContainer
        Dim html As String = Post(jar, path, "mail=" & Web.HttpUtility.UrlEncode(Mail) & "&_pw=" & Pw)
        If html.Contains("パスワード再認証") Then html = Post(jar, path, "_pw=" & Pw)
        Return html
    End Function

    Private Function Post(jar As Net.CookieContainer, path As String, body As String) As String
        Dim req As Net.HttpWebRequest = CType(Net.WebRequest.Create("http://127.0.0.1:" & Port & path), Net.HttpWebRequest)
        req.CookieContainer = jar
        req.Method = "POST"
        req.ContentType = "application/x-www-form-urlencoded"
        Dim b() As Byte = Text.Encoding.UTF8.GetBytes(body)
        req.GetRequestStream().Write(b, 0, b.Length)
        Using r As New IO.StreamReader(req.GetResponse().GetResponseStream(), Text.Encoding.UTF8)
            Return r.ReadToEnd()
        End Using
    End Function
End Module

Public Module App
    Public TrialNotice As String

    ' The program's default instances live on the UI thread; read them only through Ui.
    ReadOnly Property F1 As Form1
        Get
            Return Global.rembok.My.MyProject.Forms.Form1
        End Get
    End Property

    ' Starts the main window as the program does, with the test account saved as the default
    ' login; answers the trial notice.
    Sub Start()
        Ui.Start()
        Site.Start()
        If Ui.Get(Function() Application.OpenForms.OfType(Of Form1).Any()) Then Return
        SaveSetting("rembok", "login", "mailaddress0", Mail)
        SaveSetting("rembok", "login", "password0", Pw)
        SaveSetting("rembok", "login", "default", "0")
        Ui.Post(Sub() F1.Show())
        TrialNotice = Ui.Answer()
    End Sub

    ' Start, then log in through the login dialog when the site asks, and wait for the grid.
    Sub LoggedIn()
        Start()
        If Ui.Get(Function() F1.nickname_Label.Text = "ログインしていません。") Then
            If Not Ui.IsOpen(Of login)() And Ui.Get(Function() act_mode = "logout") Then
                Ui.Post(Sub() F1.ログインToolStripMenuItem.PerformClick())
            End If
            Dim dlg As login = Ui.Opened(Of login)()
            Ui.Post(Sub() dlg.Button1.PerformClick())
            WaitEndedItems()
        End If
        Ui.WaitFor(Function() Not Application.OpenForms.OfType(Of loading).Any(Function(f) f.Visible))
        ' A fresh start: no trial run has used up its items yet.
        Ui.Run(Sub() hyoukaflg = False)
    End Sub

    ' Logged in with the grid freshly read by 終了アイテム再読み込み.
    Sub Reloaded()
        LoggedIn()
        Ui.Post(Sub() F1.Button3.PerformClick())
        WaitEndedItems()
    End Sub

    Sub WaitEndedItems()
        Ui.WaitFor(Function() F1.ToolStripStatusLabel1.Text.EndsWith("件の終了アイテムがあります。") AndAlso
                       Not Application.OpenForms.OfType(Of loading).Any(Function(f) f.Visible))
    End Sub
End Module
