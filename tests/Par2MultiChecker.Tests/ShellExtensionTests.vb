Imports System.IO

''' <summary>ShellExtension.exe writing the program's path into par2multicheckershell.xml and calling rundll32 (the stand-in records each call).</summary>
Public Class ShellExtensionTests

    <Fact>
    Public Sub RegisterAndUnregisterInTheSettingsDialogRunTheShellExtension()
        Using app As New Gui()
            app.UseOwnCopy()
            Dim log As String = Path.Combine(app.AppFolder, "rundll32.log")
            Dim exe As String = Path.Combine(app.AppFolder, "Par2MultiChecker.exe")
            app.Start()
            app.OpenSettings(5)
            Gui.Click("^Register$")
            ' Register calls rundll32 with RegisterExtension, the 64-bit dll name and the
            ' program's path.
            Assert.True(Gui.WaitUntil(Function() File.Exists(log) AndAlso File.ReadAllText(log).Contains("RegisterExtension par2multichecker64.dll " & exe)))
            ' Register also writes that same path into the xml file.
            Assert.Contains("<Executable>" & exe & "</Executable>", File.ReadAllText(Path.Combine(app.AppFolder, "par2multicheckershell.xml")))
            Gui.Click("^Unregister$")
            Assert.True(Gui.WaitUntil(Function() File.ReadAllText(log).Contains("UnregisterExtension par2multichecker64.dll " & exe)))
        End Using
    End Sub

    <Fact>
    Public Sub ByHandItRegistersSkipsAMissingXmlAndShowsItsDialog()
        Using app As New Gui()
            app.UseOwnCopy()
            Dim log As String = Path.Combine(app.AppFolder, "rundll32.log")
            Dim target As String = "/opt/Some Apps/Par2MultiChecker.exe"
            ' The arguments are the name, the target path and the action. The target contains a
            ' space and arrives as one argument, as the exact log lines below show.
            Assert.True(app.LaunchProgram("ShellExtension.exe", "par2multichecker", target, "Register").WaitForExit(60000))
            Assert.True(app.LaunchProgram("ShellExtension.exe", "par2multichecker", target, "Unregister").WaitForExit(60000))
            Assert.Equal({"RegisterExtension par2multichecker64.dll " & target, "UnregisterExtension par2multichecker64.dll " & target}, File.ReadAllLines(log))
            File.Delete(Path.Combine(app.AppFolder, "par2multicheckershell.xml"))
            Assert.True(app.LaunchProgram("ShellExtension.exe", "par2multichecker", target, "Register").WaitForExit(60000))
            ' With the xml file gone, Register makes no rundll32 call, so the log keeps its two
            ' lines.
            Assert.Equal(2, File.ReadAllLines(log).Length)
            ' The "GUI" argument opens the Shell Extension dialog instead of registering.
            Dim dialog As Process = app.LaunchProgram("ShellExtension.exe", "GUI")
            Assert.NotEqual("", Gui.WaitFor("^Shell Extension$"))
            Gui.Click("^Close$")
            Assert.True(dialog.WaitForExit(30000))
        End Using
    End Sub

End Class
