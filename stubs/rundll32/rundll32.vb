' Stand-in for Windows' rundll32 and the native shell extension DLL (<LIB>64.dll, <LIB>32.dll), which cannot run here.
' ShellExtension.exe starts it as "rundll32.exe <LIB>64.dll,RegisterExtension <LIB>shell.xml" (or UnregisterExtension),
' names relative to the working directory. It appends "<entry point> <dll> <Executable from the XML>" to rundll32.log
' beside it, and exits 1 when the dll name or the XML is missing.
Imports System.IO
Imports System.Xml.Linq

Module Rundll32

    Function Main(ByVal args() As String) As Integer
        Dim entry() As String = If(args.Length = 2, args(0).Split(","c), New String() {})
        If entry.Length <> 2 OrElse Not entry(0).EndsWith(".dll") OrElse Not File.Exists(args(1)) Then
            Console.Error.WriteLine("usage: rundll32.exe <LIB>64.dll,RegisterExtension|UnregisterExtension <LIB>shell.xml (XML file must exist)")
            Return 1
        End If
        Dim executable As String = XDocument.Load(args(1)).Root.Element("Executable").Value
        File.AppendAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "rundll32.log"), entry(1) & " " & entry(0) & " " & executable & Environment.NewLine)
        Return 0
    End Function

End Module
