Imports System.IO
Imports System.Reflection
Imports MainForm = Par2MultiChecker.Par2MultiChecker

''' <summary>
''' The main form inside the test process, joined and shown as the program does it but without its
''' Load, whose start-up checks end any process not named Par2MultiChecker.exe: LoadMe and the
''' licence check Verify run as Load runs them, so the tests run as the limited version. Its boxes
''' and dialogs are closed as they open, and their titles kept.
''' </summary>
Public NotInheritable Class App
    Implements IDisposable

    Public ReadOnly Form As MainForm
    Public ReadOnly Data As String = Path.Combine(Path.GetTempPath(), "p2mc-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Boxes As New List(Of String)
    ''' <summary>The texts of the controls on the boxes and dialogs closed so far.</summary>
    Public ReadOnly BoxTexts As New List(Of String)
    ''' <summary>The answer given to each box, as a click on its button would.</summary>
    Public Answer As DialogResult = DialogResult.OK
    Private WithEvents Closer As New Timer With {.Interval = 100}

    Public Sub New()
        Directory.CreateDirectory(Data)
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Data)
        ' Host programs the form starts (Explorer) are the stand-ins in stubs/host; they write their records into HOME.
        Environment.SetEnvironmentVariable("HOME", Data)
        Environment.SetEnvironmentVariable("PATH", Path.Combine(Gui.BinFolder, "..", "stubs", "host") & ":" & Environment.GetEnvironmentVariable("PATH"))
        Global.Par2MultiChecker.My.MyProject.Forms.Par2MultiChecker = Nothing
        Global.Par2MultiChecker.My.MyProject.Forms.SettingsDialog = Nothing
        Form = Global.Par2MultiChecker.My.MyProject.Forms.Par2MultiChecker
        Form.LoadMe()
        GetType(MainForm).GetMethod("Verify", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Form, Nothing)
        ' Load holds the start-up checks, so it is taken off before the form is shown: Mono does
        ' not scroll the controls of a form that is not on the screen.
        Dim loadKey As Object = GetType(Form).GetField("LoadEvent", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        Dim events = CType(GetType(System.ComponentModel.Component).GetProperty("Events", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Form), System.ComponentModel.EventHandlerList)
        events.RemoveHandler(loadKey, events(loadKey))
        Form.Show()
        Closer.Start()
    End Sub

    Private Sub Closer_Tick(sender As Object, e As EventArgs) Handles Closer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If box IsNot Form AndAlso box.Modal Then
                Boxes.Add(box.Text)
                AddTexts(box)
                box.DialogResult = Answer
            End If
        Next
    End Sub

    Private Sub AddTexts(ByVal parent As Control)
        For Each child As Control In parent.Controls
            BoxTexts.Add(child.Text)
            AddTexts(child)
        Next
    End Sub

    ''' <summary>Runs the form's messages until the condition holds.</summary>
    Public Shared Function RunUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 120) As Boolean
        Dim deadline As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > deadline Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return True
    End Function

    ''' <summary>Queues files and folders the way a drop, the command line and a second start do.</summary>
    Public Sub Queue(ParamArray paths As String())
        Form.ListBoxDropped.Items.Clear()
        Form.ListBoxPar2Draged.Items.Clear()
        Form.ListBoxDropped.Items.AddRange(paths)
        Form.DragDropFiles()
        Assert.True(RunUntil(Function() Not Form.Par2BackgroundWorkerDragDrop.IsBusy))
        Application.DoEvents()
    End Sub

    ''' <summary>Clicks Start and waits for the run and its closing boxes.</summary>
    Public Sub Run()
        Form.ToolButton_Start.PerformClick()
        Assert.True(RunUntil(Function() Form.Label_Status.Text = "All jobs are done" AndAlso Boxes.Contains("Get a License")))
    End Sub

    Public Function Status(ByVal row As Integer) As String
        Return Form.Par2ListView.Items(row).SubItems(1).Text
    End Function

    ''' <summary>Makes a folder holding two random files and a PAR2 set of them made by par2.</summary>
    Public Function MakeSet(ByVal folder As String, Optional ByVal name As String = "set", Optional ByVal size As Integer = 60000) As String
        Dim dir As String = Path.Combine(Data, folder)
        Directory.CreateDirectory(dir)
        Dim random As New Random(folder.GetHashCode())
        For Each file As String In {"a.bin", "b.dat"}
            Dim bytes(size) As Byte
            random.NextBytes(bytes)
            IO.File.WriteAllBytes(Path.Combine(dir, file), bytes)
        Next
        Dim par2 As Process = Process.Start(New ProcessStartInfo("par2", "create -q -q -r5 -n2 " & name & ".par2 a.bin b.dat") With {.WorkingDirectory = dir, .UseShellExecute = False})
        par2.WaitForExit()
        Return Path.Combine(dir, name & ".par2")
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Closer.Stop()
        Global.Par2MultiChecker.My.MyProject.Forms.Par2MultiChecker = Nothing
        Global.Par2MultiChecker.My.MyProject.Forms.SettingsDialog = Nothing
        Try
            Directory.Delete(Data, True)
        Catch ex As IOException
        End Try
    End Sub

End Class
