Imports System.IO

''' <summary>PAR2 sets verified and repaired through par2multi.exe (the stand-in over par2cmdline).</summary>
Public Class Par2Tests

    ''' <summary>
    ''' The sets are queued as damaged, good and lost, so status rows 0, 1 and 2 follow that order.
    ''' Damaged gets its first four bytes overwritten, and lost has its data file deleted. Row 2
    ''' must report how many blocks are still needed, and the damaged file must come back byte for
    ''' byte.
    ''' </summary>
    <Fact>
    Public Sub StartVerifiesAGoodSetRepairsADamagedOneAndReportsOneBeyondRepair()
        Using app As New App()
            app.MakeSet("good")
            app.MakeSet("damaged")
            app.MakeSet("lost")
            Dim damaged As String = Path.Combine(app.Data, "damaged", "a.bin")
            Dim original As Byte() = File.ReadAllBytes(damaged)
            ' OpenWrite does not truncate, so only bytes 0 to 3 change and the file keeps its
            ' length.
            Using f As FileStream = File.OpenWrite(damaged)
                f.Write({1, 2, 3, 4}, 0, 4)
            End Using
            File.Delete(Path.Combine(app.Data, "lost", "a.bin"))
            app.Queue(Path.Combine(app.Data, "damaged"), Path.Combine(app.Data, "good"), Path.Combine(app.Data, "lost"))
            app.Run()
            Assert.Equal("Repair complete.", app.Status(0))
            Assert.Equal("All files are correct.", app.Status(1))
            Assert.Matches("^Need \( \d+ \) Blocks\.$", app.Status(2))
            Assert.Equal(original, File.ReadAllBytes(damaged))
            ' Even a three-set run ends with the limited version's unlock box.
            Assert.Contains("Unlock the Unlimited Version", app.Boxes)
        End Using
    End Sub

    ''' <summary>
    ''' Overwrites the first four bytes in place. The length is unchanged, so the set sees a corrupt
    ''' block rather than a missing one.
    ''' </summary>
    Private Shared Sub Damage(ByVal file As String)
        Using f As FileStream = IO.File.OpenWrite(file)
            f.Write({1, 2, 3, 4}, 0, 4)
        End Using
    End Sub

    ''' <summary>
    ''' With Use2Process set, the verify and the repair run as separate steps, and the damaged b.dat
    ''' must still be restored exactly.
    ''' </summary>
    <Fact>
    Public Sub TwoProcessModeVerifiesThenRepairs()
        Using app As New App()
            Dim damaged As String = Path.Combine(Path.GetDirectoryName(app.MakeSet("damaged")), "b.dat")
            Dim original As Byte() = File.ReadAllBytes(damaged)
            Damage(damaged)
            app.Form.Use2Process = True
            app.Queue(Path.Combine(app.Data, "damaged"))
            app.Run()
            Assert.Equal("Repair complete.", app.Status(0))
            Assert.Equal(original, File.ReadAllBytes(damaged))
        End Using
    End Sub

    <Fact>
    Public Sub VerifyOnlyReportsTheSetReadyToRepairAndChangesNothing()
        Using app As New App()
            Dim damaged As String = Path.Combine(Path.GetDirectoryName(app.MakeSet("damaged")), "a.bin")
            Damage(damaged)
            Dim before As Byte() = File.ReadAllBytes(damaged)
            ' VerifyOnly is a shared flag on the form type. It is reset in Finally so a failing
            ' run cannot leave later tests in verify-only mode.
            Global.Par2MultiChecker.Par2MultiChecker.VerifyOnly = True
            Try
                app.Queue(Path.Combine(app.Data, "damaged"))
                app.Run()
            Finally
                Global.Par2MultiChecker.Par2MultiChecker.VerifyOnly = False
            End Try
            Assert.Equal("Ready to Repair Files...", app.Status(0))
            ' The status must stop at ready-to-repair, and the damaged bytes must stay as they
            ' were.
            Assert.Equal(before, File.ReadAllBytes(damaged))
        End Using
    End Sub

    ''' <summary>
    ''' The good set's par2 file is deleted only after it was queued, so the queue holds a path that
    ''' no longer exists. The second entry is plain text with a .par2 extension.
    ''' </summary>
    <Fact>
    Public Sub AMissingPar2FileAndAFileThatIsNoSetAreReported()
        Using app As New App()
            Dim missing As String = app.MakeSet("missing")
            Dim notASet As String = Path.Combine(app.Data, "notaset", "fake.par2")
            Directory.CreateDirectory(Path.GetDirectoryName(notASet))
            File.WriteAllText(notASet, "this is no PAR2 file")
            app.Queue(missing, notASet)
            File.Delete(missing)
            app.Run()
            Assert.Equal("File not found!", app.Status(0))
            Assert.Equal("Invalid PAR2 file!", app.Status(1))
        End Using
    End Sub

    <Fact>
    Public Sub TheHashFolderIsNamedByThePar2FilesCrcAndCanBeDeleted()
        Using app As New App()
            Dim par2 As String = app.MakeSet("hashed")
            app.Queue(par2)
            app.Run()
            Dim crc As New Ionic.Crc.CRC32()
            ' The folder name is the CRC-32 of the whole par2 file, written as eight upper-case
            ' hex digits. For example, a CRC of 0x1A2B3C4D gives the folder 1A2B3C4D.
            Dim folder As String = Path.Combine(app.Data, "Par2MultiChecker", "Par2HashFiles", crc.GetCrc32(New MemoryStream(File.ReadAllBytes(par2))).ToString("X8"))
            Assert.True(Directory.Exists(folder))
            app.Form.Par2ListView.Items(0).Selected = True
            ' The row's menu item deletes that one folder with no confirmation box.
            app.Form.ContextMenuItem_DeleteHash.PerformClick()
            Assert.False(Directory.Exists(folder))
            ' The answer is set before the click. The toolbar button then asks for Delete
            ' Confirmation and, on Yes, removes the whole Par2HashFiles folder.
            app.Answer = DialogResult.Yes
            app.Form.ToolButton_DeleteHash.PerformClick()
            Assert.False(Directory.Exists(Path.Combine(app.Data, "Par2MultiChecker", "Par2HashFiles")))
            Assert.Contains("Delete Confirmation", app.Boxes)
        End Using
    End Sub

    ''' <summary>
    ''' Four sets are queued, but the limited version checks only three. Row 3 stays Waiting, and
    ''' the Done box reports three completed.
    ''' </summary>
    <Fact>
    Public Sub TheLimitedVersionChecksThreeItemsInOneRunAndShowsTheDoneCounts()
        Using app As New App()
            Dim sets As String() = {"s1", "s2", "s3", "s4"}.Select(Function(s) app.MakeSet(s)).ToArray()
            app.Form.MainShowDone = True
            app.Queue(sets)
            app.Run()
            Assert.True(App.RunUntil(Function() app.Boxes.Contains("Done")))
            Assert.Equal({"All files are correct.", "All files are correct.", "All files are correct.", "Waiting..."}, Enumerable.Range(0, 4).Select(AddressOf app.Status))
            Assert.Contains("Completed: 3", app.BoxTexts)
            Assert.Contains("Unlock the Unlimited Version", app.Boxes)
            ' Enabling Start and clicking it again must not start the worker, so row 3 is still
            ' Waiting.
            app.Form.ToolButton_Start.Enabled = True
            app.Form.ToolButton_Start.PerformClick()
            Assert.False(app.Form.Par2BackgroundWorker.IsBusy)
            Assert.Equal("Waiting...", app.Status(3))
        End Using
    End Sub

    ''' <summary>The helper process the form runs for the current row (its Par2ProcessInfo).</summary>
    Private Shared Function RunningHelper(ByVal app As App) As Process
        ' Reads the form's private Par2ProcessInfo field by reflection. The result is Nothing
        ' while the field holds no process.
        Return CType(GetType(Global.Par2MultiChecker.Par2MultiChecker).GetField("Par2ProcessInfo", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(app.Form), Process)
    End Function

    ''' <summary>Waits until the row's check runs in its own helper process, then stops that process so it stays running.</summary>
    Private Shared Function HoldRunningCheck(ByVal app As App, ByVal row As Integer, ByVal previous As Process) As Process
        Dim helper As Process = Nothing
        ' The lambda stores the helper it saw in a captured variable. Requiring it to differ from
        ' previous makes the next row's own helper count, not the one already stopped for an
        ' earlier row.
        Assert.True(App.RunUntil(Function()
                                     helper = RunningHelper(app)
                                     Return app.Status(row) = "Checking ( 0% )" AndAlso helper IsNot Nothing AndAlso helper IsNot previous AndAlso Not helper.HasExited
                                 End Function))
        ' SIGSTOP freezes the helper without ending it, so the row stays at "Checking ( 0% )"
        ' while the test clicks pause, skip or cancel.
        Process.Start("kill", "-STOP " & helper.Id).WaitForExit()
        Return helper
    End Function

    ''' <summary>Waits until the row is being repaired, then stops the par2 that the helper runs and returns its id.</summary>
    Private Shared Function HoldRunningRepair(ByVal app As App, ByVal row As Integer) As Integer
        Dim par2 As String = Nothing
        Assert.True(App.RunUntil(Function()
                                     Dim helper As Process = RunningHelper(app)
                                     If app.Status(row) <> "Repairing..." OrElse helper Is Nothing OrElse helper.HasExited Then Return False
                                     ' Scans /proc for a process whose parent id equals the
                                     ' helper's id. For example, a stat of "1234 (par2) S 1200
                                     ' ..." gives "S 1200 ...". Split field 1, "1200", is compared
                                     ' with the helper id, and the directory name 1234 is the
                                     ' child's id.
                                     par2 = Directory.GetDirectories("/proc").FirstOrDefault(Function(d) State(d).Split(" "c).ElementAtOrDefault(1) = CStr(helper.Id))
                                     Return par2 IsNot Nothing
                                 End Function))
        ' Only the par2 child is frozen, so the repair stays at Repairing... while the helper can
        ' still react to skip and cancel.
        Process.Start("kill", "-STOP " & Path.GetFileName(par2)).WaitForExit()
        Return CInt(Path.GetFileName(par2))
    End Function

    ''' <summary>A process's state and parent id, from /proc/id/stat; "" once it is gone.</summary>
    Private Shared Function State(ByVal proc As String) As String
        Try
            Dim stat As String = File.ReadAllText(Path.Combine(proc, "stat"))
            ' LastIndexOf is used because the command name in parentheses may itself hold spaces
            ' or parentheses. The +2 skips the closing parenthesis and the space after it.
            Return stat.Substring(stat.LastIndexOf(")"c) + 2)
        Catch ex As Exception
            Return ""
        End Try
    End Function

    <Fact>
    Public Sub CancelAndSkipEndTheRunningRepair()
        Using app As New App()
            ' Data files of 15,000,000 bytes keep each repair running long enough to be caught and
            ' frozen.
            Dim sets As String() = {"r1", "r2"}.Select(Function(s) app.MakeSet(s, size:=15000000)).ToArray()
            ' The upper bound 599999 is inclusive, so the array holds 600,000 zero bytes, which
            ' overwrite the start of each a.bin.
            Dim zeros(599999) As Byte
            For Each par2 As String In sets
                Using f As FileStream = File.OpenWrite(Path.Combine(Path.GetDirectoryName(par2), "a.bin"))
                    f.Write(zeros, 0, zeros.Length)
                End Using
            Next
            app.Queue(sets)
            app.Form.ToolButton_Start.PerformClick()
            ' Row 0's repair is frozen and then skipped. Row 1's repair is then frozen and
            ' cancelled, so both end while their par2 processes are stopped.
            Dim held As New List(Of Integer) From {HoldRunningRepair(app, 0)}
            app.Form.Par2ListView.Items(0).Selected = True
            app.Form.ContextMenuItem_SkipCurrentFile.PerformClick()
            held.Add(HoldRunningRepair(app, 1))
            app.Form.ToolButton_Cancel.PerformClick()
            Assert.True(App.RunUntil(Function() Not app.Form.Par2BackgroundWorker.IsBusy AndAlso app.Boxes.Contains("Get a License")))
            ' A par2 that outlived its helper would go on once let run.
            Process.Start("kill", "-CONT " & String.Join(" ", held)).WaitForExit()
            ' Each frozen par2 must have exited, meaning its /proc entry is gone or its state
            ' starts with Z for a zombie.
            Assert.True(Gui.WaitUntil(Function() held.All(Function(id) State("/proc/" & id) = "" OrElse State("/proc/" & id).StartsWith("Z"))))
            Assert.Equal({"Skipped by User!", "Cancelled."}, Enumerable.Range(0, 2).Select(AddressOf app.Status))
            For Each par2 As String In sets
                ' No a.bin.1 may be left, and the first 600,000 bytes must still be zeros, so
                ' neither ended repair changed the set.
                Assert.False(File.Exists(Path.Combine(Path.GetDirectoryName(par2), "a.bin.1")))
                Assert.Equal(zeros, File.ReadAllBytes(Path.Combine(Path.GetDirectoryName(par2), "a.bin")).Take(zeros.Length))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub PauseCancelAndSkipActOnTheRunningCheck()
        Using app As New App()
            ' Data files of 5,000,000 bytes keep each check busy long enough to freeze its helper.
            app.Queue({"c1", "c2", "c3"}.Select(Function(s) app.MakeSet(s, size:=5000000)).ToArray())
            app.Form.ToolButton_Start.PerformClick()
            Dim first As Process = HoldRunningCheck(app, 0, Nothing)
            ' Pausing while the helper is frozen must raise the Error! box.
            app.Form.ToolButton_PauseResume.PerformClick()
            Assert.Contains("Error!", app.Boxes)
            app.Form.Par2ListView.Items(0).Selected = True
            app.Form.ContextMenuItem_SkipCurrentFile.PerformClick()
            ' After the skip, row 1 must start in a new helper, which is then frozen before the
            ' cancel. Rows 1 and 2 both end as Cancelled.
            HoldRunningCheck(app, 1, first)
            app.Form.ToolButton_Cancel.PerformClick()
            Assert.True(App.RunUntil(Function() Not app.Form.Par2BackgroundWorker.IsBusy AndAlso app.Boxes.Contains("Get a License")))
            Assert.Equal({"Skipped by User!", "Cancelled.", "Cancelled."}, Enumerable.Range(0, 3).Select(AddressOf app.Status))
        End Using
    End Sub

End Class
