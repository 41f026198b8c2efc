''' <summary>
''' Drives Form1's Cancel, Settings and Help menu items against the fresh data folder from
''' DataFolder, checking which files each leaves behind and what Form1 then shows. Message boxes are
''' answered through Answer, which returns their texts in order, so each assertion pins both the
''' questions asked and the path the replies take.
''' </summary>
Public Class MenuTests
    Inherits DataFolder

    <Fact>
    Public Sub Cancel_AsksThenDeletesTheSchedule()
        Schedule("r", "p", 22, 30)
        Dim f = LoadForm1()
        Dim cancel As Action = Sub() f.CancelToolStripMenuItem.PerformClick()

        ' Answering No keeps time.ezi; type r at 22:30 reads as a Restart at 10:30 PM.
        Assert.Equal({"Are you sure you wish to abort the current Restart proccess at 10:30 PM?"}, Answer(cancel, DialogResult.No))
        Assert.True(IO.File.Exists(File("time.ezi")))

        ' Yes deletes the file, and a second box then acknowledges the abort.
        Assert.Equal({"Are you sure you wish to abort the current Restart proccess at 10:30 PM?", "Abort acknowledged - Restart cancelled!"}, Answer(cancel, DialogResult.Yes))
        Assert.False(IO.File.Exists(File("time.ezi")))
        StatusTests.AssertStatus(f, "N/A", "N/A", "N/A", "No Proccess")
        Assert.Empty(Answer(cancel))

        Schedule("r", "p", 22, 30)
        ' The tick loads the new file into Form1; deleting it afterwards means the question is
        ' still asked, but Yes finds nothing to remove and the second box says so, with nothing
        ' logged.
        Tick(f)
        IO.File.Delete(File("time.ezi"))
        Assert.Equal("No Scheduled proccess to abort!", Answer(cancel, DialogResult.Yes)(1))
        Assert.False(IO.File.Exists(ErrorLog))
    End Sub

    <Fact>
    Public Sub Settings_WritesTheFilesAndTellsForm1()
        Dim f = LoadForm1()
        f.SettingsToolStripMenuItem.PerformClick()
        Dim settings = status.My.MyProject.Forms.Form2
        Assert.True(settings.Visible)
        Assert.False(settings.chkalerts.Checked)
        Assert.True(settings.chkstartup.Checked)
        settings.chkalerts.Checked = True
        settings.btnok.PerformClick()
        Assert.True(IO.File.Exists(File("alerts.ezi")))
        Assert.Equal("true", f.lblalerts.Text)

        f.SettingsToolStripMenuItem.PerformClick()
        ' Read again from My.Forms because the closed form is disposed, and a later access creates
        ' a new instance.
        settings = status.My.MyProject.Forms.Form2
        Assert.True(settings.chkalerts.Checked)
        settings.chkalerts.Checked = False
        settings.chkstartup.Checked = False
        settings.btnok.PerformClick()
        Assert.False(IO.File.Exists(File("alerts.ezi")))
        Assert.Equal("false", f.lblalerts.Text)
        Assert.True(IO.File.Exists(File("startup.ezi")))
    End Sub

    <Fact>
    Public Sub Help_HandsHelpChmToTheSystem()
        Dim f = LoadForm1()
        IO.File.WriteAllText(File("Help.chm"), "")
        Assert.Contains("Access denied", Assert.Throws(Of ComponentModel.Win32Exception)(Sub() f.HelpToolStripMenuItem.PerformClick()).Message)
        IO.File.Delete(File("Help.chm"))
        Assert.Contains("Cannot find the specified file", Assert.Throws(Of ComponentModel.Win32Exception)(Sub() f.HelpToolStripMenuItem.PerformClick()).Message)
    End Sub
End Class
