Imports System.IO

''' <summary>
''' Starts the real program through Gui and checks its first window, its queueing from arguments and
''' a second start, and its open dialogs.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartOpensTheMainWindowAsTheLimitedVersion()
        Using app As New Gui()
            app.Start()
            Assert.NotEqual("", app.MainWindow)
            Assert.False(app.Process.HasExited)
            ' Starting creates the program's folder under the config folder.
            Assert.True(Directory.Exists(Path.Combine(app.Config, "Par2MultiChecker")))
        End Using
    End Sub

    Private Shared Function Par2File(ByVal folder As String, ByVal name As String) As String
        ' Creates the folder if needed and an empty file in it, then returns the file's path.
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, name), "")
        Return Path.Combine(folder, name)
    End Function

    <Fact>
    Public Sub ArgumentsAndASecondStartQueueTheirSets()
        Using app As New Gui()
            Par2File(Path.Combine(app.Data, "one"), "one.par2")
            Par2File(Path.Combine(app.Data, "one"), "one.vol00+01.par2")
            ' One argument is a folder holding a set and its volume, the other a file. Two entries
            ' are expected, so the volume adds no row.
            app.Start(Path.Combine(app.Data, "one"), Par2File(Path.Combine(app.Data, "two"), "two.par2"))
            Assert.NotEqual("", Gui.WaitFor("^Queued files : \( 2 \) - PAR2 \( 2 \) - SFV \( 0 \) - MD5 \( 0 \)$"))
            Dim second As Process = app.Launch(Path.Combine(app.Data, "three"), Par2File(Path.Combine(app.Data, "three"), "three.par2"))
            ' The second start exits, and its arguments show up in the first window, which now
            ' counts three.
            Assert.True(second.WaitForExit(60000))
            Assert.NotEqual("", Gui.WaitFor("^Queued files : \( 3 \) - PAR2 \( 3 \) - SFV \( 0 \) - MD5 \( 0 \)$"))
        End Using
    End Sub

    ''' <summary>
    ''' Ctrl+F and Ctrl+D each from a fresh start: without a window manager, Mono does not give the
    ''' keyboard back to the window once a dialog has closed. Ctrl+D picks the Desktop folder, the
    ''' first entry of its folder tree.
    ''' </summary>
    <Fact>
    Public Sub CtrlFAndCtrlDQueueWhatTheirDialogsPick()
        Using app As New Gui()
            Dim picked As String = Par2File(Path.Combine(app.Data, "picked"), "picked.par2")
            app.Start()
            Gui.Keys(Gui.Title, "ctrl+f")
            Gui.WaitFor("^Open$")
            Gui.Type(picked)
            Gui.Keys("^Open$", "Return")
            Assert.NotEqual("", Gui.WaitFor("^Queued files : \( 1 \) - PAR2 \( 1 \)"))
        End Using
        Using app As New Gui()
            ' The file goes in Desktop under the test's home folder, the first entry the folder
            ' dialog shows.
            Par2File(Path.Combine(app.Home, "Desktop"), "desktop.par2")
            app.Start()
            Gui.Keys(Gui.Title, "ctrl+d")
            ' Clicks below the dialog's label to pick that first entry.
            Gui.ClickBelow("^Select the Folder that Contains Files:", 60, 14)
            Gui.Click("^OK$")
            Assert.NotEqual("", Gui.WaitFor("^Queued files : \( 1 \) - PAR2 \( 1 \)"))
        End Using
    End Sub

End Class
