' Stand-in for the par2multi helper, which cannot be had here. It hands the work to Debian's
' par2cmdline (`par2 verify` / `par2 repair`) and rewrites par2's output into the line forms that
' Par2MultiChecker's parsers read (Par2OnOutputDataReceived, Par2TreeViewDetails,
' Par2OnOutputDataReceivedPar2ProcessRepair, Par2TreeViewDetailsRepair).
'
' Arguments, as passed by Par2MultiChecker: v|r /vlN /vd"<hash folder>" /vs7 /uo "<file.par2>"
' (the switches come in either order; the .par2 file is always last). par2 has no hash cache, no
' verification level and no equivalent of /vs7 or /uo, so those switches are ignored.
Imports System.Collections.Generic
Imports System.Diagnostics
Imports System.IO
Imports System.Linq
Imports System.Text
Imports System.Text.RegularExpressions

Module Par2Multi

    Private Class Target
        Public Index As Integer
        Public Name As String
        Public Status As String
        Public Found As Long
        Public Total As Long
        Public Pieces As New List(Of String) ' Found / Misnamed lines of other files holding its blocks
        Public Extra As New List(Of String) ' the same files as additional-file lines: "<n> <blocks> : "name""
    End Class

    Private Out As StreamWriter
    Private Lengths As Dictionary(Of String, Long)
    Private ReadOnly Targets As New List(Of Target)
    Private ReadOnly Par2Lines As New List(Of String)
    Private ReadOnly Loaded As New HashSet(Of String)
    Private Loading As String = ""
    Private BlockSize, DataBlocks, RecoveryBlocks As Long
    Private AfterRepair, Flushed As Boolean
    Private LastProgress As String = ""

    Function Main(args As String()) As Integer
        ' UTF-8 without BOM: the main program re-reads each line as UTF-8 (EncodeDefaultStringToUTF8).
        ' AutoFlush sends every line at once, since the main program reads the output asynchronously.
        Out = New StreamWriter(Console.OpenStandardOutput(), New UTF8Encoding(False)) With {.AutoFlush = True}
        If args.Length < 2 Then
            Out.WriteLine("usage: par2multi v|r [/vlN] [/vd""folder""] [/vs7] [/uo] ""file.par2""")
            Return 3
        End If
        Dim par2File As String = Path.GetFullPath(args(args.Length - 1))
        Lengths = ReadFileLengths(par2File)

        ' Every other file in the set's folder is offered to par2 as an extra file, so pieces of a
        ' split file ("Found") and renamed files ("Misnamed") are reported. par2 skips the files it
        ' already knows as targets; other .par2 files are left out.
        Dim cmdLine As New StringBuilder(If(args(0).ToLower = "r", "repair", "verify") & " -- " & Quote(par2File))
        Dim folder As String = Path.GetDirectoryName(par2File)
        If Directory.Exists(folder) Then
            For Each f In Directory.GetFiles(folder).Where(Function(x) Not x.ToLower.EndsWith(".par2"))
                cmdLine.Append(" " & Quote(f))
            Next
        End If

        ' par2 runs under util-linux's setpriv with a parent-death signal, so it ends when this
        ' helper is ended (Cancel, Skip), as the real helper's own work does.
        Dim p As New Process
        p.StartInfo.FileName = "setpriv"
        p.StartInfo.Arguments = "--pdeathsig KILL par2 " & cmdLine.ToString
        p.StartInfo.UseShellExecute = False
        p.StartInfo.RedirectStandardOutput = True
        p.StartInfo.RedirectStandardError = True
        p.StartInfo.StandardOutputEncoding = Encoding.UTF8
        ' English, locale-independent messages and number formats.
        p.StartInfo.EnvironmentVariables("LC_ALL") = "C"
        Dim errors As New List(Of String)
        AddHandler p.ErrorDataReceived, Sub(s, e)
                                            If e.Data IsNot Nothing Then SyncLock errors : errors.Add(e.Data) : End SyncLock
                                        End Sub
        p.Start()
        p.BeginErrorReadLine()

        ' par2 writes its progress ("Scanning: 12.3%") ending in a carriage return, not a newline,
        ' so both characters end a line here.
        Dim line As New StringBuilder
        Do
            Dim c As Integer = p.StandardOutput.Read()
            If c = -1 OrElse c = 13 OrElse c = 10 Then
                If line.Length > 0 Then HandleLine(line.ToString)
                line.Clear()
                If c = -1 Then Exit Do
            Else
                line.Append(ChrW(c))
            End If
        Loop
        p.WaitForExit()
        FlushTargets()
        ' par2 reports a file that is no PAR2 set, and other errors, on stderr.
        For Each e In errors
            If e.StartsWith("Main packet not found") Then
                Out.WriteLine("valid file is not found")
            ElseIf e.Trim <> "" Then
                Out.WriteLine(e)
            End If
        Next
        ' Par2MultiChecker does not read the exit code; par2's own code (0 = all correct, 1 = repair
        ' possible, 2 = repair not possible, ...) is passed on.
        Return p.ExitCode
    End Function

    Private Sub HandleLine(s As String)
        Dim m As Match

        ' Progress: one line per whole percent, ending in "N%" as the parsers' "\d+[%]$" expects.
        m = Regex.Match(s, "^(\w+): (\d+)(\.\d+)?%$")
        If m.Success Then
            Dim pr As String = m.Groups(1).Value & ": " & m.Groups(2).Value & "%"
            If pr <> LastProgress Then Out.WriteLine(pr)
            LastProgress = pr
            Return
        End If

        ' PAR2 files: "<n> <packets>   <recovery blocks> Good : "name.par2"". The parser takes the
        ' third number as the file's recovery block count. The lines are held back until par2 has
        ' found the main packet, so a file that is no PAR2 set gets no such line.
        m = Regex.Match(s, "^Loading ""(.+)""\.$")
        If m.Success Then Loading = m.Groups(1).Value : Return
        m = Regex.Match(s, "^Loaded (\d+) new packets(?: including (\d+) recovery blocks)?")
        If m.Success AndAlso Loaded.Add(Loading) Then
            Dim blocks As Long = If(m.Groups(2).Success, CLng(m.Groups(2).Value), 0)
            RecoveryBlocks += blocks
            Par2Lines.Add(String.Format(" {0,4} {1,7}   {2,7} Good : ""{3}""", Loaded.Count, m.Groups(1).Value, blocks, Loading))
            Return
        End If
        If s.StartsWith("No new packets found") AndAlso Loaded.Add(Loading) Then
            Par2Lines.Add(String.Format(" {0,4} {1,7}   {2,7} Useless : ""{3}""", Loaded.Count, 0, 0, Loading))
            Return
        End If

        m = Regex.Match(s, "^There are (\d+) recoverable files")
        If m.Success Then
            For Each l In Par2Lines : Out.WriteLine(l) : Next
            Out.WriteLine("Input File count : " & m.Groups(1).Value)
            Return
        End If
        m = Regex.Match(s, "^The block size used was (\d+) bytes")
        If m.Success Then BlockSize = CLng(m.Groups(1).Value) : Return
        m = Regex.Match(s, "^There are a total of (\d+) data blocks")
        If m.Success Then
            DataBlocks = CLng(m.Groups(1).Value)
            Out.WriteLine("Input File Slice count : " & DataBlocks)
            Return
        End If

        ' Data files. The lines are collected and written in one go once verification ends, so
        ' that each Found / Misnamed line can follow the Missing line of its target, as the
        ' parser nests it under the node added just before.
        m = Regex.Match(s, "^Target: ""(.+)"" - (found|missing)\.$")
        If m.Success AndAlso AfterRepair Then
            ' Re-verification after the repair: a file now found was restored (missing before)
            ' or repaired (damaged before).
            Dim t = Targets.Find(Function(x) x.Name = m.Groups(1).Value)
            If m.Groups(2).Value = "found" Then
                Out.WriteLine(If(t IsNot Nothing AndAlso t.Status = "Missing", "Restored", "Repaired") & " : """ & m.Groups(1).Value & """")
            End If
            Return
        ElseIf m.Success Then
            Dim total As Long = BlocksOf(m.Groups(1).Value)
            AddTarget(m.Groups(1).Value, If(m.Groups(2).Value = "found", "Complete", "Missing"), If(m.Groups(2).Value = "found", total, 0), total)
            Return
        End If
        m = Regex.Match(s, "^Target: ""(.+)"" - damaged\. Found (\d+) of (\d+) data blocks\.$")
        If m.Success AndAlso Not AfterRepair Then
            AddTarget(m.Groups(1).Value, "Damaged", CLng(m.Groups(2).Value), CLng(m.Groups(3).Value))
            Return
        End If
        m = Regex.Match(s, "^File: ""(.+)"" - found (\d+) of (\d+) data blocks from ""(.+)""\.$")
        If m.Success Then
            GetTarget(m.Groups(4).Value).Pieces.Add(DataLine(GetTarget(m.Groups(4).Value).Index, CLng(m.Groups(2).Value), CLng(m.Groups(3).Value), "Found", m.Groups(1).Value))
            GetTarget(m.Groups(4).Value).Extra.Add(String.Format(" {0,4} {1,7} : ""{2}""", GetTarget(m.Groups(4).Value).Index, m.Groups(2).Value, m.Groups(1).Value))
            Return
        End If
        m = Regex.Match(s, "^File: ""(.+)"" - is a match for ""(.+)""\.$")
        If m.Success Then
            Dim t = GetTarget(m.Groups(2).Value)
            Dim total As Long = BlocksOf(m.Groups(2).Value)
            t.Pieces.Add(DataLine(t.Index, total, total, "Misnamed", m.Groups(1).Value))
            t.Extra.Add(String.Format(" {0,4} {1,7} : ""{2}""", t.Index, total, m.Groups(1).Value))
            Return
        End If

        ' Verification summary.
        If s.StartsWith("Repair is required.") Then FlushTargets() : Return
        If s.StartsWith("All files are correct") Then
            FlushTargets()
            Out.WriteLine("Input File Slice found : " & DataBlocks)
            Out.WriteLine("Input File Slice lost : 0")
            Out.WriteLine("Recovery Slice avail : " & RecoveryBlocks)
            Out.WriteLine("All Files Complete")
            Return
        End If
        m = Regex.Match(s, "^You have (\d+) out of (\d+) data blocks available")
        If m.Success Then
            Out.WriteLine("Input File Slice found : " & m.Groups(1).Value)
            Out.WriteLine("Input File Slice lost : " & (CLng(m.Groups(2).Value) - CLng(m.Groups(1).Value)))
            Return
        End If
        m = Regex.Match(s, "^You have (\d+) recovery blocks available")
        If m.Success Then Out.WriteLine("Recovery Slice avail : " & m.Groups(1).Value) : Return
        m = Regex.Match(s, "^You need (\d+) more recovery blocks")
        If m.Success Then
            ' The parser strips "Need " and " more slices" (or " more slice.") to read the number.
            Out.WriteLine("Need " & m.Groups(1).Value & If(m.Groups(1).Value = "1", " more slice.", " more slices"))
            Return
        End If
        If s.StartsWith("Repair is possible.") Then Out.WriteLine("Ready to repair") : Return

        ' Repair.
        If s.StartsWith("Verifying repaired files") Then
            AfterRepair = True
            Out.WriteLine("verify repaired files")
            Return
        End If
        If s.StartsWith("Repair complete.") Then Out.WriteLine("Repair end.") : Return
        If s.StartsWith("Repair Failed.") Then Out.WriteLine("Failed to repair") : Return
    End Sub

    Private Sub AddTarget(name As String, status As String, found As Long, total As Long)
        Dim t = GetTarget(name)
        t.Status = status : t.Found = found : t.Total = total
    End Sub

    Private Function GetTarget(name As String) As Target
        Dim t = Targets.Find(Function(x) x.Name = name)
        If t Is Nothing Then
            t = New Target With {.Index = Targets.Count + 1, .Name = name, .Status = "Missing", .Total = BlocksOf(name)}
            Targets.Add(t)
        End If
        Return t
    End Function

    ' "<n> <found>/  <total> Status : "name"": the form the parsers' eDataFiles pattern strips.
    Private Function DataLine(index As Integer, found As Long, total As Long, status As String, name As String) As String
        Return String.Format(" {0,4} {1,7}/  {2,7} {3} : ""{4}""", index, found, total, status, name)
    End Function

    Private Sub FlushTargets()
        If Flushed Then Return
        Flushed = True
        For Each t In Targets
            Out.WriteLine(DataLine(t.Index, t.Found, t.Total, t.Status, t.Name))
            ' Pieces are only listed under a missing file; blocks found in other files for a file
            ' that is present (a backup copy, say) are not split pieces but additional files.
            If t.Status = "Missing" Then
                For Each l In t.Pieces : Out.WriteLine(l) : Next
            End If
        Next
        ' Other files holding blocks of a file that is there are listed as additional files, after
        ' a line saying how many there are.
        Dim extra As List(Of String) = Targets.Where(Function(x) x.Status <> "Missing").SelectMany(Function(x) x.Extra).ToList()
        If extra.Count > 0 Then
            Out.WriteLine("Found " & extra.Count & " additional file : ")
            For Each l In extra : Out.WriteLine(l) : Next
        End If
    End Sub

    ' par2 prints no block count for a complete or missing file, so it is worked out from the
    ' file length in the set's file description packet and the block size par2 reported.
    Private Function BlocksOf(name As String) As Long
        If BlockSize = 0 OrElse Not Lengths.ContainsKey(name) Then Return 0
        Return (Lengths(name) + BlockSize - 1) \ BlockSize
    End Function

    ' Reads name -> length from the "PAR 2.0\0FileDesc" packets of the given .par2 file. Packet
    ' header: magic(8) length(8) hash(16) set id(16) type(16); body: file id(16) md5(16)
    ' md5-16k(16) length(8) name.
    Private Function ReadFileLengths(file As String) As Dictionary(Of String, Long)
        Dim d As New Dictionary(Of String, Long)
        If Not IO.File.Exists(file) Then Return d
        Dim b As Byte() = IO.File.ReadAllBytes(file)
        Dim i As Integer = 0
        Do While i + 64 <= b.Length
            If Encoding.ASCII.GetString(b, i, 8) = "PAR2" & vbNullChar & "PKT" Then
                Dim len As Long = BitConverter.ToInt64(b, i + 8)
                If len < 64 OrElse i + len > b.Length Then Exit Do
                If Encoding.ASCII.GetString(b, i + 48, 16) = "PAR 2.0" & vbNullChar & "FileDesc" Then
                    d(Encoding.UTF8.GetString(b, i + 120, CInt(len) - 120).TrimEnd(vbNullChar)) = BitConverter.ToInt64(b, i + 112)
                End If
                i += CInt(len)
            Else
                i += 4
            End If
        Loop
        Return d
    End Function

    ' Quoting for Mono's argument splitting (shell-like rules within double quotes).
    Private Function Quote(s As String) As String
        Return """" & s.Replace("\", "\\").Replace("""", "\""") & """"
    End Function

End Module
