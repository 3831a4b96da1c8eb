' ALRATRO.exe run as a user starts it, with two running copies of the GC application stand-in that
' stubs/run installs as /solrotia/bin/WELMELIO APP.exe. Each runs in its own session, as if the user had
' started it, so that this test process does not reap it the moment ALRATRO kills it.
Public Class RestartTests

    <Fact>
    Public Sub RestartReplacesTheRunningAppsAndEnds()
        Process.Start("setsid", "-f ""/solrotia/bin/WELMELIO APP.exe""").WaitForExit()
        Process.Start("setsid", "-f ""/solrotia/bin/WELMELIO APP.exe""").WaitForExit()
        Threading.Thread.Sleep(500)
        Try
            Dim oldApps As Integer() = Process.GetProcessesByName("WELMELIO APP").Select(Function(app) app.Id).ToArray()
            Assert.Equal(2, oldApps.Length)
            Dim started As Stopwatch = Stopwatch.StartNew()
            Dim alratro As Process = Process.Start("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ALRATRO.exe") & """")
            Assert.True(alratro.WaitForExit(60000))
            Assert.Equal(0, alratro.ExitCode)
            Assert.True(started.Elapsed.TotalSeconds >= 10)
            Assert.DoesNotContain(Process.GetProcessesByName("WELMELIO APP").Single().Id, oldApps)
        Finally
            For Each app As Process In Process.GetProcessesByName("WELMELIO APP")
                app.Kill()
            Next
        End Try
    End Sub
End Class
