Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports Settings = Par2MultiChecker.My.MySettings

''' <summary>The update checks (against the update server stand-in) and the Settings dialog's monitor timers.</summary>
Public Class UpdatesMonitorTests

    ''' <summary>Serves a version.txt and a versioninfo.txt from a folder of the test on a free local port; returns the address.</summary>
    Private Shared Function Serve(ByVal app As App, ByVal version As String, ByRef server As Process) As String
        Dim folder As String = Path.Combine(app.Data, "updates")
        Directory.CreateDirectory(folder)
        File.WriteAllText(Path.Combine(folder, "version.txt"), version)
        File.WriteAllText(Path.Combine(folder, "versioninfo.txt"), "Faster checks.")
        ' Binding to port 0 makes the OS pick a free port. The listener is stopped so the server
        ' can bind that port.
        Dim probe As New TcpListener(IPAddress.Loopback, 0)
        probe.Start()
        Dim address As String = "http://127.0.0.1:" & CType(probe.LocalEndpoint, IPEndPoint).Port & "/"
        probe.Stop()
        ' Runs updateserver.exe under mono with the folder to serve and the address to listen on.
        server = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(Gui.BinFolder, "updateserver.exe") & """ """ & folder & """ " & address) With {.UseShellExecute = False})
        ' Polls until the server returns the expected version.txt content. A WebException while it
        ' is still starting counts as not ready.
        Assert.True(Gui.WaitUntil(Function()
                                      Try
                                          Return New WebClient().DownloadString(address & "version.txt") = version
                                      Catch ex As WebException
                                          Return False
                                      End Try
                                  End Function))
        Return address
    End Function

    <Fact>
    Public Sub TheSettingsDialogFindsNoUpdateThenANewerOneAndOffersItsDownload()
        Dim server As Process = Nothing
        Using app As New App()
            Try
                ' The dialog checks DownloadServer. A served version of 2.21 is expected to count
                ' as no update.
                Settings.Default.DownloadServer = Serve(app, "2.21", server)
                Dim dialog As SettingsDialog = Global.Par2MultiChecker.My.MyProject.Forms.SettingsDialog
                dialog.Show()
                dialog.TabControl1.SelectedTab = dialog.TabPage_Misc
                dialog.Button_CheckForUpdates.PerformClick()
                Assert.True(App.RunUntil(Function() dialog.GroupBox_Updates.Text = "Updates : No new updates were found.", 60))
                dialog.Close()
                File.WriteAllText(Path.Combine(app.Data, "updates", "version.txt"), "2.30")
                ' Setting the My.Forms instance to Nothing makes the next read create a new
                ' dialog, so the second check starts from a fresh form.
                Global.Par2MultiChecker.My.MyProject.Forms.SettingsDialog = Nothing
                dialog = Global.Par2MultiChecker.My.MyProject.Forms.SettingsDialog
                dialog.Show()
                dialog.TabControl1.SelectedTab = dialog.TabPage_Misc
                ' Answers No to the update box, so only the box and the dialog's changed texts are
                ' checked.
                app.Answer = DialogResult.No
                dialog.Button_CheckForUpdates.PerformClick()
                Assert.True(App.RunUntil(Function() app.Boxes.Contains("New Update!"), 60))
                Assert.Equal("Updates : Found v2.30", dialog.GroupBox_Updates.Text)
                Assert.Equal("Download updates", dialog.Button_CheckForUpdates.Text)
            Finally
                ' Resets the settings so later tests see their defaults, and stops the server even
                ' when an assertion fails.
                Settings.Default.Reset()
                server.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub TheCheckAtStartStaysQuietWhenTheServerIsDownAndShowsANewVersion()
        Dim server As Process = Nothing
        Using app As New App()
            Try
                Dim address As String = Serve(app, "2.30", server)
                ' The start-up check reads UpdateServer, pointed here at an address with no
                ' server.
                Settings.Default.UpdateServer = "http://127.0.0.1:9/"
                app.Form.BackgroundWorker_Updates.RunWorkerAsync()
                Assert.True(App.RunUntil(Function() Not app.Form.BackgroundWorker_Updates.IsBusy, 60))
                ' The condition never holds, so this just waits two more units to let any late
                ' message box show.
                App.RunUntil(Function() False, 2)
                ' No box appears when the server cannot be reached.
                Assert.Empty(app.Boxes)
                Settings.Default.UpdateServer = address
                app.Answer = DialogResult.No
                app.Form.BackgroundWorker_Updates.RunWorkerAsync()
                Assert.True(App.RunUntil(Function() app.Boxes.Contains("New Update!"), 60))
            Finally
                Settings.Default.Reset()
                server.Kill()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub TheMonitorTimersQueueTheWatchedFolderAndStartTheQueue()
        Using app As New App()
            app.MakeSet("watched")
            Dim dialog As SettingsDialog = Global.Par2MultiChecker.My.MyProject.Forms.SettingsDialog
            dialog.TextBox_Monitor_Path.Text = app.Data
            dialog.CheckBox_Monitor_SearchPath.Checked = True
            ' Ticking the box enables the path timer. Its interval is then shortened so the test
            ' need not wait long.
            Assert.True(dialog.Timer_MonitorPath.Enabled)
            dialog.Timer_MonitorPath.Interval = 300
            Assert.True(App.RunUntil(Function() app.Form.Par2ListView.Items.Count = 1, 30))
            dialog.CheckBox_Monitor_SearchPath.Checked = False
            ' The second option uses its own timer, which starts the queue.
            dialog.CheckBox_Monitor_PushStart.Checked = True
            Assert.True(dialog.Timer_Monitor.Enabled)
            dialog.Timer_Monitor.Interval = 300
            ' The run is expected to end with the set correct and a "Get a License" box shown.
            Assert.True(App.RunUntil(Function() app.Status(0) = "All files are correct." AndAlso app.Boxes.Contains("Get a License")))
            ' Unticking stops the timer before the app is disposed.
            dialog.CheckBox_Monitor_PushStart.Checked = False
        End Using
    End Sub

End Class
