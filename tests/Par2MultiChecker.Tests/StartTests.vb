Imports System.IO

Public Class StartTests

    <Fact>
    Public Sub StartOpensTheMainWindowAsTheLimitedVersion()
        Using app As New Gui()
            app.Start()
            Assert.NotEqual("", app.MainWindow)
            Assert.False(app.Process.HasExited)
            Assert.True(Directory.Exists(Path.Combine(app.Config, "Par2MultiChecker")))
        End Using
    End Sub

End Class
