Imports System.IO

''' <summary>Runs the built Par2MultiChecker.exe under Mono as a user starts it, on the display the tests run on.</summary>
Public NotInheritable Class Program

    Public Shared ReadOnly BinFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "bin"))

    ''' <summary>Starts the program with the given arguments and a settings folder of its own under config.</summary>
    Public Shared Function Start(ByVal config As String, ParamArray args As String()) As Process
        Dim info As New ProcessStartInfo("mono", """" & Path.Combine(BinFolder, "Par2MultiChecker.exe") & """ " & String.Join(" ", args.Select(Function(a) """" & a & """")))
        info.UseShellExecute = False
        info.WorkingDirectory = BinFolder
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        info.EnvironmentVariables("XDG_CONFIG_HOME") = config
        Return Process.Start(info)
    End Function

    ''' <summary>Waits until a window whose title contains the text is on the display; returns its id or "".</summary>
    Public Shared Function WaitForWindow(ByVal title As String, Optional ByVal seconds As Integer = 60) As String
        Dim deadline As DateTime = DateTime.Now.AddSeconds(seconds)
        Do While DateTime.Now < deadline
            Dim found As String = Xdotool("search --name """ & title & """").Trim()
            If found <> "" Then Return found.Split(ControlChars.Lf)(0)
            Threading.Thread.Sleep(500)
        Loop
        Return ""
    End Function

    Public Shared Function Xdotool(ByVal arguments As String) As String
        Dim info As New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Process.Start(info)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return output
        End Using
    End Function

    Public Shared Sub [Stop](ByVal p As Process)
        If Not p.HasExited Then p.Kill()
        p.WaitForExit()
    End Sub

End Class
