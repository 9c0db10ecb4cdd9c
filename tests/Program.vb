Imports NUnit.Framework.Api
Imports NUnit.Framework.Interfaces
Imports NUnit.Framework.Internal

' Runs this assembly's NUnit tests with the framework's own runner (NUnitLite and the console
' runner are not to be had here) and prints each failure and the closing count. With "--job exit"
' it instead does the Exit job, which ends the process, in a process of its own.
Public Class Program
    Public Shared Function Main(args() As String) As Integer
        If args.Length = 2 AndAlso args(0) = "--job" Then Return ChildJobs.Run(args(1))
        Dim runner As New NUnitTestAssemblyRunner(New DefaultTestAssemblyBuilder())
        runner.Load(GetType(Program).Assembly, New Dictionary(Of String, Object))
        Dim result As ITestResult = runner.Run(TestListener.NULL, TestFilter.Empty)
        PrintFailures(result)
        Console.WriteLine("{0} passed, {1} failed", result.PassCount, result.FailCount)
        ' Windows Forms keeps threads of its own alive; the run ends here.
        Environment.Exit(If(result.FailCount = 0 AndAlso result.PassCount > 0, 0, 1))
        Return 0
    End Function

    Private Shared Sub PrintFailures(result As ITestResult)
        If Not result.HasChildren AndAlso result.ResultState.Status = TestStatus.Failed Then
            Console.WriteLine("FAILED {0}: {1}{2}{3}", result.FullName, result.Message, vbLf, result.StackTrace)
        End If
        For Each child As ITestResult In result.Children
            PrintFailures(child)
        Next
    End Sub
End Class
