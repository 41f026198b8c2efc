<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The scheduler's data folder that the program reads, made with its onerror folder for each test
''' and cleaned up after it. The licence files are never written: everything runs unregistered.
''' </summary>
Public Class DataFolder
    Implements IDisposable

    Public Shared ReadOnly Dir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "ES_Shutdown_Scheduler")
    Public Shared ReadOnly ErrorLog As String = Path.Combine(Dir, "onerror", "error.txt")
    ReadOnly created As Boolean = Not Directory.Exists(Dir)
    Protected form As status.Form1

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Dir, "onerror"))
    End Sub

    Public Shared Function File(name As String) As String
        Return Path.Combine(Dir, name)
    End Function

    ''' <summary>Writes time.ezi with its five lines for an hour and minute.</summary>
    Public Shared Sub Schedule(type As String, permanent As String, hour As Integer, minute As Integer)
        IO.File.WriteAllLines(File("time.ezi"), {(hour * 60 + minute).ToString, type, permanent, hour.ToString, minute.ToString})
    End Sub

    ''' <summary>Starts the program's own Form1 (My.Forms' default instance, as Form2 reaches it).</summary>
    Public Function LoadForm1() As status.Form1
        form = status.My.MyProject.Forms.Form1
        form.Show()
        Return form
    End Function

    Public Shared Sub Tick(f As status.Form1)
        GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.Timer1, {EventArgs.Empty})
    End Sub

    ''' <summary>Runs action while answering each message box it shows, in order; returns their texts.</summary>
    Public Shared Function Answer(action As Action, ParamArray answers() As DialogResult) As List(Of String)
        Dim texts As New List(Of String)
        Dim pending As New Queue(Of DialogResult)(answers)
        Using answering As New Timer With {.Interval = 100}
            AddHandler answering.Tick,
                Sub()
                    For Each box As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
                        If box.GetType().Name = "MessageBoxForm" AndAlso box.DialogResult = DialogResult.None Then
                            texts.Add(CStr(box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)))
                            box.DialogResult = If(pending.Count > 0, pending.Dequeue(), DialogResult.OK)
                        End If
                    Next
                End Sub
            answering.Start()
            action()
        End Using
        Return texts
    End Function

    ''' <summary>Starts status.exe as its own process, as the README does: through the copy of mono named status beside it.</summary>
    Public Shared Function StartProgram() As Process
        Dim folder = AppDomain.CurrentDomain.BaseDirectory
        Return Process.Start(New ProcessStartInfo(Path.Combine(folder, "status"), """" + Path.Combine(folder, "status.exe") + """") With {.UseShellExecute = False})
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If form IsNot Nothing Then form.Close()
        For Each name In {"time.ezi", "alerts.ezi", "startup.ezi", "Help.chm", "onerror/error.txt"}
            IO.File.Delete(File(name))
        Next
        If created Then Directory.Delete(Dir, True)
    End Sub
End Class
