Imports System.IO
Imports JoinSplitedFiles = Par2MultiChecker.Par2MultiChecker.JoinSplitedFiles

''' <summary>After a good check: split files joined, ZIP and RAR archives extracted, smart extraction.</summary>
Public Class ExtractTests

    ''' <summary>
    ''' Tests configure the program by setting controls on this default instance of the settings
    ''' dialog, which My.MyProject.Forms returns, instead of through any file.
    ''' </summary>
    Private Shared ReadOnly Property Settings As Global.Par2MultiChecker.SettingsDialog
        Get
            Return Global.Par2MultiChecker.My.MyProject.Forms.SettingsDialog
        End Get
    End Property

    ''' <summary>Makes a PAR2 set over the given files of the folder with par2.</summary>
    Private Shared Function Protect(ByVal dir As String, ByVal name As String, ParamArray files As String()) As String
        ' Runs par2 create in the set's folder, so the set names its files by bare name. The -r10
        ' option asks for 10% redundancy and -n2 for two recovery files. WaitForExit makes the
        ' caller block until the set is fully written.
        Dim par2 As Process = Process.Start(New ProcessStartInfo("par2", "create -q -q -r10 -n2 " & name & ".par2 " & String.Join(" ", files)) With {.WorkingDirectory = dir, .UseShellExecute = False})
        par2.WaitForExit()
        ' Returns the index file's path, which is what the tests queue.
        Return Path.Combine(dir, name & ".par2")
    End Function

    ''' <summary>
    ''' Gives repeatable filler. The seed string's hash seeds Random, so the same seed and size give
    ''' the same bytes again within the run. Joined, the smart-extraction checks and the RAR asserts
    ''' rebuild expected content this way instead of keeping it.
    ''' </summary>
    Private Shared Function RandomBytes(ByVal seed As String, ByVal size As Integer) As Byte()
        Dim bytes(size - 1) As Byte
        Call New Random(seed.GetHashCode()).NextBytes(bytes)
        Return bytes
    End Function

    ''' <summary>
    ''' Returns the texts of the detail lines under the row's top-level tree node. The row index is
    ''' the queue position, so 0 is the first queued set.
    ''' </summary>
    Private Shared Function Details(ByVal app As App, ByVal row As Integer) As String()
        Return app.Form.Par2TreeView.Nodes(row).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()
    End Function

#Region " Join "

    ''' <summary>
    ''' Makes name.001 to name.003 for each name and a PAR2 set over them, then leaves only a
    ''' damaged copy of the first name's part 2: the check finds its blocks there ("Found"), which
    ''' marks the set as split, and the repair restores the part.
    ''' </summary>
    Private Shared Function MakeSplitSet(ByVal app As App, ByVal folder As String, ParamArray names As String()) As String
        Dim dir As String = Path.Combine(app.Data, folder)
        Directory.CreateDirectory(dir)
        Dim parts As New List(Of String)
        ' Parts are made name by name, so "movie.avi", "song.mp3" gives movie.avi.001 to .003 and
        ' then song.mp3.001 to .003. A part's size is 30000 plus its number (30001, 30002, 30003).
        ' Its seed is the folder plus the part name, such as "cleanmovie.avi.001".
        For Each name As String In names
            For part As Integer = 1 To 3
                parts.Add(name & ".00" & part)
                File.WriteAllBytes(Path.Combine(dir, parts.Last()), RandomBytes(folder & parts.Last(), 30000 + part))
            Next
        Next
        ' The set is built while every part is intact, so its checksums describe the original part
        ' 2.
        Dim par2 As String = Protect(dir, folder, parts.ToArray())
        Dim second As String = Path.Combine(dir, names(0) & ".002")
        Dim copy As Byte() = File.ReadAllBytes(second)
        ' Xor with 255 inverts all eight bits of byte 100 (0x0F becomes 0xF0). The .bad copy
        ' therefore differs from the protected part in exactly one byte.
        copy(100) = copy(100) Xor CByte(255)
        File.WriteAllBytes(second & ".bad", copy)
        ' Deleting the original leaves the damaged copy as the only source of part 2. The other
        ' names' parts stay untouched.
        File.Delete(second)
        Return par2
    End Function

    Private Shared Function Joined(ByVal folder As String, ByVal name As String) As Byte()
        ' Builds the expected joined file by regenerating parts 1, 2 and 3 with MakeSplitSet's
        ' seeds and sizes and concatenating them in part order, 90006 bytes in all.
        Return {1, 2, 3}.SelectMany(Function(part) RandomBytes(folder & name & ".00" & part, 30000 + part)).ToArray()
    End Function

    ''' <summary>Puts the join options back to the dialog's defaults: they are shared and outlive a test.</summary>
    Private Shared Sub ResetJoinOptions()
        JoinSplitedFiles.JoinType = JoinSplitedFiles.JoinSetting.None
        JoinSplitedFiles.JoinOverwrite = JoinSplitedFiles.JoinMethod.Skip
        JoinSplitedFiles.SameLocation = True
        JoinSplitedFiles.AnotherLocationPath = ""
        JoinSplitedFiles.AutoContains = ""
    End Sub

    <Fact>
    Public Sub JoinAllJoinsThePartsInOrderDeletesThemAndSkipsAnExistingFile()
        Using app As New App()
            ResetJoinOptions()
            ' Join every split set, delete the parts afterwards, and delete permanently instead of
            ' sending to the trash.
            Settings.CheckBox_Join_All.Checked = True
            Settings.CheckBox_Delete_SplitedFiles.Checked = True
            Settings.CheckBox_Delete_Permanently.Checked = True
            Dim clean As String = MakeSplitSet(app, "clean", "movie.avi", "song.mp3")
            Dim exists As String = MakeSplitSet(app, "exists", "movie.avi")
            ' A file already has the joined name. With the reset overwrite method Skip, it must
            ' keep its old text.
            File.WriteAllText(Path.Combine(app.Data, "exists", "movie.avi"), "old")
            Dim failed As String = MakeSplitSet(app, "failed", "movie.avi")
            Directory.CreateDirectory(Path.Combine(app.Data, "failed", "movie.avi"))
            ' Queue order fixes the rows: 0 is clean, 1 is exists and 2 is failed.
            app.Queue(clean, exists, failed)
            app.Run()
            Dim cleanDir As String = Path.Combine(app.Data, "clean")
            Assert.Equal(Joined("clean", "movie.avi"), File.ReadAllBytes(Path.Combine(cleanDir, "movie.avi")))
            Assert.Equal("Join Complete.", app.Status(0))
            Assert.Contains("Join Complete.  ( Splited-Files )", Details(app, 0))
            ' Only movie.avi may match movie*. The three parts and the .bad copy that MakeSplitSet
            ' left must all be gone.
            Assert.Equal({"movie.avi"}, Directory.GetFiles(cleanDir, "movie*").Select(AddressOf Path.GetFileName))
            Assert.Equal("old", File.ReadAllText(Path.Combine(app.Data, "exists", "movie.avi")))
            Assert.Contains("Joining files was skipped: file already exists.", Details(app, 1))
            ' A skipped join keeps its parts, even with split-file deletion switched on.
            Assert.True(File.Exists(Path.Combine(app.Data, "exists", "movie.avi.001")))
            ' A folder in the joined file's place makes the last set's join fail.
            Assert.Equal("Join Error!", app.Status(2))
            Assert.DoesNotContain("Join Complete.  ( Splited-Files )", Details(app, 2))
        End Using
    End Sub

    <Fact>
    Public Sub JoinToAnotherFolderRenamesTheJoinedFileWhenOneExists()
        Using app As New App()
            ResetJoinOptions()
            Dim other As String = Path.Combine(app.Data, "other")
            Directory.CreateDirectory(other)
            File.WriteAllText(Path.Combine(other, "movie.avi"), "old")
            Settings.CheckBox_Join_All.Checked = True
            ' The joined files go to the other folder. Rename picks a new name instead of touching
            ' the file already there.
            Settings.TextBox_Join_Path.Text = other
            Settings.CheckBox_Join_Path.Checked = True
            Settings.RadioButton_Join_OverwriteRename_Rename.Checked = True
            app.Queue(MakeSplitSet(app, "renamed", "movie.avi"), MakeSplitSet(app, "second", "clip.mp4"))
            app.Run()
            Assert.Equal("old", File.ReadAllText(Path.Combine(other, "movie.avi")))
            ' movie.avi already exists in other, so the join writes movie_(1).avi. clip.mp4
            ' clashes with nothing and keeps its own name.
            Assert.Equal(Joined("renamed", "movie.avi"), File.ReadAllBytes(Path.Combine(other, "movie_(1).avi")))
            Assert.Contains("movie_(1).avi", Details(app, 0))
            Assert.Equal(Joined("second", "clip.mp4"), File.ReadAllBytes(Path.Combine(other, "clip.mp4")))
            ' Nothing is joined in the set's own folder, and part 1 of the split stays there.
            Assert.False(File.Exists(Path.Combine(app.Data, "renamed", "movie.avi")))
            Assert.True(File.Exists(Path.Combine(app.Data, "renamed", "movie.avi.001")))
        End Using
    End Sub

    <Fact>
    Public Sub AutoJoinJoinsOnlySplitFilesWhoseNameMatchesAndOverwritesAnExistingFileSendingItToTheTrash()
        Using app As New App()
            ' Points XDG_DATA_HOME at the test data. The freedesktop trash then lies at
            ' Data/Trash/files, where the last assert looks for the overwritten file.
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", app.Data)
            ResetJoinOptions()
            ' A pipe-separated list of strings. In the mixed set, movie.avi contains "movie" and
            ' is joined, while other.bin contains neither string.
            Settings.TextBox_Join_Contains.Text = "movie|clip"
            Settings.CheckBox_Join_Auto.Checked = True
            Settings.RadioButton_Join_OverwriteRename_Overwrite.Checked = True
            Dim mixed As String = MakeSplitSet(app, "mixed", "movie.avi", "other.bin")
            File.WriteAllText(Path.Combine(app.Data, "mixed", "movie.avi"), "old")
            app.Queue(mixed, MakeSplitSet(app, "nomatch", "other.bin"))
            app.Run()
            Assert.Equal(Joined("mixed", "movie.avi"), File.ReadAllBytes(Path.Combine(app.Data, "mixed", "movie.avi")))
            ' other.bin matches no string, so it is not joined, and row 0 also carries the skip
            ' line. The nomatch set has only other.bin, so its row shows only the skip.
            Assert.False(File.Exists(Path.Combine(app.Data, "mixed", "other.bin")))
            Assert.Contains("Joining files was skipped: Auto join matches no strings.", Details(app, 0))
            Assert.False(File.Exists(Path.Combine(app.Data, "nomatch", "other.bin")))
            Assert.Contains("Joining files was skipped: Auto join matches no strings.", Details(app, 1))
            ' Overwrite moved the old movie.avi into the trash, so its "old" text survives there.
            Assert.Equal("old", File.ReadAllText(Path.Combine(app.Data, "Trash", "files", "movie.avi")))
        End Using
        ' Clears the variable after the Using block, so the redirected trash location does not
        ' carry into later tests.
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Nothing)
    End Sub

    <Fact>
    Public Sub OverwriteWithoutTheRecycleBinDeletesTheExistingFile()
        Using app As New App()
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", app.Data)
            ResetJoinOptions()
            Settings.CheckBox_Join_All.Checked = True
            Settings.RadioButton_Join_OverwriteRename_Overwrite.Checked = True
            ' Permanent deletion removes the old file outright, so no Trash folder appears under
            ' the redirected data folder.
            Settings.CheckBox_Delete_Permanently.Checked = True
            Dim par2 As String = MakeSplitSet(app, "permanent", "movie.avi")
            File.WriteAllText(Path.Combine(app.Data, "permanent", "movie.avi"), "old")
            app.Queue(par2)
            app.Run()
            Assert.Equal(Joined("permanent", "movie.avi"), File.ReadAllBytes(Path.Combine(app.Data, "permanent", "movie.avi")))
            Assert.False(Directory.Exists(Path.Combine(app.Data, "Trash")))
        End Using
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Nothing)
    End Sub

#End Region

#Region " ZIP "

    ''' <summary>Writes a ZIP of the given text files, with the password when one is given.</summary>
    Private Shared Sub WriteZip(ByVal zipFile As String, ByVal password As String, ParamArray names As String())
        Using zip As New Ionic.Zip.ZipFile()
            ' A Nothing password writes the entries unencrypted.
            zip.Password = password
            For Each name As String In names
                ' Each entry's content is "text of " plus its name. A name with a slash, such as
                ' sub/two.txt, gives a folder inside the archive.
                zip.AddEntry(name, "text of " & name)
            Next
            zip.Save(zipFile)
        End Using
    End Sub

    ''' <summary>Makes a folder with the ZIP and a PAR2 set that protects it.</summary>
    Friend Shared Function MakeZipSet(ByVal app As App, ByVal folder As String, ByVal zipName As String, ByVal password As String, ParamArray names As String()) As String
        Dim dir As String = Path.Combine(app.Data, folder)
        Directory.CreateDirectory(dir)
        WriteZip(Path.Combine(dir, zipName), password, names)
        ' Protects only the ZIP, and the set is named after the folder.
        Return Protect(dir, folder, zipName)
    End Function

    <Fact>
    Public Sub ZipExtractsBesideTheSetTryingThePasswordList()
        Using app As New App()
            Settings.RadioButton_Zip_UnzipToSamePath.Checked = True
            Settings.RadioButton_Zip_JustAsIs.Checked = True
            ' Tries the list entries as passwords. b-secret's "secret" matches the second entry.
            ' c-wrong uses "nope", which is in neither entry, so row 2 reports an invalid password
            ' and locked.txt is never written.
            Settings.TextBox_Zip_PasswordList.Text = "wrong|secret"
            app.Queue(MakeZipSet(app, "a-plain", "plain.zip", Nothing, "one.txt", "sub/two.txt"),
                      MakeZipSet(app, "b-secret", "secret.zip", "secret", "hidden.txt"),
                      MakeZipSet(app, "c-wrong", "other.zip", "nope", "locked.txt"))
            app.Run()
            Assert.Equal("text of one.txt", File.ReadAllText(Path.Combine(app.Data, "a-plain", "one.txt")))
            Assert.Equal("text of sub/two.txt", File.ReadAllText(Path.Combine(app.Data, "a-plain", "sub", "two.txt")))
            Assert.Equal("Extracting Complete.", app.Status(0))
            Assert.Contains("Extracting Files... ( ZIP )", Details(app, 0))
            Assert.Contains("one.txt - Extracted", Details(app, 0))
            Assert.Equal("text of hidden.txt", File.ReadAllText(Path.Combine(app.Data, "b-secret", "hidden.txt")))
            Assert.Contains("Extracting Files... ( ZIP ~ Passworded )", Details(app, 1))
            Assert.False(File.Exists(Path.Combine(app.Data, "c-wrong", "locked.txt")))
            Assert.Equal("ZIP invalid password", app.Status(2))
            Assert.Contains("ZIP invalid password", Details(app, 2))
        End Using
    End Sub

    <Fact>
    Public Sub ZipExtractsToAnotherFolderUnderTheSetsFolderNameAndReportsBadArchives()
        Using app As New App()
            Dim other As String = Path.Combine(app.Data, "other")
            Directory.CreateDirectory(other)
            Settings.TextBox_Zip_UnzipPath.Text = other
            Settings.RadioButton_Zip_UnzipToAnotherPath.Checked = True
            ' AppendFolder places the output under the set folder's name, so good.zip ends up in
            ' other/a-good.
            Settings.RadioButton_Zip_AppendFolder.Checked = True
            Dim good As String = MakeZipSet(app, "a-good", "good.zip", Nothing, "one.txt")
            Dim corrupt As String = Path.Combine(app.Data, "b-corrupt")
            Directory.CreateDirectory(corrupt)
            ' These 5000 random bytes are not a ZIP at all. Protecting them afterwards lets the
            ' check pass, so the problem surfaces only at unzip time, as a CRC error line.
            File.WriteAllBytes(Path.Combine(corrupt, "corrupt.zip"), RandomBytes("corrupt", 5000))
            ' The entry "../evil.txt" climbs one level above the extraction folder. The row must
            ' report an unzip error, one.txt must still be written, and no evil.txt may appear
            ' anywhere under Data.
            Dim slip As String = MakeZipSet(app, "c-slip", "slip.zip", Nothing, "one.txt", "../evil.txt")
            app.Queue(good, Protect(corrupt, "b-corrupt", "corrupt.zip"), slip)
            app.Run()
            Assert.Equal("text of one.txt", File.ReadAllText(Path.Combine(other, "a-good", "one.txt")))
            Assert.Contains("corrupt.zip - ( ZIP CRC Error! )", Details(app, 1))
            Assert.Contains("slip.zip - ( Error while Unzipping file! )", Details(app, 2))
            Assert.True(File.Exists(Path.Combine(other, "c-slip", "one.txt")))
            Assert.Empty(Directory.GetFiles(app.Data, "evil.txt", SearchOption.AllDirectories))
        End Using
    End Sub

    <Fact>
    Public Sub ZipAppendsTheArchiveNameAndReportsAPasswordedArchiveWithoutAList()
        Using app As New App()
            Settings.RadioButton_Zip_UnzipToSamePath.Checked = True
            ' AppendArchive extracts into a folder named after the archive without its extension,
            ' so photos.zip goes to a-named/photos.
            Settings.RadioButton_Zip_AppendArchive.Checked = True
            app.Queue(MakeZipSet(app, "a-named", "photos.zip", Nothing, "one.txt"),
                      MakeZipSet(app, "b-locked", "locked.zip", "secret", "hidden.txt"))
            app.Run()
            Assert.Equal("text of one.txt", File.ReadAllText(Path.Combine(app.Data, "a-named", "photos", "one.txt")))
            ' This test sets no password list, so the passworded locked.zip ends with this status
            ' and nothing reaches the locked folder.
            Assert.Equal("ZIP archive is Passworded!", app.Status(1))
            Assert.False(File.Exists(Path.Combine(app.Data, "b-locked", "locked", "hidden.txt")))
        End Using
    End Sub

#End Region

#Region " RAR "

    ''' <summary>Makes a folder with RAR archives (name and files as text) and a PAR2 set that protects them.</summary>
    Private Shared Function MakeRarSet(ByVal app As App, ByVal folder As String, ByVal archives As IDictionary(Of String, String())) As String
        Dim dir As String = Path.Combine(app.Data, folder)
        Directory.CreateDirectory(dir)
        For Each archive In archives
            ' Each listed name becomes an entry whose ASCII content is "text of " plus the name.
            WriteRar(Path.Combine(dir, archive.Key), archive.Value.ToDictionary(Function(n) n, Function(n) Text.Encoding.ASCII.GetBytes("text of " & n)))
        Next
        ' All the archives of the folder go into one PAR2 set named after the folder.
        Return Protect(dir, folder, archives.Keys.ToArray())
    End Function

    <Fact>
    Public Sub RarExtractsFirstVolumesBesideTheSetShowingProgressAndReportsADamagedArchive()
        Using app As New App()
            Settings.CheckBox_RARExtraction_SamePath.Checked = True
            Settings.CheckBox_RARExtraction_JustAsIs.Checked = True
            Dim plain As String = Path.Combine(app.Data, "a-single")
            Directory.CreateDirectory(plain)
            ' A 3,000,000-byte random entry alongside the small text one. Its bytes are compared
            ' whole after the run.
            Dim big As Byte() = RandomBytes("big", 3000000)
            WriteRar(Path.Combine(plain, "show.rar"), New Dictionary(Of String, Byte()) From {{"one.txt", Text.Encoding.ASCII.GetBytes("text of one.txt")}, {"big.bin", big}})
            Dim volumes As String = MakeRarSet(app, "b-volumes", New Dictionary(Of String, String()) From {{"pack.part01.rar", {"first.txt"}}, {"pack.part02.rar", {"second.txt"}}})
            Dim damaged As String = Path.Combine(app.Data, "c-damaged")
            Directory.CreateDirectory(damaged)
            File.WriteAllBytes(Path.Combine(damaged, "broken.rar"), RandomBytes("broken", 5000))
            ' The single and damaged folders are protected here, after their archives are written.
            ' MakeRarSet builds and protects the volumes itself. Rows follow the queue order a, b,
            ' c.
            app.Queue(Protect(plain, "a-single", "show.rar"), volumes, Protect(damaged, "c-damaged", "broken.rar"))
            app.Run()
            Assert.Equal("text of one.txt", File.ReadAllText(Path.Combine(plain, "one.txt")))
            Assert.Equal(big, File.ReadAllBytes(Path.Combine(plain, "big.bin")))
            Assert.Equal("Extracting Complete.", app.Status(0))
            ' Filtering to texts containing "Extract" fixes the order: the header first, then one
            ' line per entry in archive order, then the completion line.
            Assert.Equal({"Extracting Files... ( RAR )", "one.txt - Extracted", "big.bin - Extracted", "Extracting Complete."}, Details(app, 0).Where(Function(t) t.Contains("Extract")))
            ' Reads the main form's private ExtractinProgress field by reflection. After the run
            ' it must hold "Extracting ( N% )" with a whole-number percentage.
            Dim progress As Object = GetType(Global.Par2MultiChecker.Par2MultiChecker).GetField("ExtractinProgress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(app.Form)
            Assert.Matches("^Extracting \( \d+% \)$", CStr(progress))
            ' The library reads part02 on from part01; the program opens part01 alone.
            Assert.Equal({"Extracting Files... ( RAR )", "first.txt - Extracted", "second.txt - Extracted", "Extracting Complete."}, Details(app, 1).Where(Function(t) t.Contains("Extract")))
            ' Random bytes carry no RAR signature, so the status and a detail line both report
            ' that.
            Assert.Equal("RAR Rar signature not found!", app.Status(2))
            Assert.Contains("RAR Rar signature not found!", Details(app, 2))
        End Using
    End Sub

    <Fact>
    Public Sub RarExtractsToAnotherFolderUnderTheArchiveNameAndRenamesTheFiles()
        Using app As New App()
            Dim other As String = Path.Combine(app.Data, "other")
            Directory.CreateDirectory(other)
            Settings.TextBox_RARExtraction_Path.Text = other
            Settings.CheckBox_RARExtraction_AnotherPath.Checked = True
            Settings.CheckBox_RARExtraction_AppendAchiveName.Checked = True
            ' With "Name" listed as unwanted and renaming on, the expected name traces as: "Show"
            ' is kept, the two dots around "Name" and "Name" itself each become a space, and
            ' "1.2.mkv" is kept. The result is "Show   1.2.mkv", with three spaces.
            Settings.TextBox_RARExtraction_UnwantedCharacters.Text = "Name"
            Settings.CheckBox_RARExtraction_RenameExtractedFiles.Checked = True
            app.Queue(MakeRarSet(app, "set", New Dictionary(Of String, String()) From {{"episode.rar", {"Show.Name.1.2.mkv"}}}))
            app.Run()
            ' AppendAchiveName places the output under the archive's name without extension, so
            ' episode.rar goes to other/episode.
            Assert.Equal("text of Show.Name.1.2.mkv", File.ReadAllText(Path.Combine(other, "episode", "Show   1.2.mkv")))
            Assert.Contains("Show.Name.1.2.mkv - Extracted & Renamed to: ""Show   1.2.mkv""", Details(app, 0))
            Assert.False(File.Exists(Path.Combine(app.Data, "set", "Show.Name.1.2.mkv")))
        End Using
    End Sub

    <Fact>
    Public Sub RarAutoExtractsOnlyFoldersWhoseNameMatchesUnderTheFolderName()
        Using app As New App()
            Settings.CheckBox_RARExtraction_SamePath.Checked = True
            Settings.CheckBox_RARExtraction_AppendFolderName.Checked = True
            ' "Show.S01E02" fits S##E## with 01 and 02 in the # places. "Other.Folder" fits
            ' neither pattern, so with auto extract only the second set is extracted.
            Settings.TextBox_RARExtraction_Contains.Text = "S##E##|Part#"
            Settings.CheckBox_RARExtraction_AutoExtract.Checked = True
            app.Queue(MakeRarSet(app, "Other.Folder", New Dictionary(Of String, String()) From {{"other.rar", {"other.txt"}}}),
                      MakeRarSet(app, "Show.S01E02", New Dictionary(Of String, String()) From {{"show.rar", {"show.txt"}}}))
            app.Run()
            Assert.False(File.Exists(Path.Combine(app.Data, "Other.Folder", "Other.Folder", "other.txt")))
            Assert.DoesNotContain("Extracting Files... ( RAR )", Details(app, 0))
            ' AppendFolderName nests the output in a folder named after the set's folder, so the
            ' name appears twice in the path.
            Assert.Equal("text of show.txt", File.ReadAllText(Path.Combine(app.Data, "Show.S01E02", "Show.S01E02", "show.txt")))
        End Using
    End Sub

    <Fact>
    Public Sub RarRenamesTheExtractedFilesWithNoCharactersToRemove()
        Using app As New App()
            Settings.CheckBox_RARExtraction_SamePath.Checked = True
            Settings.CheckBox_RARExtraction_JustAsIs.Checked = True
            ' With no unwanted characters, renaming only turns the dots between words into spaces,
            ' so "Show.Name.1.2.mkv" becomes "Show Name 1.2.mkv". "extra.txt" keeps its name.
            Settings.TextBox_RARExtraction_UnwantedCharacters.Text = ""
            Settings.CheckBox_RARExtraction_RenameExtractedFiles.Checked = True
            app.Queue(MakeRarSet(app, "set", New Dictionary(Of String, String()) From {{"episode.rar", {"Show.Name.1.2.mkv", "extra.txt"}}}))
            app.Run()
            Assert.Equal("text of Show.Name.1.2.mkv", File.ReadAllText(Path.Combine(app.Data, "set", "Show Name 1.2.mkv")))
            Assert.Equal("text of extra.txt", File.ReadAllText(Path.Combine(app.Data, "set", "extra.txt")))
            Assert.Equal("Extracting Complete.", app.Status(0))
        End Using
    End Sub

    ''' <summary>Waits until the row's archive is being extracted, then pauses the extraction.</summary>
    Private Shared Sub PauseExtraction(ByVal app As App, ByVal row As Integer)
        ' RunUntil polls the lambda. Once the row's status reads "Extracting Files...", each poll
        ' clicks Pause/Resume until the button's text is "Resume". On a timeout, the message lists
        ' the open boxes joined by "/".
        Assert.True(App.RunUntil(Function()
                                     If app.Status(row) <> "Extracting Files..." Then Return False
                                     app.Form.ToolButton_PauseResume.PerformClick()
                                     Return app.Form.ToolButton_PauseResume.Text = "Resume"
                                 End Function), String.Join("/", app.Boxes))
    End Sub

    <Fact>
    Public Sub SkipAndCancelStopAPausedExtraction()
        Using app As New App()
            Settings.CheckBox_RARExtraction_SamePath.Checked = True
            Settings.CheckBox_RARExtraction_JustAsIs.Checked = True
            ' Archive deletion is on, so the final check that big.rar still exists shows that a
            ' stopped extraction keeps its archive.
            Settings.CheckBox_Delete_RARArchives.Checked = True
            Settings.CheckBox_Delete_Permanently.Checked = True
            ' One 64,000,000-byte buffer goes into both archives. The final length check expects
            ' each extraction to stop before big.bin reaches this size.
            Dim big As Byte() = RandomBytes("big", 64000000)
            Dim sets As New List(Of String)
            For Each folder As String In {"skipped", "stopped"}
                Dim dir As String = Path.Combine(app.Data, folder)
                Directory.CreateDirectory(dir)
                WriteRar(Path.Combine(dir, "big.rar"), New Dictionary(Of String, Byte()) From {{"big.bin", big}})
                sets.Add(Protect(dir, folder, "big.rar"))
            Next
            app.Queue(sets.ToArray())
            ' Clicking Start, instead of calling Run, lets the test pause, skip and cancel while
            ' the queue is being processed.
            app.Form.ToolButton_Start.PerformClick()
            PauseExtraction(app, 0)
            ' Selects row 0 so that the context menu's skip acts on the first set.
            app.Form.Par2ListView.Items(0).Selected = True
            app.Form.ContextMenuItem_SkipCurrentFile.PerformClick()
            ' Waits for the second set to be extracting and paused, then cancels the whole run.
            PauseExtraction(app, 1)
            app.Form.ToolButton_Cancel.PerformClick()
            ' Waits up to 60 seconds until the background worker has stopped and a box titled "Get
            ' a License" is showing.
            Assert.True(App.RunUntil(Function() Not app.Form.Par2BackgroundWorker.IsBusy AndAlso app.Boxes.Contains("Get a License"), 60))
            For row As Integer = 0 To 1
                Assert.Contains("Extracting skipped by user!", Details(app, row))
                ' big.bin exists but is shorter than the source, so extraction stopped part way.
                Assert.True(New FileInfo(Path.Combine(Path.GetDirectoryName(sets(row)), "big.bin")).Length < big.Length)
                Assert.DoesNotContain("Extracting Complete.", Details(app, row))
                Assert.True(File.Exists(Path.Combine(Path.GetDirectoryName(sets(row)), "big.rar")))
            Next
        End Using
    End Sub

#End Region

#Region " Smart extraction "

    ''' <summary>Makes a set of an archive holding a random file and another random file, then deletes one of them beyond repair.</summary>
    Private Shared Function MakeFailedSet(ByVal app As App, ByVal folder As String, ByVal archive As String, ByVal lost As String) As String
        Dim dir As String = Path.Combine(app.Data, folder)
        Directory.CreateDirectory(dir)
        ' The archive's inside.bin is seeded by the folder name and extra.bin by the folder plus
        ' "extra". Both are 100000 bytes, so the asserts can rebuild inside.bin.
        Dim inside As Byte() = RandomBytes(folder, 100000)
        If archive.EndsWith(".rar") Then
            WriteRar(Path.Combine(dir, archive), New Dictionary(Of String, Byte()) From {{"inside.bin", inside}})
        Else
            Using zip As New Ionic.Zip.ZipFile()
                zip.AddEntry("inside.bin", inside)
                zip.Save(Path.Combine(dir, archive))
            End Using
        End If
        File.WriteAllBytes(Path.Combine(dir, "extra.bin"), RandomBytes(folder & "extra", 100000))
        ' At 10% redundancy over about 200 KB, there are roughly 20 KB of recovery data. Losing
        ' either 100000-byte file is therefore beyond repair.
        Dim par2 As String = Protect(dir, folder, archive, "extra.bin")
        ' Deleting the archive leaves nothing to extract. Deleting extra.bin fails the check while
        ' the archive stays complete.
        File.Delete(Path.Combine(dir, lost))
        Return par2
    End Function

    <Fact>
    Public Sub SmartExtractionExtractsOnlyWhenTheArchivesAreComplete()
        Using app As New App()
            Settings.CheckBox_RARExtraction_SamePath.Checked = True
            Settings.CheckBox_RARExtraction_JustAsIs.Checked = True
            Settings.CheckBox_RARExtraction_EnableSmartExtractions.Checked = True
            Settings.RadioButton_Zip_UnzipToSamePath.Checked = True
            Settings.RadioButton_Zip_JustAsIs.Checked = True
            Settings.CheckBox_Zip_SmartUnzip.Checked = True
            ' Row 0 loses its RAR itself. Rows 1 and 2 lose only extra.bin, so their RAR and ZIP
            ' are whole.
            app.Queue(MakeFailedSet(app, "a-lostrar", "show.rar", "show.rar"),
                      MakeFailedSet(app, "b-rar", "show.rar", "extra.bin"),
                      MakeFailedSet(app, "c-zip", "photos.zip", "extra.bin"))
            app.Run()
            Assert.Matches("^Need \( \d+ \) Blocks\.$", app.Status(0))
            ' Row 0 has no RAR extraction or RAR error lines.
            Assert.DoesNotContain(Details(app, 0), Function(t) t.StartsWith("RAR ") OrElse t.StartsWith("Extracting Files... ( RAR"))
            For Each row As Integer In {1, 2}
                ' Picks the folder by row index, so rows 1 and 2 map to b-rar and c-zip.
                Dim folder As String = {"a-lostrar", "b-rar", "c-zip"}(row)
                Assert.Equal(RandomBytes(folder, 100000), File.ReadAllBytes(Path.Combine(app.Data, folder, "inside.bin")))
                Assert.Contains("Smart Extractions is Enabled", Details(app, row))
                Assert.Contains("Extracting Complete.", Details(app, row))
                ' Each extracted row must show image index 12 in the list view.
                Assert.Equal(12, app.Form.Par2ListView.Items(row).ImageIndex)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub SmartExtractionLeavesAZipDamagedBeyondRepair()
        Using app As New App()
            Settings.RadioButton_Zip_UnzipToSamePath.Checked = True
            Settings.RadioButton_Zip_JustAsIs.Checked = True
            Settings.CheckBox_Zip_SmartUnzip.Checked = True
            Dim dir As String = Directory.CreateDirectory(Path.Combine(app.Data, "damaged")).FullName
            Using zip As New Ionic.Zip.ZipFile()
                zip.AddEntry("one.txt", "text of one.txt")
                ' 200000 random bytes barely compress, so the ZIP stays around 200 KB and its 10%
                ' redundancy comes to about 20 KB.
                zip.AddEntry("inside.bin", RandomBytes("inside", 200000))
                zip.Save(Path.Combine(dir, "photos.zip"))
            End Using
            Dim par2 As String = Protect(dir, "damaged", "photos.zip")
            Using f As FileStream = File.OpenWrite(Path.Combine(dir, "photos.zip"))
                ' OpenWrite does not truncate, so this overwrites bytes 1000 to 100999 in place.
                ' That is about five times what the recovery data can rebuild.
                f.Position = 1000
                f.Write(RandomBytes("noise", 100000), 0, 100000)
            End Using
            app.Queue(par2)
            app.Run()
            ' The check cannot repair the ZIP, and smart unzip must leave it unextracted, so
            ' one.txt never appears.
            Assert.Matches("^Need \( \d+ \) Blocks\.$", app.Status(0))
            Assert.False(File.Exists(Path.Combine(dir, "one.txt")))
        End Using
    End Sub

#End Region

End Class
