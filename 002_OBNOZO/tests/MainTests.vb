' The scan through the Main form as the program shows it: the installed app is the file of that
' literal name in the working directory, and Mono reports no removable drive.
Public Class MainTests

    <Fact>
    Public Sub ScanWithoutANewerUpdateEndsInExit()
        IO.File.WriteAllText("c:\solrotia\bin\WELMELIO APP.exe", "")
        Using form As New OBNOZO.Main()
            form.Show()
            Dim until As DateTime = DateTime.Now.AddSeconds(10)
            While Not form.Controls("ButtonExit").Visible AndAlso DateTime.Now < until
                Application.DoEvents()
                Threading.Thread.Sleep(20)
            End While
            Assert.Equal("There doesn't appear to be an update that is newer.", form.Controls("Label4").Text)
            Assert.Equal("Press EXIT when ready", form.Controls("Label5").Text)
            Assert.True(form.Controls("ButtonExit").Visible)
            Assert.False(form.Controls("ButtonYes").Visible)
            Assert.False(form.Controls("ButtonNo").Visible)
        End Using
    End Sub
End Class
