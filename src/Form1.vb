''' <summary>
''' Tray-only status window. It never shows itself; the tray icon and its menu are the whole
''' interface. State is reread from files under the shared application data folder.
''' </summary>
Public Class Form1
    ''' <summary>
    ''' All scheduler files (licence, time.ezi, alerts.ezi, startup.ezi, the error log, Help.chm)
    ''' are found below this folder in ES_Shutdown_Scheduler.
    ''' </summary>
    Dim path As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)
    Dim protype As String = "N/A"
    Dim protime As String = "N/A"
    Dim perm As String = "N/A"
    ''' <summary>
    ''' Counts timer ticks while the two-minute warning text is in the balloon. 0 means the normal
    ''' status text may be written. It runs 1 to 5, then resets, so the warning stays about five
    ''' ticks (about 30 s at 6000 ms).
    ''' </summary>
    Dim warningTicks As Byte = 0
    Dim registered As Boolean = False
    ''' <summary>
    ''' Set once the warning balloon has been shown, so the same match does not pop it again every
    ''' tick. It is cleared when warningTicks wraps or the schedule is cancelled.
    ''' </summary>
    Dim warningShown As Boolean = False

    ''' <summary>
    ''' Returns True only if a same-named process started earlier than this one. The newest copy
    ''' quits and the first keeps running.
    ''' </summary>
    Private Function AlreadyRunning() As Boolean

        Dim crtProc = Process.GetCurrentProcess
        Dim exeName = crtProc.ProcessName
        Dim prcList() As Process = Process.GetProcessesByName(exeName)

        If prcList.Length() = 1 Then
            Return False
        Else
            For i = 0 To prcList.Length - 1
                ' StartTime can throw for processes this user may not inspect. Form1_Load catches
                ' that and carries on as if none were running.
                If DateTime.Compare(prcList(i).StartTime, _
                                    crtProc.StartTime) < 0 _
                                    Then
                    Return True
                End If
            Next
        End If
        Return False

    End Function

    ''' <summary>
    ''' Hides the tray icon on close so it does not linger until the mouse passes over it.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        NotifyIcon1.Visible = False
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If AlreadyRunning() Then
                MessageBox.Show("Another instance is already running.", "Already Running", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End
            End If
        Catch ex As Exception

        End Try

        ' Counts as registered only when both licence files exist. Registration only removes the
        ' "[Unregistered]" line from balloons.
        Dim licencegg As Boolean = My.Computer.FileSystem.FileExists(path + "\ES_Shutdown_Scheduler\licence.ezl")
        If licencegg = True Then
            Dim registeredd As Boolean = My.Computer.FileSystem.FileExists(path + "\ES_Shutdown_Scheduler\config\licence.ezi")

            If registeredd = True Then
                registered = True
            End If
        End If
        Me.Hide()
        ' If startup.ezi exists, this companion exits at once without showing an icon.
        If My.Computer.FileSystem.FileExists(path + "/ES_Shutdown_Scheduler/startup.ezi") Then
            End
        Else
            NotifyIcon1.Visible = True
        End If
        Try
            ' The alerts setting is kept in lblalerts.Text as "true" or "false". Timer1_Tick reads
            ' it there.
            If My.Computer.FileSystem.FileExists(path + "/ES_Shutdown_Scheduler/alerts.ezi") Then
                lblalerts.Text = "true"
            End If
            If My.Computer.FileSystem.FileExists(path + "\ES_Shutdown_Scheduler\time.ezi") Then
                Dim sr As System.IO.StreamReader = System.IO.File.OpenText(path + "\ES_Shutdown_Scheduler\time.ezi")

                Do While sr.Peek() <> -1
                    ListBox2.Items.Add(sr.ReadLine())
                Loop
                sr.Close()
                '----------------------------------------------------------------
                If ListBox2.Items(1).ToString = "s" Then
                    protype = "Shutdown"
                ElseIf ListBox2.Items(1).ToString = "r" Then
                    protype = "Restart"
                ElseIf ListBox2.Items(1).ToString = "h" Then
                    protype = "Hibernate"
                End If
                '---------------------------------------------------------
                If ListBox2.Items(2).ToString = "p" Then
                    perm = "Yes"
                Else
                    perm = "No"
                End If
                '------------------------------------------------------------
                Dim am As String = ""
                ' Hours 12-23 are PM, hours 0 and 13-23 move by 12, and minutes under 10 get a
                ' leading zero. For example, hour 14 and minute 5 become "2:05 PM".
                If Val(ListBox2.Items(3)) < 12 Then
                    am = "AM"
                    If Val(ListBox2.Items(4)) < 10 Then
                        protime = ((Val(ListBox2.Items(3)) + 11) Mod 12 + 1).ToString & ":0" & ListBox2.Items(4) & " " & am
                    Else
                        protime = ((Val(ListBox2.Items(3)) + 11) Mod 12 + 1).ToString & ":" & ListBox2.Items(4) & " " & am

                    End If
                Else
                    am = "PM"
                    If Val(ListBox2.Items(4)) < 10 Then
                        protime = ((Val(ListBox2.Items(3)) + 11) Mod 12 + 1).ToString & ":0" & ListBox2.Items(4) & " " & am
                    Else
                        protime = ((Val(ListBox2.Items(3)) + 11) Mod 12 + 1).ToString & ":" & ListBox2.Items(4) & " " & am
                    End If
                End If

            End If
            '-------------------------------------------------------------
            NotifyIcon1.BalloonTipTitle = "Current Process"
            If registered = True Then
                NotifyIcon1.BalloonTipText = "Type: " + protype + vbNewLine + "Time: " + protime + vbNewLine + "Permanent: " + perm
            Else
                NotifyIcon1.BalloonTipText = "Type: " + protype + vbNewLine + "Time: " + protime + vbNewLine + "Permanent: " + perm + vbNewLine + "[Unregistered]"
            End If
        Catch ex As Exception
            ' Appends, so each failure adds a tagged entry. The number in brackets tells which
            ' handler failed.
            My.Computer.FileSystem.WriteAllText(path + "\ES_Shutdown_Scheduler\onerror\error.txt", vbNewLine + "Status (1) - " + ex.ToString, True)
            MsgBox("Exception Handled - Please contact me to fix this problem")
        End Try

        If protype = "N/A" Then
            CancelToolStripMenuItem.Text = "No Proccess"
        Else
            CancelToolStripMenuItem.Text = "Cancel " + protype

        End If
        Me.Visible = False

    End Sub

    Private Sub CancelToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelToolStripMenuItem.Click
        Try

            ' This text is compared with the exact string set in Form1_Load and Timer1_Tick. All
            ' three must stay spelled the same.
            If CancelToolStripMenuItem.Text <> "No Proccess" Then
                DialogResult = MessageBox.Show("Are you sure you wish to abort the current " + protype + " proccess at " + protime + "?", "Confirm Cancellation", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If DialogResult = System.Windows.Forms.DialogResult.Yes Then
                    If My.Computer.FileSystem.FileExists(path + "\ES_Shutdown_Scheduler\time.ezi") Then
                        ' The scheduled action is cancelled by deleting time.ezi. Nothing else
                        ' holds the schedule.
                        My.Computer.FileSystem.DeleteFile(path + "\ES_Shutdown_Scheduler\time.ezi", FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
                        CancelToolStripMenuItem.Text = "No Proccess"
                        MessageBox.Show("Abort acknowledged - " + protype + " cancelled!", "Abort Acknowledged", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        protype = "N/A"
                        protime = "N/A"
                        perm = "N/A"
                        ' Resets the warning counter and flag so the next tick writes the normal
                        ' status text again and a later schedule is warned of.
                        warningTicks = 0
                        warningShown = False
                        NotifyIcon1.BalloonTipTitle = "Current Process"
                        If registered = True Then
                            NotifyIcon1.BalloonTipText = "Type: " + protype + vbNewLine + "Time: " + protime + vbNewLine + "Permanent: " + perm
                        Else
                            NotifyIcon1.BalloonTipText = "Type: " + protype + vbNewLine + "Time: " + protime + vbNewLine + "Permanent: " + perm + vbNewLine + "[Unregistered]"
                        End If
                    Else
                        MessageBox.Show("No Scheduled proccess to abort!", "Abort Acknowledged", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(path + "\ES_Shutdown_Scheduler\onerror\error.txt", vbNewLine + "Status (2) - " + ex.ToString, True)
            MsgBox("Exception Handled - Please contact me to fix this problem")
        End Try
    End Sub

    ''' <summary>
    ''' End skips FormClosing, so the icon is hidden here first.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        NotifyIcon1.Visible = False
        End
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Cleared each tick so lines from the previous read do not pile up ahead of the new ones.
        ListBox2.Items.Clear()

        Try
            If My.Computer.FileSystem.FileExists(path + "\ES_Shutdown_Scheduler\time.ezi") Then
                Dim sr As System.IO.StreamReader = System.IO.File.OpenText(path + "\ES_Shutdown_Scheduler\time.ezi")

                Do While sr.Peek() <> -1
                    ListBox2.Items.Add(sr.ReadLine())
                Loop
                sr.Close()
                '----------------------------------------------------------------
                If ListBox2.Items(1).ToString = "s" Then
                    protype = "Shutdown"
                ElseIf ListBox2.Items(1).ToString = "r" Then
                    protype = "Restart"
                ElseIf ListBox2.Items(1).ToString = "h" Then
                    protype = "Hibernate"
                End If
                '---------------------------------------------------------
                If ListBox2.Items(2).ToString = "p" Then
                    perm = "Yes"
                Else
                    perm = "No"
                End If
                If lblalerts.Text = "true" Then
                    Dim warningMinute As Integer
                    ' Target is two minutes before the scheduled minute, wrapping past midnight.
                    ' 600 (10:00) gives 598 (9:58), 0 gives 1438 (23:58), and 1 gives 1439.
                    Select Case CInt(ListBox2.Items(0))
                        Case 0
                            warningMinute = 1438
                        Case 1
                            warningMinute = 1439
                        Case Else
                            warningMinute = CInt(ListBox2.Items(0)) - 2
                    End Select
                    ' Compared to the current minute of the day. A 6 s tick lands inside each
                    ' minute several times, so the match is not missed.
                    If warningMinute = (DateTime.Now.Hour * 60) + DateTime.Now.Minute Then
                        If warningShown = False Then

                            warningTicks = 1
                            NotifyIcon1.BalloonTipTitle = "Process Scheduled Soon"
                            If registered = True Then
                                NotifyIcon1.BalloonTipText = "A " + protype + " is scheduled within 2 minutes"
                            Else
                                NotifyIcon1.BalloonTipText = "A " + protype + " is scheduled within 2 minutes" + vbNewLine + "[Unregistered]"
                            End If
                            NotifyIcon1.ShowBalloonTip(30)
                            warningShown = True
                        End If
                    End If
                End If
                '------------------------------------------------------------
                Dim am As String = ""
                If Val(ListBox2.Items(3)) < 12 Then
                    am = "AM"
                    If Val(ListBox2.Items(4)) < 10 Then
                        protime = ((Val(ListBox2.Items(3)) + 11) Mod 12 + 1).ToString & ":0" & ListBox2.Items(4) & " " & am
                    Else
                        protime = ((Val(ListBox2.Items(3)) + 11) Mod 12 + 1).ToString & ":" & ListBox2.Items(4) & " " & am

                    End If
                Else
                    am = "PM"
                    If Val(ListBox2.Items(4)) < 10 Then
                        protime = ((Val(ListBox2.Items(3)) + 11) Mod 12 + 1).ToString & ":0" & ListBox2.Items(4) & " " & am
                    Else
                        protime = ((Val(ListBox2.Items(3)) + 11) Mod 12 + 1).ToString & ":" & ListBox2.Items(4) & " " & am

                    End If
                End If

            Else
                protype = "N/A"
                protime = "N/A"
                perm = "N/A"

            End If
            ' While warningTicks is nonzero the warning text is left in place. Only the counter
            ' advances.
            If warningTicks = 0 Then
                NotifyIcon1.BalloonTipTitle = "Current Process"
                If registered = True Then
                    NotifyIcon1.BalloonTipText = "Type: " + protype + vbNewLine + "Time: " + protime + vbNewLine + "Permanent: " + perm
                Else
                    NotifyIcon1.BalloonTipText = "Type: " + protype + vbNewLine + "Time: " + protime + vbNewLine + "Permanent: " + perm + vbNewLine + "[Unregistered]"
                End If
            ElseIf warningTicks = 5 Then
                warningShown = False
                warningTicks = 0
            Else
                warningTicks = warningTicks + 1
            End If

        Catch ex As Exception
            My.Computer.FileSystem.WriteAllText(path + "\ES_Shutdown_Scheduler\onerror\error.txt", vbNewLine + "Status (3) - " + ex.ToString, True)
            MsgBox("Exception Handled - Please contact me to fix this problem")
        End Try

        If protype = "N/A" Then
            CancelToolStripMenuItem.Text = "No Proccess"
        Else
            CancelToolStripMenuItem.Text = "Cancel " + protype
        End If
    End Sub


    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseDoubleClick
        NotifyIcon1.ShowBalloonTip(10)
    End Sub


    Private Sub SettingsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsToolStripMenuItem.Click
        Form2.Show()
    End Sub

    Private Sub HelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripMenuItem.Click
        Process.Start(path + "\ES_Shutdown_Scheduler\Help.chm")
    End Sub
End Class
