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
    Public Sub StartupFile_ExitsAtOnce()
        IO.File.WriteAllText(File("startup.ezi"), "")
        Dim program = StartProgram()
        Assert.True(program.WaitForExit(15000))
        Assert.Equal(0, program.ExitCode)
    End Sub
End Class
