''' <summary>
''' The test program's entry point: xunit's console runner, then an exit that skips Mono's
''' shutdown, which can abort while a runner thread is still waiting and lose the results.
''' </summary>
Module Program

    Private Declare Sub ExitNow Lib "libc" Alias "_exit" (ByVal status As Integer)

    Function Main(ByVal args As String()) As Integer
        Dim result As Integer = Xunit.Runner.InProc.SystemConsole.ConsoleRunner.Run(args).GetAwaiter().GetResult()
        Console.Out.Flush()
        ExitNow(result)
        Return result
    End Function

End Module
