Module Program
    Function Main(ByVal args() As String) As Integer
        Main = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
        ' The runner queues a watchdog as it returns; Mono aborts when it shuts down while that is still starting.
        Threading.Thread.Sleep(500)
    End Function
End Module
