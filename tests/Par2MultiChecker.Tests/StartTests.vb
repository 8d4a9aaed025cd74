Imports System.IO

Public Class StartTests

    <Fact>
    Public Sub StartOpensTheMainWindowAsTheLimitedVersion()
        Dim config As String = Path.Combine(Path.GetTempPath(), "p2mc-start-" & Guid.NewGuid().ToString("N"))
        Dim p As Process = Program.Start(config)
        Try
            Assert.NotEqual("", Program.WaitForWindow("Par2MultiChecker - Ultimate Edition - Limited Version!"))
            Assert.False(p.HasExited)
            Assert.True(Directory.Exists(Path.Combine(config, "Par2MultiChecker")))
        Finally
            Program.Stop(p)
        End Try
    End Sub

End Class
