''' <summary>
''' Runs status.exe as a separate process through StartProgram and watches it only from outside:
''' that it stays up without logging errors, that a second copy shows an Already Running box and
''' exits after it is dismissed, and that startup.ezi makes it quit at once. Tests that leave a copy
''' running kill it in Finally.
''' </summary>
Public Class StartTests
    Inherits DataFolder

    <Fact>
    Public Sub Start_KeepsRunningWithoutErrors()
        Schedule("s", "p", 22, 5)
        Dim program = StartProgram()
        Try
            Threading.Thread.Sleep(7000)
            Assert.False(program.HasExited)
            Assert.False(IO.File.Exists(ErrorLog))
        Finally
            program.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub SecondCopy_ShowsAlreadyRunningThenExits()
        Dim first = StartProgram()
        Dim second As Process = Nothing
        Try
            Threading.Thread.Sleep(3000)
            second = StartProgram()
            Dim box = ""
            ' Polls up to 40 times at half-second steps, about 20 seconds, for a window titled
            ' exactly Already Running; xdotool prints its id or nothing.
            For tries = 1 To 40
                Threading.Thread.Sleep(500)
                box = Xdotool("search --name ""^Already Running$""").Trim()
                If box <> "" Then Exit For
            Next
            Assert.NotEqual("", box)
            Xdotool("key --window " + box + " Return")
            Assert.True(second.WaitForExit(15000))
            Assert.Equal(0, second.ExitCode)
            Assert.False(first.HasExited)
        Finally
            If second IsNot Nothing AndAlso Not second.HasExited Then second.Kill()
            first.Kill()
        End Try
    End Sub

    ''' <summary>
    ''' Reads all output before waiting, so a full pipe cannot stall the tool.
    ''' </summary>
    Private Shared Function Xdotool(arguments As String) As String
        Using tool = Process.Start(New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True})
            Dim output = tool.StandardOutput.ReadToEnd()
            tool.WaitForExit()
            Return output
        End Using
    End Function

    <Fact>
    Public Sub StartupFile_ExitsAtOnce()
        IO.File.WriteAllText(File("startup.ezi"), "")
        Dim program = StartProgram()
        Assert.True(program.WaitForExit(15000))
        Assert.Equal(0, program.ExitCode)
    End Sub
End Class
