Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>Par2MultiChecker.ini through INIClass and the kernel32 stand-in: saved by the Settings dialog, loaded at the next start.</summary>
Public Class SettingsTests

    Private Shared Sub WriteIni(ByVal path As String, ByVal text As String)
        ' The file is written as UTF-16 with CRLF line ends, and every test in this class seeds
        ' its ini this way.
        File.WriteAllText(path, text.Replace(vbLf, vbCrLf), Encoding.Unicode)
    End Sub

    Private Shared Function Value(ByVal ini As String, ByVal key As String) As String
        ' The key is anchored at the start of a line. The lazy capture stops before an optional
        ' \r, so CRLF files give clean values. A missing key gives "", and the key is used as a
        ' regex pattern as it stands.
        Return Regex.Match(File.ReadAllText(ini), "^" & key & "=(.*?)\r?$", RegexOptions.Multiline).Groups(1).Value
    End Function

    <Fact>
    Public Sub OkSavesEveryOptionAndTheNextStartRestoresThem()
        Using app As New Gui()
            ' Seeds non-default values in four sections, so the later save shows that loading kept
            ' them rather than writing defaults.
            WriteIni(app.Ini, "[MainSettings]" & vbLf & "CheckBox_GUI_ShowOnTop=True" & vbLf & "ComboBox_PAR2Operation=Just Verify" & vbLf &
                     "[DeleteSettings]" & vbLf & "TextBox_Delete_UnwantedExtensions=nfo|txt" & vbLf &
                     "[MonitorSettings]" & vbLf & "NumericUpDown_Monitor_ScanMinutes=7" & vbLf &
                     "[ZIPExtractionSettings]" & vbLf & "RadioButton_Zip_UnzipToSamePath=True" & vbLf)
            app.Start()
            app.OpenSettings()
            ' Ticking this box is the one change made in the dialog itself. The assertion on
            ' CheckBox_GUI_SnapToScreenBorder checks that this change is saved.
            Gui.Click("^Snap GUI to screen border$")
            Gui.Click("^OK$")
            Assert.True(Gui.WaitGone("^Settings$"))
            ' Counts every line that starts with word characters and "=", which is one per saved
            ' key, so 69 means the whole option set was written.
            Assert.Equal(69, Regex.Matches(File.ReadAllText(app.Ini), "^\w+=", RegexOptions.Multiline).Count)
            Assert.Equal("True", Value(app.Ini, "CheckBox_GUI_SnapToScreenBorder"))
            Assert.Equal("True", Value(app.Ini, "CheckBox_GUI_ShowOnTop"))
            Assert.Equal("Just Verify", Value(app.Ini, "ComboBox_PAR2Operation"))
            Assert.Equal("nfo|txt", Value(app.Ini, "TextBox_Delete_UnwantedExtensions"))
            Assert.Equal("7", Value(app.Ini, "NumericUpDown_Monitor_ScanMinutes"))
            Assert.Equal("True", Value(app.Ini, "RadioButton_Zip_UnzipToSamePath"))
            ' The radio button that was not chosen is saved too, as False.
            Assert.Equal("False", Value(app.Ini, "RadioButton_Zip_None"))
        End Using
    End Sub

    <Fact>
    Public Sub OkWithAutoExtractionButNoExtractionPathShowsTheErrorAndStaysOpen()
        Using app As New Gui()
            ' Turns auto-extraction on with a name pattern but gives no extraction path, so the OK
            ' click should fail validation.
            WriteIni(app.Ini, "[RARExtractionSettings]" & vbLf & "CheckBox_RARExtraction_AutoExtract=True" & vbLf & "TextBox_RARExtraction_Contains=S##E##" & vbLf)
            app.Start()
            app.OpenSettings()
            Gui.Click("^OK$")
            Assert.NotEqual("", Gui.WaitFor("^Extraction path is not checked!$", 10))
            ' The Settings window is still found after the error box, so the failed OK did not
            ' close it.
            Assert.NotEqual("", Gui.Find("^Settings$"))
        End Using
    End Sub

    <Fact>
    Public Sub AnIniBesideTheProgramMakesItPortable()
        Using app As New Gui()
            ' An empty ini beside the program's own copy makes it portable. Settings are then
            ' written there, and the per-user ini at app.Ini is never created.
            app.UseOwnCopy()
            File.WriteAllText(Path.Combine(app.AppFolder, "Par2MultiChecker.ini"), "")
            app.Start()
            app.OpenSettings()
            Gui.Click("^OK$")
            Assert.True(Gui.WaitGone("^Settings$"))
            Assert.Equal("True", Value(Path.Combine(app.AppFolder, "Par2MultiChecker.ini"), "CheckBox_GUI_ShowDetails"))
            Assert.False(File.Exists(app.Ini))
        End Using
    End Sub

    <Fact>
    Public Sub RecommendedSettingsReplaceTheSavedOnes()
        Using app As New Gui()
            WriteIni(app.Ini, "[MainSettings]" & vbLf & "CheckBox_GUI_ShowOnTop=True" & vbLf & "CheckBox_GUI_Use2Process=False" & vbLf & "ComboBox_VerificationLevel=Extra" & vbLf)
            app.Start()
            app.OpenSettings()
            ' A click at a fixed spot inside the window titled GUI. The assertions below show that
            ' it replaced all three seeded values with the recommended ones.
            Gui.ClickScaled("^GUI$", 271, 337, 251, 28)
            Gui.Click("^OK$")
            Assert.True(Gui.WaitGone("^Settings$"))
            Assert.Equal("False", Value(app.Ini, "CheckBox_GUI_ShowOnTop"))
            Assert.Equal("True", Value(app.Ini, "CheckBox_GUI_Use2Process"))
            Assert.Equal("Default", Value(app.Ini, "ComboBox_VerificationLevel"))
        End Using
    End Sub

    <Fact>
    Public Sub GroupNamesAreLoadedAtStartAndSavedWhenOneIsAdded()
        Using app As New Gui()
            Dim groups As String = Path.Combine(app.Config, "Par2MultiChecker", "GroupsName.txt")
            ' Group names are stored as one text, each name ended by ";".
            File.WriteAllText(groups, "Movies;TV;")
            app.Start()
            app.OpenSettings(4)
            Gui.ClickScaled("^Folder Rename Settings$", 680, 178, 210, 125)
            Gui.Type("Anime")
            Gui.Click("^Add Group to the list$")
            ' The saved text has the new name ahead of the two loaded ones, so loading at start
            ' and saving after the add both took place.
            Assert.Equal("Anime;Movies;TV;", File.ReadAllText(groups))
        End Using
    End Sub

    <Fact>
    Public Sub RememberedLocationAndSizeAreRestoredAndSavedOnClose()
        Using app As New Gui()
            ' Location and Size are seeded in the text form that .NET's Point and Size give.
            WriteIni(app.Ini, "[MainSettings]" & vbLf & "CheckBox_GUI_RememberSizeLocation=True" & vbLf & "Location={X=40,Y=50}" & vbLf & "Size={Width=900, Height=600}" & vbLf & "WindowState=Normal" & vbLf)
            app.Start()
            Dim geometry As String = Gui.Xdotool("getwindowgeometry " & app.MainWindow)
            Assert.Contains("Position: 40,50", geometry)
            Gui.Xdotool("windowmove " & app.MainWindow & " 60 70")
            ' The pause lets the move settle before the close saves the geometry.
            Threading.Thread.Sleep(1000)
            app.Close()
            Assert.True(app.Process.HasExited)
            ' The saved location follows the move, while the size stays as loaded.
            Assert.Equal("{X=60,Y=70}", Value(app.Ini, "Location"))
            Assert.Equal("{Width=900, Height=600}", Value(app.Ini, "Size"))
        End Using
    End Sub

    <Fact>
    Public Sub FileAssociationsAreWrittenToTheRegistryAndRemoved()
        Using app As New Gui()
            app.Start()
            app.OpenSettings(5)
            Gui.Click("^Yes$")
            Dim classes As String = Path.Combine(app.Registry, "ClassesRoot")
            Dim command As String = Path.Combine(classes, "par2_recovery_volume", "shell", "open", "command", "values.xml")
            Assert.True(Gui.WaitUntil(Function() {".par2", ".sfv", ".md5"}.All(Function(e) File.Exists(Path.Combine(classes, e, "values.xml"))) AndAlso File.Exists(command)))
            Assert.Contains("Par2MultiChecker.exe", File.ReadAllText(command))
            Gui.Click("^No$")
            ' After No, both the .par2 extension key and the md5_checksum_file class key are gone.
            Assert.True(Gui.WaitUntil(Function() Not Directory.Exists(Path.Combine(classes, ".par2")) AndAlso Not Directory.Exists(Path.Combine(classes, "md5_checksum_file"))))
        End Using
    End Sub

    <Fact>
    Public Sub ANetworkPathKeepsItsLeadingDoubleBackslash()
        Using app As New App()
            ' Uses the default SettingsDialog instance from My.Forms, which the main form also
            ' uses.
            Dim dialog As SettingsDialog = Global.Par2MultiChecker.My.MyProject.Forms.SettingsDialog
            For Each box As TextBox In {dialog.TextBox_FolderSettings_MovePath, dialog.TextBox_RARExtraction_Path, dialog.TextBox_Monitor_Path}
                box.Text = "\\server\share\\done"
                ' Setting Text collapses the inner doubled backslash but keeps the leading "\\" of
                ' the network path.
                Assert.Equal("\\server\share\done", box.Text)
            Next
            ' The move path box also carries its value to the main form's MoveFolderToPath.
            Assert.Equal("\\server\share\done", app.Form.MoveFolderToPath)
        End Using
    End Sub

    <Fact>
    Public Sub SaveLogWritesTheLogFile()
        Using app As New Gui()
            Dim log As String = Path.Combine(app.Data, "saved.log")
            app.Start()
            app.OpenSettings(6)
            Gui.Click("^Save log$")
            ' Clicks the log file entry in the save dialog. Ctrl+A then selects the file name
            ' text, so typing replaces it with the target path.
            Gui.Click("^Par2MultiChecker.log$", 10, 8)
            Gui.Xdotool("key ctrl+a")
            Gui.Type(log)
            Gui.Xdotool("key Return")
            Assert.NotEqual("", Gui.WaitFor("^Saved OK$", 20))
            ' The saved file holds an optional byte order mark and then at least 64 upper-case hex
            ' digits, with nothing else.
            Assert.Matches("^\uFEFF?[0-9A-F]{64,}$", File.ReadAllText(log))
        End Using
    End Sub

    <Fact>
    Public Sub AnIniWithoutTheMinutesLoadsTheLowestValue()
        Using app As New App()
            Dim minutes As NumericUpDown = Global.Par2MultiChecker.My.MyProject.Forms.SettingsDialog.NumericUpDown_Monitor_ScanMinutes
            ' Setting 7 first makes the load's change visible.
            minutes.Value = 7
            ' The ini has only the path minutes key, not the scan minutes key.
            WriteIni(app.Form.StoreSettingsPath, "[MonitorSettings]" & vbLf & "NumericUpDown_Monitor_PathMinutes=5" & vbLf)
            app.Form.LoadNumericState(minutes, "MonitorSettings")
            ' With its key missing, the control loads 1, the lowest value.
            Assert.Equal(1D, minutes.Value)
        End Using
    End Sub

End Class
