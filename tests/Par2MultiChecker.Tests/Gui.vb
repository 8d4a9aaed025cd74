Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text.RegularExpressions

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the built Par2MultiChecker.exe under Mono as a user starts it, on the display the tests run
''' on, with settings, registry and temporary files of its own, and works its windows through xdotool.
''' Mono gives every control an X window named by its text, so a label or a button is found by name.
''' </summary>
Public NotInheritable Class Gui
    Implements IDisposable

    Public Shared ReadOnly BinFolder As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "bin"))
    Public Const Title As String = "Par2MultiChecker - Ultimate Edition - Limited Version!"

    Public ReadOnly Root As String = Path.Combine(Path.GetTempPath(), "p2mc-" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Config As String = Path.Combine(Root, "config")
    Public ReadOnly Registry As String = Path.Combine(Root, "registry")
    Public ReadOnly Data As String = Path.Combine(Root, "data")
    Public ReadOnly Home As String = Path.Combine(Root, "home")
    Public AppFolder As String = BinFolder
    Public Process As Process
    Public MainWindow As String

    Public Sub New()
        Directory.CreateDirectory(Path.Combine(Config, "Par2MultiChecker"))
        Directory.CreateDirectory(Data)
        Directory.CreateDirectory(Home)
    End Sub

    ''' <summary>The per-user settings file.</summary>
    Public ReadOnly Property Ini As String
        Get
            Return Path.Combine(Config, "Par2MultiChecker", "Par2MultiChecker.ini")
        End Get
    End Property

    ''' <summary>Copies the program to a folder of its own, for a start that must change files beside it.</summary>
    Public Sub UseOwnCopy()
        AppFolder = Path.Combine(Root, "app")
        Directory.CreateDirectory(AppFolder)
        For Each file As String In Directory.GetFiles(BinFolder)
            IO.File.Copy(file, Path.Combine(AppFolder, Path.GetFileName(file)))
        Next
    End Sub

    ''' <summary>Starts the program with the arguments and waits for its main window.</summary>
    Public Function Start(ParamArray args As String()) As Process
        Process = Launch(args)
        MainWindow = WaitFor(Title)
        Return Process
    End Function

    ''' <summary>Starts the program as a user does, with this session's settings, registry and home folder.</summary>
    Public Function Launch(ParamArray args As String()) As Process
        Return LaunchProgram("Par2MultiChecker.exe", args)
    End Function

    ''' <summary>Starts a program of the program's folder from that folder.</summary>
    Public Function LaunchProgram(ByVal program As String, ParamArray args As String()) As Process
        Dim info As New ProcessStartInfo("mono", Quote(Path.Combine(AppFolder, program)) & " " & String.Join(" ", args.Select(AddressOf Quote)))
        info.UseShellExecute = False
        info.WorkingDirectory = AppFolder
        info.EnvironmentVariables("MONO_IOMAP") = "all"
        info.EnvironmentVariables("XDG_CONFIG_HOME") = Config
        info.EnvironmentVariables("MONO_REGISTRY_PATH") = Registry
        info.EnvironmentVariables("HOME") = Home
        info.EnvironmentVariables("PATH") = Path.Combine(BinFolder, "..", "stubs", "host") & ":" & Environment.GetEnvironmentVariable("PATH")
        Return Diagnostics.Process.Start(info)
    End Function

    Private Shared Function Quote(ByVal text As String) As String
        Return """" & text & """"
    End Function

    ''' <summary>Waits until a window whose name matches the pattern is on the display; returns its id or "".</summary>
    Public Shared Function WaitFor(ByVal pattern As String, Optional ByVal seconds As Integer = 60) As String
        Dim deadline As DateTime = DateTime.Now.AddSeconds(seconds)
        Do
            Dim found As String = Find(pattern)
            If found <> "" OrElse DateTime.Now > deadline Then Return found
            Threading.Thread.Sleep(300)
        Loop
    End Function

    ''' <summary>Waits until no shown window's name matches the pattern.</summary>
    Public Shared Function WaitGone(ByVal pattern As String, Optional ByVal seconds As Integer = 30) As Boolean
        Dim deadline As DateTime = DateTime.Now.AddSeconds(seconds)
        Do While Find(pattern) <> ""
            If DateTime.Now > deadline Then Return False
            Threading.Thread.Sleep(300)
        Loop
        Return True
    End Function

    Public Shared Function Find(ByVal pattern As String) As String
        Return If(Xdotool("search --onlyvisible --name " & Quote(pattern)).Split({ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries).FirstOrDefault(), "")
    End Function

    Public Shared Function Xdotool(ByVal arguments As String) As String
        Dim info As New ProcessStartInfo("xdotool", arguments) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using p As Process = Diagnostics.Process.Start(info)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.StandardError.ReadToEnd()
            p.WaitForExit()
            Return If(output, "")
        End Using
    End Function

    ''' <summary>Clicks a point of the window whose name matches the pattern (by default near its top left corner).</summary>
    Public Shared Sub Click(ByVal pattern As String, Optional ByVal x As Integer = 5, Optional ByVal y As Integer = 5, Optional ByVal button As Integer = 1)
        Dim window As String = WaitFor(pattern, 20)
        If window = "" Then Throw New InvalidOperationException("No window " & pattern)
        Xdotool(String.Format("mousemove --window {0} {1} {2} click {3}", window, x, y, button))
        Threading.Thread.Sleep(700)
    End Sub

    ''' <summary>
    ''' Clicks a point given in designer coordinates of a window whose designer size is given: Mono
    ''' scales forms to its fonts, so the point is scaled as the window was.
    ''' </summary>
    Public Shared Sub ClickScaled(ByVal pattern As String, ByVal designWidth As Integer, ByVal designHeight As Integer, ByVal x As Double, ByVal y As Double)
        Dim size As Match = Geometry(pattern)
        Click(pattern, CInt(x * CInt(size.Groups(3).Value) / designWidth), CInt(y * CInt(size.Groups(4).Value) / designHeight))
    End Sub

    ''' <summary>The window's screen position and size (groups 1 to 4), from xwininfo: xdotool misplaces Mono's nested windows.</summary>
    Public Shared Function Geometry(ByVal pattern As String) As Match
        Dim info As New ProcessStartInfo("xwininfo", "-id " & WaitFor(pattern, 20)) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Using p As Process = Diagnostics.Process.Start(info)
            Dim output As String = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            Return Regex.Match(output, "Absolute upper-left X:\s+(\d+).*Absolute upper-left Y:\s+(\d+).*Width:\s+(\d+).*Height:\s+(\d+)", RegexOptions.Singleline)
        End Using
    End Function

    ''' <summary>Clicks the screen point at the given offset from the bottom left corner of the window.</summary>
    Public Shared Sub ClickBelow(ByVal pattern As String, ByVal dx As Integer, ByVal dy As Integer)
        Dim g As Match = Geometry(pattern)
        Threading.Thread.Sleep(1000)
        Xdotool(String.Format("mousemove {0} {1} click 1", CInt(g.Groups(1).Value) + dx, CInt(g.Groups(2).Value) + CInt(g.Groups(4).Value) + dy))
        Threading.Thread.Sleep(700)
    End Sub

    ''' <summary>Waits until the condition holds; Mono writes its registry and some files a few seconds late.</summary>
    Public Shared Function WaitUntil(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Integer = 20) As Boolean
        Dim deadline As DateTime = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > deadline Then Return False
            Threading.Thread.Sleep(300)
        Loop
        Return True
    End Function

    ''' <summary>Gives the window the keyboard focus and types the keys to it.</summary>
    Public Shared Sub Keys(ByVal pattern As String, ByVal keys As String)
        Dim window As String = WaitFor(pattern, 20)
        Xdotool("windowfocus " & window)
        Xdotool("key --window " & window & " " & keys)
        Threading.Thread.Sleep(500)
    End Sub

    Public Shared Sub Type(ByVal text As String)
        Xdotool("type --delay 20 " & Quote(text))
        Threading.Thread.Sleep(300)
    End Sub

    ''' <summary>Opens the Settings dialog from the main window's tool bar.</summary>
    Public Sub OpenSettings(Optional ByVal tab As Integer = 0)
        Click(Title, 14, 148)
        WaitFor("^Settings$")
        For i As Integer = 1 To tab
            Keys("^Settings$", "ctrl+Tab")
        Next
    End Sub

    ''' <summary>Asks the main window to close, as its close box does.</summary>
    Public Sub Close()
        Dim display As IntPtr = XOpenDisplay(IntPtr.Zero)
        Dim message As New XClientMessageEvent With {.type = 33, .window = New IntPtr(Long.Parse(MainWindow)), .format = 32,
            .message_type = XInternAtom(display, "WM_PROTOCOLS", False), .data0 = XInternAtom(display, "WM_DELETE_WINDOW", False)}
        XSendEvent(display, message.window, False, IntPtr.Zero, message)
        XCloseDisplay(display)
        Process.WaitForExit(30000)
    End Sub

    <StructLayout(LayoutKind.Sequential, Size:=192)>
    Private Structure XClientMessageEvent
        Public type As Integer
        Public serial As IntPtr
        Public send_event As Integer
        Public display As IntPtr
        Public window As IntPtr
        Public message_type As IntPtr
        Public format As Integer
        Public data0 As IntPtr
    End Structure

    <DllImport("libX11.so.6")> Private Shared Function XOpenDisplay(ByVal name As IntPtr) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XInternAtom(ByVal display As IntPtr, ByVal name As String, ByVal onlyIfExists As Boolean) As IntPtr
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XSendEvent(ByVal display As IntPtr, ByVal window As IntPtr, ByVal propagate As Boolean, ByVal mask As IntPtr, ByRef e As XClientMessageEvent) As Integer
    End Function
    <DllImport("libX11.so.6")> Private Shared Function XCloseDisplay(ByVal display As IntPtr) As Integer
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        If Process IsNot Nothing AndAlso Not Process.HasExited Then
            Process.Kill()
            Process.WaitForExit()
        End If
        Try
            Directory.Delete(Root, True)
        Catch ex As IOException
        End Try
    End Sub

End Class
