''' <summary>
''' Exit ends the whole process, so it runs in a test process of its own whose standard output
''' the test reads.
''' </summary>
<TestFixture> Public Class ChildJobs

    Shared Function Run(job As String) As Integer
        Dim form = OpenForm()
        MenuItem(PressTray(form), "&Exit").PerformClick()
        Console.WriteLine("still running")
        Return 0
    End Function

    <Test> Public Sub ExitEndsTheProgram()
        Dim info As New ProcessStartInfo(Process.GetCurrentProcess().MainModule.FileName, """" & GetType(ChildJobs).Assembly.Location & """ --job exit")
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        info.RedirectStandardError = True
        Using child = Process.Start(info)
            Assert.That(child.WaitForExit(20000), Iz.True)
            Assert.That(child.StandardOutput.ReadToEnd(), Does.Not.Contain("still running"))
            Assert.That(child.ExitCode, Iz.EqualTo(0))
        End Using
    End Sub
End Class
