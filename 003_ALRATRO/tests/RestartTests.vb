' ALRATRO.exe run as a user starts it, with the GC application stand-in that stubs/run installs as
' /solrotia/bin/WELMELIO APP.exe.
Public Class RestartTests

    <Fact>
    Public Sub RestartReplacesTheRunningAppAndEnds()
        Dim oldApp As Process = Process.Start("/solrotia/bin/WELMELIO APP.exe")
        Try
            Dim started As Stopwatch = Stopwatch.StartNew()
            Dim alratro As Process = Process.Start("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ALRATRO.exe") & """")
            Assert.True(alratro.WaitForExit(60000))
            Assert.Equal(0, alratro.ExitCode)
            Assert.True(started.Elapsed.TotalSeconds >= 10)
            Assert.True(oldApp.HasExited)
            Assert.Single(Process.GetProcessesByName("WELMELIO APP"))
        Finally
            For Each app As Process In Process.GetProcessesByName("WELMELIO APP")
                app.Kill()
            Next
        End Try
    End Sub
End Class
