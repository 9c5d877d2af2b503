''' <summary>
''' Entry point of the test run: started with the four values the main menu passes to a program, it hands
''' this assembly to the xunit console runner (copied beside it) in the same process.
''' </summary>
Module TestMain
    Function Main(args As String()) As Integer
        Dim dir As String = AppDomain.CurrentDomain.BaseDirectory
        Dim runnerArgs As New List(Of String) From {Reflection.Assembly.GetExecutingAssembly().Location, "-noappdomain", "-parallel", "none"}
        runnerArgs.AddRange(args.Skip(4))
        Return AppDomain.CurrentDomain.ExecuteAssembly(IO.Path.Combine(dir, "xunit.console.exe"), runnerArgs.ToArray())
    End Function
End Module
