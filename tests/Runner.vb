Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

''' <summary>
''' Runs the tests inside this process on its main thread, so the program's start arguments
''' (server, database, user, password, port, employee, mission) are the process's command line,
''' as the forms read them. Arguments after "--" pick tests whose full name matches a pattern.
''' </summary>
Public Module Runner
    <STAThread>
    Public Function Main(args As String()) As Integer
        Dim pattern = String.Join("|", args.SkipWhile(Function(a) a <> "--").Skip(1))
        Dim settings As New Dictionary(Of String, Object) From {{"NumberOfTestWorkers", 0}}
        Dim runner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        runner.Load(GetType(Runner).Assembly, settings)
        Dim filter = If(pattern = "", TestFilter.Empty, TestFilter.FromXml($"<filter><test re=""1"">{Security.SecurityElement.Escape(pattern)}</test></filter>"))
        Dim out = Console.Out
        Dim result = runner.Run(New Listener(out), filter)
        Console.SetOut(out)
        Console.WriteLine()
        Console.WriteLine($"{result.PassCount} passed, {result.FailCount} failed")
        Return If(result.FailCount = 0 AndAlso result.PassCount > 0, 0, 1)
    End Function

    Private Class Listener
        Implements ITestListener
        Private ReadOnly out As IO.TextWriter

        Public Sub New(aOut As IO.TextWriter)
            out = aOut
        End Sub

        Public Sub TestStarted(test As ITest) Implements ITestListener.TestStarted
        End Sub

        Public Sub TestFinished(result As ITestResult) Implements ITestListener.TestFinished
            If result.Test.IsSuite Then Exit Sub
            out.WriteLine($"{result.ResultState.Status.ToString().ToUpper()}: {result.FullName}")
            If result.ResultState.Status = TestStatus.Failed Then out.WriteLine(result.Message & vbLf & result.StackTrace)
        End Sub

        Public Sub TestOutput(output As TestOutput) Implements ITestListener.TestOutput
            out.Write(output.Text)
        End Sub

        Public Sub SendMessage(message As TestMessage) Implements ITestListener.SendMessage
        End Sub
    End Class
End Module
