''' <summary>
''' Checks Form1's tray balloon and cancel caption against time.ezi as written by Schedule: after
''' load, after a tick, after the file is removed, close to the scheduled time and when the file is
''' malformed. AssertStatus is the shared check, also used by MenuTests.
''' </summary>
Public Class StatusTests
    Inherits DataFolder

    Shared Sub AssertStatus(f As status.Form1, type As String, time As String, permanent As String, caption As String)
        Assert.Equal("Current Process", f.NotifyIcon1.BalloonTipTitle)
        Assert.Equal("Type: " + type + vbNewLine + "Time: " + time + vbNewLine + "Permanent: " + permanent + vbNewLine + "[Unregistered]", f.NotifyIcon1.BalloonTipText)
        Assert.Equal(caption, f.CancelToolStripMenuItem.Text)
    End Sub

    ''' <summary>
    ''' Hours past 12 show as PM less 12 and minutes get two digits: 14:30 shows 2:30 PM, while 9:05
    ''' stays AM.
    ''' </summary>
    <Theory>
    <InlineData("s", "p", 9, 5, "Shutdown", "9:05 AM", "Yes")>
    <InlineData("r", "n", 14, 30, "Restart", "2:30 PM", "No")>
    <InlineData("h", "p", 23, 7, "Hibernate", "11:07 PM", "Yes")>
    Public Sub Status_FollowsTimeEzi_OnLoadAndTick(type As String, permanent As String, hour As Integer, minute As Integer, name As String, time As String, yesNo As String)
        Dim f = LoadForm1()
        AssertStatus(f, "N/A", "N/A", "N/A", "No Proccess")
        Schedule(type, permanent, hour, minute)
        Tick(f)
        AssertStatus(f, name, time, yesNo, "Cancel " + name)
        f.Close()
        ' A reloaded form picks the schedule up during load, before any tick.
        f = LoadForm1()
        AssertStatus(f, name, time, yesNo, "Cancel " + name)
        IO.File.Delete(File("time.ezi"))
        Tick(f)
        AssertStatus(f, "N/A", "N/A", "N/A", "No Proccess")
    End Sub

    <Fact>
    Public Sub Warning_TwoMinutesAhead_HeldFiveTicks_OnlyWithAlerts_AgainAfterCancel()
        ' Near a minute's end the clock could roll over mid-test and leave the target one minute
        ' away; at 10:58:55 it sleeps 6 s to 10:59:01.
        If Now.Second >= 50 Then Threading.Thread.Sleep((61 - Now.Second) * 1000)
        ' Minutes since midnight, two ahead, wrapping at midnight: at 23:59 this gives 1,
        ' scheduled as 0:01.
        Dim target = (Now.Hour * 60 + Now.Minute + 2) Mod 1440
        Schedule("h", "n", target \ 60, target Mod 60)
        Dim f = LoadForm1()
        Tick(f)
        Assert.Equal("Current Process", f.NotifyIcon1.BalloonTipTitle)
        f.Close()

        IO.File.WriteAllText(File("alerts.ezi"), "")
        f = LoadForm1()
        For i = 1 To 5
            Tick(f)
            Assert.Equal("Process Scheduled Soon", f.NotifyIcon1.BalloonTipTitle)
            Assert.Equal("A Hibernate is scheduled within 2 minutes" + vbNewLine + "[Unregistered]", f.NotifyIcon1.BalloonTipText)
        Next
        Schedule("h", "n", (target \ 60 + 1) Mod 24, target Mod 60)
        Tick(f)
        Assert.Equal("Current Process", f.NotifyIcon1.BalloonTipTitle)

        Schedule("h", "n", target \ 60, target Mod 60)
        Tick(f)
        Answer(Sub() f.CancelToolStripMenuItem.PerformClick(), DialogResult.Yes)
        Schedule("h", "n", target \ 60, target Mod 60)
        Tick(f)
        Assert.Equal("Process Scheduled Soon", f.NotifyIcon1.BalloonTipTitle)
    End Sub

    <Fact>
    Public Sub BrokenTimeEzi_IsLoggedAndTheProgramCarriesOn()
        ' Two of the five lines only: the failure is logged under tag 1 on load and tag 3 on tick,
        ' one box each time, and the caption still follows the type on the second line.
        IO.File.WriteAllLines(File("time.ezi"), {"600", "s"})
        Dim f As status.Form1 = Nothing
        Dim boxes = Answer(Sub() f = LoadForm1())
        Assert.Equal({"Exception Handled - Please contact me to fix this problem"}, boxes)
        Assert.Contains(vbNewLine + "Status (1) - System.ArgumentOutOfRangeException", IO.File.ReadAllText(ErrorLog))
        Assert.Equal("Cancel Shutdown", f.CancelToolStripMenuItem.Text)

        boxes = Answer(Sub() Tick(f))
        Assert.Single(boxes)
        Assert.Contains(vbNewLine + "Status (3) - System.ArgumentOutOfRangeException", IO.File.ReadAllText(ErrorLog))
        Assert.Equal("Cancel Shutdown", f.CancelToolStripMenuItem.Text)
    End Sub
End Class
