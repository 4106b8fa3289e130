Module Program
    ''' <summary>
    ''' Runs the tests, then lets xunit's exit watchdog start its timer before the process ends: Mono
    ''' aborts when it shuts down while that timer is being made.
    ''' </summary>
    Function Main(args As String()) As Integer
        Dim result As Integer = Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
        Threading.Thread.Sleep(200)
        Return result
    End Function
End Module
