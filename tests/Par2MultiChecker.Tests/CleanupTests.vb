Imports System.IO

''' <summary>After a good check: files deleted (to the trash or permanently), the set's folder renamed and moved.</summary>
Public Class CleanupTests

    ''' <summary>
    ''' The default instance is read through My.Forms on every access. App's constructor sets it to
    ''' Nothing, so the first access in a test creates a new dialog, and options left checked by an
    ''' earlier test do not carry over.
    ''' </summary>
    Private Shared ReadOnly Property Settings As Global.Par2MultiChecker.SettingsDialog
        Get
            Return Global.Par2MultiChecker.My.MyProject.Forms.SettingsDialog
        End Get
    End Property

    ''' <summary>
    ''' Returns the texts of the child nodes under the tree node at the given row. The tests filter
    ''' these for their "Deleted", "Folder" and "Error" lines.
    ''' </summary>
    Private Shared Function Lines(ByVal app As App, ByVal row As Integer) As String()
        Return app.Form.Par2TreeView.Nodes(row).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()
    End Function

    ''' <summary>
    ''' Only files are listed, not subfolders. The names are sorted ordinally, so the comparison
    ''' with expected arrays does not depend on the order Directory.GetFiles returns or on the
    ''' culture.
    ''' </summary>
    Private Shared Function Names(ByVal folder As String) As String()
        Return Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    ''' <summary>
    ''' Runs par2 in dir with -r5 -n2, the same options MakeSet uses. With -n2, a set gets two
    ''' recovery volumes beside its index file, which is why the archive test expects "Deleted PAR2
    ''' Volume files : 2". WaitForExit blocks until the files exist, so they can be queued next.
    ''' </summary>
    Private Shared Sub Par2Create(ByVal dir As String, ByVal name As String, ParamArray files As String())
        Process.Start(New ProcessStartInfo("par2", "create -q -q -r5 -n2 " & name & ".par2 " & String.Join(" ", files)) With {.WorkingDirectory = dir, .UseShellExecute = False}).WaitForExit()
    End Sub

    ''' <summary>Writes a RAR (4.x) archive holding one stored file; no program here makes RAR archives.</summary>
    Private Shared Sub WriteRar(ByVal file As String, ByVal name As String, ByVal content As Byte())
        ' Computes the CRC-32 of a whole byte array by reading it through a MemoryStream.
        Dim crc = Function(b As Byte()) New Ionic.Crc.CRC32().GetCrc32(New MemoryStream(b))
        ' Prefixes an array with the low 16 bits of its CRC-32, written in the machine's byte
        ' order by BitConverter.
        Dim block = Function(b As Byte()) BitConverter.GetBytes(CUShort(crc(b) And &HFFFF)).Concat(b).ToArray()
        Dim head As New List(Of Byte) From {&H74, 0, &H80}
        head.AddRange(BitConverter.GetBytes(CUShort(32 + name.Length)))
        head.AddRange(BitConverter.GetBytes(content.Length).Concat(BitConverter.GetBytes(content.Length)))
        head.Add(0)
        head.AddRange(BitConverter.GetBytes(crc(content)).Concat(BitConverter.GetBytes(&H5A210000)))
        head.AddRange({20, &H30})
        ' The name is encoded as ASCII, so any non-ASCII character would be written as "?". Such a
        ' name would then differ from the one the test later expects to find extracted.
        head.AddRange(BitConverter.GetBytes(CUShort(name.Length)).Concat(BitConverter.GetBytes(&H20)).Concat(Text.Encoding.ASCII.GetBytes(name)))
        ' The content bytes are written unchanged between the header block and the fixed trailing
        ' bytes. This is why the test can expect "inrar.txt" to be extracted with the given text.
        IO.File.WriteAllBytes(file, New Byte() {&H52, &H61, &H72, &H21, &H1A, 7, 0}.Concat(block({&H73, 0, 0, 13, 0, 0, 0, 0, 0, 0, 0})).Concat(block(head.ToArray())).Concat(content).Concat({&HC4, &H3D, &H7B, 0, &H40, 7, 0}).ToArray())
    End Sub

    <Fact>
    Public Sub PAR2FilesSplitPartsUnwantedAndAdditionalFilesGoToTheTrashAndTmpFilesAreRemoved()
        Using app As New App()
            ' The trash is placed under XDG_DATA_HOME, so pointing it at app.Data puts trashed
            ' files in app.Data/Trash/files and their records in Trash/info. These are the folders
            ' the assertions read. The variable is cleared again after the Using block.
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", app.Data)
            ' MakeSet writes a.bin and b.dat at 60001 bytes each (Dim bytes(size) holds size+1
            ' elements), plus set.par2 and two volumes.
            Dim dir As String = Path.GetDirectoryName(app.MakeSet("trash"))
            ' The .par2 names are taken right after MakeSet: the index and two volumes, 3 files,
            ' matching "Deleted PAR2 files : 3". The files added next do not exist yet, which is
            ' why they are named by hand.
            Dim trashed As New List(Of String)(Names(dir).Where(Function(f) f.EndsWith(".par2")))
            trashed.AddRange({"a.part", "b.dat.001", "b.dat.002", "set.nfo"})
            File.WriteAllText(Path.Combine(dir, "set.nfo"), "info")
            ' keep.nfo has the unwanted extension but not the set's name. The test expects it to
            ' stay, and only set.nfo to count as the one unwanted file.
            File.WriteAllText(Path.Combine(dir, "keep.nfo"), "info")
            Directory.CreateDirectory(Path.Combine(dir, "sub"))
            ' This temporary file is not in the trash list. The test still expects the sub folder
            ' to end up empty.
            File.WriteAllText(Path.Combine(dir, "sub", "x_par.tmp"), "tmp")
            ' a.bin is damaged and a.part holds half of it: an additional file. b.dat is in two parts.
            Dim a As String = Path.Combine(dir, "a.bin")
            ' a.part is copied before a.bin is damaged, so it holds the intact first 30000 bytes.
            File.WriteAllBytes(Path.Combine(dir, "a.part"), File.ReadAllBytes(a).Take(30000).ToArray())
            Using f As FileStream = File.OpenWrite(a)
                ' Offset 40000 lies inside the 60001-byte file and outside the 30000 bytes already
                ' copied to a.part.
                f.Position = 40000
                f.Write({1, 2, 3, 4}, 0, 4)
            End Using
            Dim b As Byte() = File.ReadAllBytes(Path.Combine(dir, "b.dat"))
            ' Splitting at 30000 leaves 30000 bytes in .001 and 30001 in .002. b.dat is then
            ' deleted, so only the parts remain.
            File.WriteAllBytes(Path.Combine(dir, "b.dat.001"), b.Take(30000).ToArray())
            File.WriteAllBytes(Path.Combine(dir, "b.dat.002"), b.Skip(30000).ToArray())
            File.Delete(Path.Combine(dir, "b.dat"))
            ' JoinType is set through the type, not the form, so App replacing the form does not
            ' reset it for later tests.
            Global.Par2MultiChecker.Par2MultiChecker.JoinSplitedFiles.JoinType = Global.Par2MultiChecker.Par2MultiChecker.JoinSplitedFiles.JoinSetting.None
            Settings.CheckBox_Delete_PAR2Files.Checked = True
            Settings.CheckBox_Delete_SplitedFiles.Checked = True
            Settings.CheckBox_Delete_UnwantedExtensions.Checked = True
            Settings.TextBox_Delete_UnwantedExtensions.Text = "nfo"
            Settings.CheckBox_Delete_AdditionalFiles.Checked = True
            ' With permanent deletion off, deleted files are moved to the trash. The check at the
            ' end of the test compares the trash against the trashed list.
            Settings.CheckBox_Delete_Permanently.Checked = False
            app.Queue(dir)
            app.Run()
            Assert.Equal("Repair complete.", app.Status(0))
            Assert.Equal({"Deleted PAR2 files : 3", "Deleted Splitted files : 2", "Deleted Unwanted files : 1", "Deleted Additional files : 1"}, Lines(app, 0).Where(Function(l) l.StartsWith("Deleted")))
            ' The expected listing holds b.dat again and a.bin.1 next to the repaired a.bin. Only
            ' keep.nfo survives of the extra files.
            Assert.Equal({"a.bin", "a.bin.1", "b.dat", "keep.nfo"}, Names(dir))
            Assert.Empty(Names(Path.Combine(dir, "sub")))
            Assert.Equal(trashed.OrderBy(Function(f) f, StringComparer.Ordinal), Names(Path.Combine(app.Data, "Trash", "files")))
            ' The trash record must carry the original full path of set.nfo on its own "Path="
            ' line.
            Assert.Contains("Path=" & Path.Combine(dir, "set.nfo") & vbLf, File.ReadAllText(Path.Combine(app.Data, "Trash", "info", "set.nfo.trashinfo")))
        End Using
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Nothing)
    End Sub

    <Fact>
    Public Sub VolumesArchivesAndForcedUnwantedFilesAreDeletedPermanently()
        Using app As New App()
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", app.Data)
            ' FullName gives the absolute path that is queued and listed.
            Dim dir As String = Directory.CreateDirectory(Path.Combine(app.Data, "archives")).FullName
            Using zip As New Ionic.Zip.ZipFile()
                zip.AddEntry("inzip.txt", "inside the zip")
                zip.Save(Path.Combine(dir, "pack.zip"))
            End Using
            WriteRar(Path.Combine(dir, "pack.rar"), "inrar.txt", Text.Encoding.ASCII.GetBytes("inside the rar"))
            ' par2 covers both archives, so the check passes before extraction and the deletions
            ' start.
            Par2Create(dir, "set", "pack.zip", "pack.rar")
            File.WriteAllText(Path.Combine(dir, "set.nfo"), "info")
            ' With forced unwanted deletion, other.nfo is expected to go as well, even though its
            ' name does not match the set. Both nfo files are counted, as in "Deleted Unwanted
            ' files : 2", while set.txt stays.
            File.WriteAllText(Path.Combine(dir, "other.nfo"), "info")
            File.WriteAllText(Path.Combine(dir, "set.txt"), "text")
            Settings.CheckBox_Delete_PAR2VolFiles.Checked = True
            Settings.CheckBox_Delete_UnwantedExtensions.Checked = True
            Settings.TextBox_Delete_UnwantedExtensions.Text = "nfo"
            Settings.CheckBox_Delete_ForceUnwantedExtensions.Checked = True
            Settings.RadioButton_Zip_UnzipToSamePath.Checked = True
            Settings.RadioButton_Zip_JustAsIs.Checked = True
            Settings.CheckBox_Delete_ZIPFiles.Checked = True
            Settings.CheckBox_RARExtraction_SamePath.Checked = True
            Settings.CheckBox_RARExtraction_JustAsIs.Checked = True
            Settings.CheckBox_Delete_RARArchives.Checked = True
            Settings.CheckBox_Delete_Permanently.Checked = True
            app.Queue(dir)
            app.Run()
            Assert.Equal("Extracting Complete.", app.Status(0))
            Assert.Equal({"Deleted Zip files : 1", "Deleted RAR files : 1", "Deleted PAR2 Volume files : 2", "Deleted Unwanted files : 2"}, Lines(app, 0).Where(Function(l) l.StartsWith("Deleted")))
            ' After the run, only the two extracted files, the index file and set.txt are
            ' expected. The archives and both volumes are gone.
            Assert.Equal({"inrar.txt", "inzip.txt", "set.par2", "set.txt"}, Names(dir))
            ' Permanent deletion must not create a trash folder at all.
            Assert.False(Directory.Exists(Path.Combine(app.Data, "Trash")))
        End Using
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Nothing)
    End Sub

    <Fact>
    Public Sub DeletingASetsPAR2FilesKeepsThoseOfASetWhoseNameHoldsItsName()
        Using app As New App()
            ' The second set's name "show2" begins with "show", the first set's name. A plain
            ' prefix match on the file names would therefore also catch show2's files.
            Dim par2 As String = app.MakeSet("two", "show")
            Dim dir As String = Path.GetDirectoryName(par2)
            Par2Create(dir, "show2", "a.bin")
            ' The list is taken after show2 exists and before the run. Only show's own .par2 files
            ' are expected to disappear.
            Dim kept As String() = {"a.bin", "b.dat"}.Concat(Names(dir).Where(Function(f) f.StartsWith("show2"))).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
            Settings.CheckBox_Delete_PAR2Files.Checked = True
            Settings.CheckBox_Delete_PAR2VolFiles.Checked = True
            Settings.CheckBox_Delete_Permanently.Checked = True
            app.Queue(par2)
            app.Run()
            Assert.Equal(kept, Names(dir))
        End Using
    End Sub

    <Fact>
    Public Sub TheZipOptionAloneDeletesTheExtractedZip()
        Using app As New App()
            Dim par2 As String = ExtractTests.MakeZipSet(app, "zip", "pack.zip", Nothing, "inzip.txt")
            Settings.RadioButton_Zip_UnzipToSamePath.Checked = True
            Settings.RadioButton_Zip_JustAsIs.Checked = True
            Settings.CheckBox_Delete_ZIPFiles.Checked = True
            Settings.CheckBox_Delete_Permanently.Checked = True
            app.Queue(par2)
            app.Run()
            Assert.Contains("Deleted Zip files : 1", Lines(app, 0))
            ' Only the zip options are set, yet pack.zip is expected to be gone. Its extracted
            ' file remains beside the .par2 files.
            Assert.Equal({"inzip.txt"}, Names(Path.GetDirectoryName(par2)).Where(Function(f) Not f.EndsWith(".par2")))
        End Using
    End Sub

    <Fact>
    Public Sub RenamingAddsTheSizeRemovesTheChosenCharactersAndFixesTheGroupName()
        Using app As New App()
            ' The expected name shows every step. "_" and "~" become spaces, ".hdtv_LOL" becomes
            ' ".HDTV-LOL" with LOL listed as a group, and two spaces and the size are added.
            Dim dir As String = Path.GetDirectoryName(app.MakeSet("My_Show~S01E01.hdtv_LOL", "show"))
            ' The size is read before the run, while the folder still has its old name.
            Dim renamed As String = Path.Combine(app.Data, "My Show S01E01.HDTV-LOL  " & app.Form.GetFolderSize(dir))
            ' For a.bin, GetFileSize must equal FileInfo's 60001 bytes.
            Assert.Equal(New FileInfo(Path.Combine(dir, "a.bin")).Length, app.Form.GetFileSize(Path.Combine(dir, "a.bin")))
            Directory.CreateDirectory(Path.Combine(app.Data, "Par2MultiChecker"))
            ' app.Data is XDG_CONFIG_HOME in App. LoadGroupsName is called only after this file is
            ' written, so it can see the file.
            File.WriteAllText(Path.Combine(app.Data, "Par2MultiChecker", "GroupsName.txt"), "DIMENSION;LOL;")
            Settings.LoadGroupsName()
            Settings.CheckBox_FolderSettings_RenameAddSize.Checked = True
            Settings.CheckBox_FolderSettings_UnwantedCharacters.Checked = True
            Settings.TextBox_FolderSettings_UnwantedCharacters.Text = "_|~"
            Settings.CheckBox_FolderSettings_FixGroupNames.Checked = True
            ' With moving off, the renamed folder stays in app.Data, the parent of the original
            ' folder.
            Settings.CheckBox_FolderSettings_Move.Checked = False
            app.Queue(dir)
            app.Run()
            Assert.Equal("Folder Renamed.", app.Status(0))
            Assert.Contains("Folder Renamed to: " & Path.GetFileName(renamed), Lines(app, 0))
            Assert.False(Directory.Exists(dir))
            ' The path column is compared with "/" in place of "\". The next line checks the
            ' unconverted text, so the row must point at the file in its new folder.
            Assert.Equal(Path.Combine(renamed, "show.par2"), app.Form.Par2ListView.Items(0).SubItems(2).Text.Replace("\", "/"))
            Assert.True(File.Exists(app.Form.Par2ListView.Items(0).SubItems(2).Text))
        End Using
    End Sub

    <Fact>
    Public Sub ACompletedFolderIsRenamedAndMovedAndItsRowFollowsWhileDuplicatedFoldersStay()
        Using app As New App()
            Dim dir As String = Path.GetDirectoryName(app.MakeSet("Other.Show"))
            Dim renamed As String = "Other Show  " & app.Form.GetFolderSize(dir)
            app.MakeSet("dup", "x")
            app.MakeSet("dup", "y")
            Dim done As String = Directory.CreateDirectory(Path.Combine(app.Data, "done")).FullName
            Settings.CheckBox_FolderSettings_RenameAddSize.Checked = True
            Settings.CheckBox_FolderSettings_Move.Checked = True
            Settings.TextBox_FolderSettings_MovePath.Text = done
            app.Queue(dir, Path.Combine(app.Data, "dup"))
            app.Run()
            ' The dup folder holds two sets and is listed first, as rows 0 and 1. The renamed and
            ' moved set is row 2.
            Assert.Equal({"All files are correct.", "All files are correct.", "Folder Moved."}, Enumerable.Range(0, 3).Select(AddressOf app.Status))
            Assert.Equal({"Folder Renamed to: " & renamed, "Folder Moved."}, Lines(app, 2).Where(Function(l) l.StartsWith("Folder")))
            Assert.Equal(Path.Combine(done, renamed, "set.par2"), app.Form.Par2ListView.Items(2).SubItems(2).Text.Replace("\", "/"))
            Assert.True(File.Exists(app.Form.Par2ListView.Items(2).SubItems(2).Text))
            Assert.False(Directory.Exists(dir))
            ' Column 4 marks both sets of the shared folder as "Duplicated Folder!". Both are
            ' expected to stay in place.
            Assert.Equal({"Duplicated Folder!", "Duplicated Folder!"}, Enumerable.Range(0, 2).Select(Function(r) app.Form.Par2ListView.Items(r).SubItems(4).Text))
            Assert.True(File.Exists(Path.Combine(app.Data, "dup", "x.par2")) AndAlso File.Exists(Path.Combine(app.Data, "dup", "y.par2")))
        End Using
    End Sub

    <Fact>
    Public Sub ARenameOntoAnExistingFolderAndAMoveIntoTheSameFolderAddTheirErrorLines()
        Using app As New App()
            Dim par2 As String = app.MakeSet("Err_Set")
            ' A folder with the rename's target name is created first, so the rename cannot
            ' happen.
            Directory.CreateDirectory(Path.Combine(app.Data, "Err Set  " & app.Form.GetFolderSize(Path.GetDirectoryName(par2))))
            Settings.CheckBox_FolderSettings_RenameAddSize.Checked = True
            Settings.CheckBox_FolderSettings_Move.Checked = True
            ' The move target is app.Data, the folder's own parent, so the move fails too. The
            ' status shows the move error, both error lines are added, and the set stays where it
            ' was.
            Settings.TextBox_FolderSettings_MovePath.Text = app.Data
            app.Queue(par2)
            app.Run()
            Assert.Equal("Error while moving folder!", app.Status(0))
            Assert.Contains("Error while renaming folder: A directory already exist in the same path.", Lines(app, 0))
            Assert.Contains(Lines(app, 0), Function(l) l.StartsWith("Error while moving folder: "))
            Assert.True(File.Exists(par2))
        End Using
    End Sub

End Class
