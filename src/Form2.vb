''' <summary>
''' Settings window. Each setting is the presence of a file in the scheduler's folder.
''' </summary>
Public Class Form2
    ''' <summary>
    ''' Machine-wide application data folder; every setting file sits in its ES_Shutdown_Scheduler
    ''' subfolder.
    ''' </summary>
    Dim path As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.CommonApplicationData)

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Alerts count as on when alerts.ezi exists, so a fresh folder shows them off.
        chkalerts.Checked = My.Computer.FileSystem.FileExists(path + "/ES_Shutdown_Scheduler/alerts.ezi")
        ' Startup is inverted: startup.ezi marks it off, so the box is checked while the file is
        ' absent.
        chkstartup.Checked = Not My.Computer.FileSystem.FileExists(path + "/ES_Shutdown_Scheduler/startup.ezi")
    End Sub

    Private Sub btnok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnok.Click
        Try
            If chkalerts.Checked = True Then
                ' Empty text with append False creates or empties the file; only its presence is
                ' ever read back.
                My.Computer.FileSystem.WriteAllText(path + "/ES_Shutdown_Scheduler/alerts.ezi", "", False)
                ' The running Form1 reads the alerts setting from lblalerts.Text on each tick.
                Form1.lblalerts.Text = "true"
            Else
                If My.Computer.FileSystem.FileExists(path + "/ES_Shutdown_Scheduler/alerts.ezi") Then
                    My.Computer.FileSystem.DeleteFile(path + "/ES_Shutdown_Scheduler/alerts.ezi")
                End If
                Form1.lblalerts.Text = "false"
            End If
            If chkstartup.Checked = True Then
                ' Checking first keeps a setting that is already off from raising an error; the
                ' alerts branch does the same.
                If My.Computer.FileSystem.FileExists(path + "/ES_Shutdown_Scheduler/startup.ezi") Then
                    My.Computer.FileSystem.DeleteFile(path + "/ES_Shutdown_Scheduler/startup.ezi")
                End If
            Else
                My.Computer.FileSystem.WriteAllText(path + "/ES_Shutdown_Scheduler/startup.ezi", "", False)
            End If
            ' Reached only when every file step succeeded; after an error the window stays open.
            Me.Close()
        Catch ex As Exception
            ' Appends, so earlier entries survive; the number tags which handler logged the entry.
            My.Computer.FileSystem.WriteAllText(path + "\ES_Shutdown_Scheduler\onerror\error.txt", vbNewLine + "Status (4) - " + ex.ToString, True)
            MsgBox("Exception Handled - Please contact me to fix this problem")
        End Try
    End Sub
End Class
