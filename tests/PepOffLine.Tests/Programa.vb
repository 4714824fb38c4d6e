''' <summary>
''' Runs the tests in this process as the program runs: in the default AppDomain, with the program's
''' App.config as this executable's own config file. Prints each result and a closing line
''' "N passed, N failed, N skipped"; the exit code is 1 when a test failed. An argument runs only
''' the tests whose name contains it.
''' </summary>
Public Module Programa

    Public Function Main(ByVal args As String()) As Integer
        Dim resultado As Xunit.Runners.ExecutionCompleteInfo = Nothing
        Console.OutputEncoding = Text.Encoding.UTF8
        ' Every test is a program session in this one process. A status thread that Sair aborts in
        ' the middle of a call keeps its connection, and Mono's default of two per host then stalls
        ' the later sessions' calls for good.
        Net.ServicePointManager.DefaultConnectionLimit = 100
        Using runner As Xunit.Runners.AssemblyRunner = Xunit.Runners.AssemblyRunner.WithoutAppDomain(GetType(Programa).Assembly.Location)
            runner.OnTestPassed = Sub(t) Console.WriteLine("[OK]   " & t.TestDisplayName)
            runner.OnTestSkipped = Sub(t) Console.WriteLine("[SKIP] " & t.TestDisplayName)
            runner.OnTestFailed = Sub(t) Console.WriteLine("[FAIL] " & t.TestDisplayName & vbLf & t.ExceptionMessage & vbLf & t.ExceptionStackTrace)
            runner.OnExecutionComplete = Sub(r) resultado = r
            If args.Length > 0 Then runner.TestCaseFilter = Function(t) t.DisplayName.Contains(args(0))
            runner.Start(parallel:=False)
            Do Until resultado IsNot Nothing AndAlso runner.Status = Xunit.Runners.AssemblyRunnerStatus.Idle
                Threading.Thread.Sleep(100)
            Loop
        End Using
        Console.WriteLine(resultado.TotalTests - resultado.TestsFailed - resultado.TestsSkipped & " passed, " & resultado.TestsFailed & " failed, " & resultado.TestsSkipped & " skipped")
        Return If(resultado.TestsFailed = 0, 0, 1)
    End Function

End Module
