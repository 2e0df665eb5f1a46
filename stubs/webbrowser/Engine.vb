' Stand-in for the browser engine (not a real browser): Mono's WebBrowser control loads this
' assembly as "mono-webkit" when MONO_BROWSER_ENGINE=webkit, and this class does its page
' loads over plain HTTP, without scripts or layout.
'
' Loads run like a browser's: Navigate and form submission only start a load; LoadStarted,
' LoadCommited and LoadFinished (Mono's Navigating, Navigated and DocumentCompleted) are raised
' later from the UI thread's message queue, after the page was fetched on a worker thread.
Namespace Mono.WebKit

    ''' <summary>The engine behind one WebBrowser control: its IWebBrowser members are reached
    ''' through EngineProxy, by name.</summary>
    Friend Class Engine
        Implements INavigation

        Private host As WF.Control
        Private current As Doc
        Private loadGen As Integer
        Private closed As Boolean
        Private view As PageView
        Private renderPending As Boolean
        ' What Mono's WebBrowser believes of the document: ready from LoadFinished until the next
        ' Navigate or LoadStarted (see Reload).
        Private monoReady As Boolean

        ' MONO_WEBKIT_TRACE=1 writes each load, each InvokeMember and each completion to stderr.
        Private Shared ReadOnly Tracing As Boolean = Environment.GetEnvironmentVariable("MONO_WEBKIT_TRACE") = "1"
        Private Shared traceCount As Integer

        Friend Sub Trace(text As String)
            If Not Tracing Then Return
            traceCount += 1
            Dim f As WF.Form = If(host Is Nothing, Nothing, host.FindForm())
            Console.Error.WriteLine("mono-webkit[" & traceCount & " " & Now.ToString("HH:mm:ss.fff") & " " &
                                    If(f Is Nothing, "?", f.Name) & "]: " & text)
        End Sub

        Private Shared ReadOnly ReadyField As Reflection.FieldInfo =
            GetType(WF.WebBrowserBase).GetField("documentReady", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)

        Public Sub New()
        End Sub

        ' ---- loading ----

        ''' <summary>Starts a load; every event of it comes later, from the message loop.</summary>
        Friend Sub StartLoad(req As PageRequest)
            loadGen += 1
            Dim gen As Integer = loadGen
            Post(Sub() BeginLoad(req, gen))
        End Sub

        Private Sub BeginLoad(req As PageRequest, gen As Integer)
            If gen <> loadGen OrElse closed Then Return
            Try
                RaiseEvent LoadStarted(Me, New LoadStartedEventArgs(req.Url, ""))
            Catch ex As System.Exception
                Report("Navigating", ex)
            End Try
            If gen <> loadGen OrElse closed Then Return
            Trace(req.Method & " " & req.Url)
            monoReady = False
            SetStatus("読み込み中: " & req.Url)
            System.Threading.ThreadPool.QueueUserWorkItem(
                Sub(state)
                    Dim d As Doc
                    Try
                        d = Http.Fetch(req, Me)
                    Catch ex As System.Exception
                        Console.Error.WriteLine("mono-webkit: could not load " & req.Url & ": " & ex.Message)
                        d = Doc.ErrorPage(Me, req.Url, ex.Message)
                    End Try
                    Post(Sub() EndLoad(d, gen))
                End Sub)
        End Sub

        Private Sub EndLoad(d As Doc, gen As Integer)
            If gen <> loadGen OrElse closed Then Return
            current = d
            Try
                RaiseEvent LoadCommited(Me, New LoadCommitedEventArgs(d.Address))
            Catch ex As System.Exception
                Report("Navigated", ex)
            End Try
            If gen <> loadGen OrElse closed Then Return
            SetStatus("完了")
            RenderNow()
            monoReady = True
            Trace("DocumentCompleted " & d.Address & " (" & d.TitleText & ")")
            ' As with the browser on Windows, an exception thrown by a DocumentCompleted
            ' handler stops at the engine and the next load goes on.
            Try
                RaiseEvent LoadFinished(Me, New LoadFinishedEventArgs(d.Address))
            Catch ex As System.Exception
                Report("DocumentCompleted", ex)
            End Try
            Trace("DocumentCompleted handler returned: " & d.Address)
        End Sub

        Private Shared Sub Report(what As String, ex As System.Exception)
            Console.Error.WriteLine("mono-webkit: exception in " & what & " handler: " & ex.ToString())
        End Sub

        ''' <summary>Runs the action later on the UI thread, through the control's message queue.</summary>
        Friend Sub Post(action As Action)
            Try
                If closed OrElse host Is Nothing OrElse host.IsDisposed Then Return
                host.BeginInvoke(action)
            Catch ex As System.Exception
                ' The window is gone: nothing is left to show the page in.
            End Try
        End Sub

        Private Sub SetStatus(text As String)
            Try
                RaiseEvent StatusChanged(Me, New StatusChangedEventArgs(text, 0))
            Catch ex As System.Exception
                Report("StatusTextChanged", ex)
            End Try
        End Sub

        ' ---- the plain renderer ----

        ''' <summary>Called by the DOM when a field changed; the page is drawn again shortly.</summary>
        Friend Sub DocChanged(d As Doc)
            If d IsNot current OrElse renderPending Then Return
            renderPending = True
            Post(Sub()
                     renderPending = False
                     RenderNow()
                 End Sub)
        End Sub

        Private Sub RenderNow()
            If closed OrElse host Is Nothing OrElse host.IsDisposed OrElse current Is Nothing Then Return
            Try
                If view Is Nothing Then
                    view = New PageView()
                    view.Dock = WF.DockStyle.Fill
                    host.Controls.Add(view)
                End If
                view.ShowPage(current)
            Catch ex As System.Exception
                Console.Error.WriteLine("mono-webkit: could not draw the page: " & ex.Message)
            End Try
        End Sub

        ' ---- IWebBrowser (called through EngineProxy) ----

        Public Function Load(handle As IntPtr, width As Integer, height As Integer) As Boolean
            host = WF.Control.FromHandle(handle)
            ' The control's finalizer would call Shutdown through the proxy on the finalizer thread
            ' at exit, where Mono's remoting cannot reach the engine and the process dies; an
            ' undisposed control has nothing left to free then anyway.
            If host IsNot Nothing Then GC.SuppressFinalize(host)
            Return True
        End Function

        Public Sub Shutdown()
            closed = True
            loadGen += 1
        End Sub

        ''' <summary>After the control is disposed its pages throw ObjectDisposedException, as
        ''' WebBrowser.Document does on Windows; Mono's WebBrowser keeps handing out the last
        ''' document without asking the engine.</summary>
        Friend Sub CheckAlive()
            If closed Then Throw New ObjectDisposedException("WebBrowser")
        End Sub

        Public Sub FocusIn(focus As FocusOption)
        End Sub

        Public Sub FocusOut()
        End Sub

        Public Sub Activate()
        End Sub

        Public Sub Deactivate()
        End Sub

        Public Sub Resize(width As Integer, height As Integer)
            ' The page view is docked in the control and follows its size.
        End Sub

        Public ReadOnly Property Initialized As Boolean
            Get
                Return True
            End Get
        End Property

        Public ReadOnly Property Document As IDocument
            Get
                Return current
            End Get
        End Property

        Public ReadOnly Property Offline As Boolean
            Get
                Return False
            End Get
        End Property

        Public ReadOnly Property Navigation As INavigation
            Get
                Return Me
            End Get
        End Property

        ' The events Mono's WebBrowser turns into Navigating, Navigated, DocumentCompleted and
        ' StatusTextChanged. Subscriptions to the engine's other events are accepted by the
        ' proxy; they are never raised.
        Public Event LoadStarted As LoadStartedEventHandler
        Public Event LoadCommited As LoadCommitedEventHandler
        Public Event LoadFinished As LoadFinishedEventHandler
        Public Event StatusChanged As StatusChangedEventHandler

        ' ---- INavigation ----

        Public Sub Go(url As String) Implements INavigation.Go
            monoReady = False
            StartLoad(New PageRequest(Http.Normalize(url), "GET", Nothing, Nothing, If(current Is Nothing, Nothing, current.Address)))
        End Sub

        Public Sub Go(url As String, flags As LoadFlags) Implements INavigation.Go
            Go(url)
        End Sub

        Public Sub Go(index As Integer) Implements INavigation.Go
            Throw New NotSupportedException()
        End Sub

        Public Sub Go(index As Integer, relative As Boolean) Implements INavigation.Go
            Throw New NotSupportedException()
        End Sub

        Public Sub [Stop]() Implements INavigation.Stop
            loadGen += 1
            SetStatus("")
        End Sub

        ''' <summary>WebBrowser.Refresh: the page stays as it is and is drawn again, with no load and
        ''' no event, as Refresh does on Windows.</summary>
        ''' <remarks>Mono's Control calls Refresh whenever a control is enabled or disabled, which
        ''' happens to every window around each modal dialog (MsgBox, ShowDialog), and its
        ''' WebBrowser.Refresh marks the document not ready before it calls this; the mark is put
        ''' back, so WebBrowser.Document stays available while and after a dialog shows.</remarks>
        Public Sub Reload() Implements INavigation.Reload
            Try
                If ReadyField IsNot Nothing AndAlso TypeOf host Is WF.WebBrowserBase Then ReadyField.SetValue(host, monoReady)
            Catch ex As System.Exception
                Console.Error.WriteLine("mono-webkit: could not keep the document ready: " & ex.Message)
            End Try
            If current IsNot Nothing Then DocChanged(current)
        End Sub

        Public Sub Reload(opt As ReloadOption) Implements INavigation.Reload
            Reload()
        End Sub

        Public ReadOnly Property CanGoBack As Boolean Implements INavigation.CanGoBack
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public ReadOnly Property CanGoForward As Boolean Implements INavigation.CanGoForward
            Get
                Throw New NotSupportedException()
            End Get
        End Property

        Public Function Back() As Boolean Implements INavigation.Back
            Throw New NotSupportedException()
        End Function

        Public Function Forward() As Boolean Implements INavigation.Forward
            Throw New NotSupportedException()
        End Function

        Public Sub Home() Implements INavigation.Home
            Throw New NotSupportedException()
        End Sub

        Public ReadOnly Property HistoryCount As Integer Implements INavigation.HistoryCount
            Get
                Throw New NotSupportedException()
            End Get
        End Property

    End Class

End Namespace
