Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

''' <summary>
''' Runs this assembly's tests on the main thread, as the forms need one UI thread, with this
''' folder as the programs' folder. An argument is a regular expression on the tests' full names.
''' Prints each result and the line "N passed, N failed".
''' </summary>
Public Module Runner
    ''' <summary>The console itself: NUnit redirects Console.Out while a test runs.</summary>
    Private ReadOnly mobjOut As TextWriter = Console.Out

    <STAThread()>
    Function Main(ByVal args() As String) As Integer
        Dim lobjRunner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        lobjRunner.Load(GetType(Runner).Assembly, New Dictionary(Of String, Object) From {
            {"RunOnMainThread", True}, {"NumberOfTestWorkers", 0}})
        Dim lobjFilter As TestFilter = TestFilter.Empty
        If args.Length > 0 Then lobjFilter = TestFilter.FromXml("<filter><test re=""1"">" & Security.SecurityElement.Escape(args(0)) & "</test></filter>")
        Dim lobjResult As ITestResult = lobjRunner.Run(New Listener, lobjFilter)
        Console.WriteLine("{0} passed, {1} failed", lobjResult.PassCount, lobjResult.FailCount)
        Return If(lobjResult.FailCount = 0 AndAlso lobjResult.PassCount > 0, 0, 1)
    End Function

    Private Class Listener
        Implements ITestListener

        Public Sub TestStarted(ByVal test As ITest) Implements ITestListener.TestStarted
        End Sub

        Public Sub TestFinished(ByVal result As ITestResult) Implements ITestListener.TestFinished
            If result.Test.IsSuite AndAlso result.ResultState.Status <> TestStatus.Failed Then Return
            If result.Test.IsSuite AndAlso result.ResultState.Site <> FailureSite.SetUp Then Return
            mobjOut.WriteLine("{0} {1}", result.ResultState.Status.ToString().ToUpper(), result.FullName)
            If result.ResultState.Status = TestStatus.Failed Then mobjOut.WriteLine(result.Message & vbLf & result.StackTrace)
        End Sub

        Public Sub TestOutput(ByVal output As TestOutput) Implements ITestListener.TestOutput
            mobjOut.Write(output.Text)
        End Sub

        Public Sub SendMessage(ByVal message As TestMessage) Implements ITestListener.SendMessage
        End Sub
    End Class
End Module
