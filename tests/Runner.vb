' Runs every test of this assembly (or of the class named on the command line) with xunit, one at
' a time, and ends with "N passed, N failed".
Imports Xunit.Runners

Public Module Runner
    Function Main(args() As String) As Integer
        Dim passed As Integer = 0, failed As Integer = 0
        Dim done As New Threading.ManualResetEvent(False)
        Using r As AssemblyRunner = AssemblyRunner.WithoutAppDomain(GetType(Runner).Assembly.Location)
            r.OnTestPassed = Sub(i) passed += 1
            r.OnTestFailed = Sub(i)
                                           failed += 1
                                           Console.WriteLine("FAIL " & i.TestDisplayName & ": " & i.ExceptionMessage & vbLf & i.ExceptionStackTrace)
                                       End Sub
            r.OnExecutionComplete = Sub(i) done.Set()
            r.Start(typeName:=args.FirstOrDefault(), parallel:=False)
            done.WaitOne()
            ' The runner reports idle a moment after completion; it must be idle before disposal.
            Do While r.Status <> AssemblyRunnerStatus.Idle
                Threading.Thread.Sleep(100)
            Loop
        End Using
        Ui.Stop()
        Site.StopSite()
        Console.WriteLine(passed & " passed, " & failed & " failed")
        Return If(failed = 0, 0, 1)
    End Function
End Module
