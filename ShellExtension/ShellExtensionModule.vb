' Registers or unregisters a shell extension from the command line. Main takes three arguments (a
' library base name, an executable path and the word Register or Unregister), rebuilds the DLL and
' XML paths from that base name, and dispatches the action. Register first writes the executable
' path into the XML file's Executable element and stops if that fails. Both actions then run
' rundll32 elevated on the 64- or 32-bit DLL, chosen by OS bitness.
Imports System.Reflection
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text.RegularExpressions
Module ShellExtensionModule
    Public libname As String = Nothing
    Public executablepath As String = Nothing
    ''' <summary>
    ''' These initializers run before Main sets libname, so Main must rebuild all three paths after
    ''' reading the arguments.
    ''' </summary>
    Public lib64path As String = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar & libname & "64.dll"
    Public lib32path As String = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar & libname & "32.dll"
    Public xmlshellpath As String = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar & libname & "shell.xml"
    Public registershellext As String = Nothing

    Private Function SetShellLocation() As Integer
        Try
            Dim m As Match
            Dim Xmlcontent As String = File.ReadAllText(xmlshellpath)
            ' The lookarounds keep the tags out of the match, so m.Value is only the old text
            ' between them; without Singleline the match cannot span lines.
            m = Regex.Match(Xmlcontent, "(?<=(<Executable>)).+(?=(</Executable>))", RegexOptions.IgnoreCase)

            If m.Success Then
                ' String.Replace swaps every copy of the old value anywhere in the file, not only
                ' the one inside the Executable tag.
                Xmlcontent = Xmlcontent.Replace(m.Value, executablepath)
            End If
            File.WriteAllText(xmlshellpath, Xmlcontent, System.Text.Encoding.UTF8)
            Return 0
        Catch ex As Exception
            ' Any read, match or write exception gives -1, which RegisterShell treats as failure.
            Return -1
        End Try
    End Function
    Public Sub RegisterShell()
        If SetShellLocation() = -1 Then
            ' The skipped registration ends the program with a failing exit code.
            Environment.ExitCode = 1
            Return
        End If
        If OSType.Is64BitOS() = True Then
            ' The DLL and XML are named without a folder; they resolve because the working
            ' directory is the application folder.
            StartProcess("rundll32.exe", libname & "64.dll,RegisterExtension " & libname & "shell.xml", My.Application.Info.DirectoryPath, True)
        Else
            StartProcess("rundll32.exe", libname & "32.dll,RegisterExtension " & libname & "shell.xml", My.Application.Info.DirectoryPath, True)
        End If
    End Sub
    Public Sub UnregisterShell()
        If OSType.Is64BitOS() = True Then
            StartProcess("rundll32.exe", libname & "64.dll,UnregisterExtension " & libname & "shell.xml", My.Application.Info.DirectoryPath, True)
        Else
            StartProcess("rundll32.exe", libname & "32.dll,UnregisterExtension " & libname & "shell.xml", My.Application.Info.DirectoryPath, True)
        End If
    End Sub
    Public Function StartProcess(ByVal procName As String, ByVal procArgs As String, ByVal worDir As String, ByVal runasAdmin As Boolean) As Object
        Try

            Dim cmdProcess As New Process
            cmdProcess.StartInfo.FileName = procName
            cmdProcess.StartInfo.Arguments = procArgs
            cmdProcess.StartInfo.WorkingDirectory = worDir
            cmdProcess.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            If runasAdmin = True Then
                cmdProcess.StartInfo.Verb = "runas"
            End If
            cmdProcess.Start()
            cmdProcess.WaitForExit()
            ' The exit code comes back as a string, and an exception returns its message instead,
            ' so both outcomes share one type.
            StartProcess = cmdProcess.ExitCode.ToString
            cmdProcess.Dispose()

        Catch exc As Exception
            MsgBox(exc.Message)
            Return exc.Message
        End Try
    End Function
    Public Sub Main()
        Try
            Application.EnableVisualStyles()

        Catch ex As Exception

        End Try
        Try
            ' With one argument other than GUI, or any other count, registershellext stays
            ' Nothing, so the dispatch below does nothing.
            If My.Application.CommandLineArgs.Count = 3 Then
                libname = My.Application.CommandLineArgs.Item(0)
                executablepath = My.Application.CommandLineArgs.Item(1)
                registershellext = My.Application.CommandLineArgs.Item(2)
            ElseIf My.Application.CommandLineArgs.Count = 1 Then
                If My.Application.CommandLineArgs.Item(0) = "GUI" Then
                    My.Forms.ShellExtension.ShowDialog()
                End If
            Else
                Application.Exit()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        lib64path = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar & libname & "64.dll"
        lib32path = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar & libname & "32.dll"
        xmlshellpath = My.Application.Info.DirectoryPath & IO.Path.DirectorySeparatorChar & libname & "shell.xml"
        ' The comparison is exact and case-sensitive, so "register" matches neither branch.
        If registershellext = "Register" Then
            RegisterShell()
        ElseIf registershellext = "Unregister" Then
            UnregisterShell()
        End If
    End Sub
End Module
