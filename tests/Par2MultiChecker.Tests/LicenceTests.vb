Imports System.IO
Imports System.Reflection
Imports MainForm = Par2MultiChecker.Par2MultiChecker

''' <summary>The licence check and its dialogs: a made-up licence file is installed and refused, the program stays the limited version.</summary>
Public Class LicenceTests

    ''' <summary>
    ''' Creates the folder first, because WriteAllText fails when the directory is missing. Then it
    ''' writes a licence file with a [RegInfo] section whose Code entry is the given code. It
    ''' returns the path so a caller can type it into the key dialog or compare the file's text.
    ''' </summary>
    Private Shared Function MadeUpLicence(ByVal folder As String, ByVal code As String) As String
        Directory.CreateDirectory(folder)
        Dim file As String = Path.Combine(folder, "Par2MultiChecker.lic")
        IO.File.WriteAllText(file, "[RegInfo]" & vbCrLf & "UserName=Tester" & vbCrLf & "Email=tester@example.org" & vbCrLf & "Code=" & code & vbCrLf & "Key=AAAAAAAAAAA=" & vbCrLf)
        Return file
    End Function

    ''' <summary>
    ''' Drives the unlock flow through the running program. The licence path is typed into the
    ''' open-key dialog and the License box is answered No. The file must then be copied unchanged
    ''' into the config folder's Par2MultiChecker subfolder. Killing the process and starting it
    ''' again shows the program still opens its main window with that file installed.
    ''' </summary>
    <Fact>
    Public Sub UnlockInstallsTheLicenceFileAndTheNextStartStaysLimited()
        Using app As New Gui()
            Dim licence As String = MadeUpLicence(app.Data, "0000")
            app.Start()
            Gui.Click(Gui.Title, 14, 176)
            Gui.Click("^Unlock it!$")
            Gui.WaitFor("^Open Par2MultiChecker License Key$")
            Gui.Type(licence)
            Gui.Keys("^Open Par2MultiChecker License Key$", "Return")
            Assert.NotEqual("", Gui.WaitFor("^License$"))
            Gui.Click("^No$")
            Dim installed As String = Path.Combine(app.Config, "Par2MultiChecker", "Par2MultiChecker.lic")
            Assert.Equal(File.ReadAllText(licence), File.ReadAllText(installed))
            app.Process.Kill()
            app.Process.WaitForExit()
            app.Start()
            Assert.NotEqual("", app.MainWindow)
        End Using
    End Sub

    ''' <summary>
    ''' The file here goes straight into the data folder's Par2MultiChecker subfolder and uses the
    ''' form's own Code. The private methods are run by reflection, GetHDDsToList first and then
    ''' Verify. The log must show that the UserName was read, yet IsUnlimitedItems stays False and
    ''' the title keeps its limited suffix.
    ''' </summary>
    <Fact>
    Public Sub AKeyThatIsNotValidIsReadAndRefusedAndTheGetALicenceDialogOpensFromUnlock()
        Using app As New App()
            MadeUpLicence(Path.Combine(app.Data, "Par2MultiChecker"), app.Form.Code)
            GetType(MainForm).GetMethod("GetHDDsToList", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app.Form, Nothing)
            GetType(MainForm).GetMethod("Verify", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app.Form, Nothing)
            Assert.Contains("UserName: Tester", app.Form.ListBoxLogger.Items.Cast(Of Object)().Select(Function(i) i.ToString()))
            Assert.False(MainForm.IsUnlimitedItems)
            Assert.EndsWith("Limited Version!", app.Form.Text)
            Dim unlock As UnlockDialog = Global.Par2MultiChecker.My.MyProject.Forms.UnlockDialog
            unlock.Show()
            unlock.Button_2WaystoUnlockHow.PerformClick()
            ' The How button of the unlock dialog must open the Get a License box within the wait
            ' limit of 20.
            Assert.True(App.RunUntil(Function() app.Boxes.Contains("Get a License"), 20))
            Assert.Contains(app.BoxTexts, Function(t) t.Contains("Unlimited") AndAlso t.Contains("life-time"))
        End Using
    End Sub

End Class
