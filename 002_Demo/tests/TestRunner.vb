Imports Xunit.Runner.InProc.SystemConsole

' The test program's entry point, in place of the one that xunit generates: ConsoleRunner.Run
' also starts a watchdog thread that crashes Mono at shutdown.
Module TestRunner
    Function Main(ByVal args As String()) As Integer
        Using runner As New ConsoleRunner(args)
            Return runner.EntryPoint().GetAwaiter().GetResult()
        End Using
    End Function
End Module
