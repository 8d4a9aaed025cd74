' Stand-in for the sfv_md5_verifier helper. Called as
'   sfv_md5_verifier v /vs7 /u /vd"<hash folder>" "<file.sfv|file.md5>"
' it checks every file listed in the checksum file (CRC-32 for .sfv, MD5 for .md5) and prints the
' lines SFV_MD5_OnOutputDataReceived / SFV_MD5_TreeViewDetails read. The options, including the
' hash folder (which the caller only creates and later deletes), are not used.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography

''' <summary>
''' Skips blank lines and lines starting with ";", then reads each remaining line with the pattern
''' for the list's extension and silently drops lines that do not match, so only a list with content
''' but no valid entry is rejected. Each entry is then looked up beside the list and hashed with
''' only the algorithm the extension selects. One numbered status line is printed per entry, and the
''' closing count treats Missing and Damaged files alike as incomplete.
''' </summary>
Module Program

    Private ReadOnly Out As New StreamWriter(Console.OpenStandardOutput(), New UTF8Encoding(False)) With {.AutoFlush = True}
    Private ReadOnly CrcTable As UInteger() = MakeCrcTable()

    Sub Main(ByVal args As String())
        If args.Length = 0 Then Return
        Dim listFile As String = LocalPath(args(args.Length - 1))

        If Not File.Exists(listFile) Then
            Out.WriteLine("The checksum file is not found.")
            Return
        End If
        Dim ext As String = Path.GetExtension(listFile).ToLower()
        If ext <> ".sfv" AndAlso ext <> ".md5" Then
            Out.WriteLine("The file format is unknown.")
            Return
        End If

        ' Each entry is (name as listed, expected hash in upper case).
        Dim entries As New List(Of String())
        Dim contentLines As Integer = 0
        For Each raw As String In File.ReadAllLines(listFile)
            Dim line As String = raw.Trim()
            If line = "" OrElse line.StartsWith(";") Then Continue For
            contentLines += 1
            Dim m As Match = If(ext = ".sfv",
                Regex.Match(line, "^(?<name>.+?)\s+(?<hash>[0-9A-Fa-f]{8})$"),
                Regex.Match(line, "^(?<hash>[0-9A-Fa-f]{32})\s+\*?(?<name>.+)$"))
            If m.Success Then entries.Add({m.Groups("name").Value, m.Groups("hash").Value.ToUpper()})
        Next

        If entries.Count = 0 AndAlso contentLines > 0 Then
            Out.WriteLine("A valid file is not found in the checksum file.")
            Return
        End If
        Out.WriteLine("Input File count: " & entries.Count)
        If entries.Count = 0 Then Return

        Dim folder As String = Path.GetDirectoryName(Path.GetFullPath(listFile))
        Dim bad As Integer = 0
        For i As Integer = 0 To entries.Count - 1
            Dim name As String = entries(i)(0)
            Dim target As String = Path.Combine(folder, LocalPath(name))
            Dim status As String
            If Not File.Exists(target) Then
                status = "Missing"
            ElseIf HashFile(target, ext = ".sfv") = entries(i)(1) Then
                status = "Complete"
            Else
                status = "Damaged"
            End If
            If status <> "Complete" Then bad += 1
            Out.WriteLine("   " & (i + 1) & " " & status & " : """ & name & """")
        Next

        If bad = 0 Then
            Out.WriteLine("All Files Complete")
        Else
            Out.WriteLine(bad & " files are incomplete.")
        End If
    End Sub

    ' Backslashes in Windows-style paths become the local separator.
    Private Function LocalPath(ByVal p As String) As String
        Return p.Replace("\"c, Path.DirectorySeparatorChar)
    End Function

    ' Hashes the file, printing "Verifying: N%" each time the whole percentage read changes.
    Private Function HashFile(ByVal target As String, ByVal crc As Boolean) As String
        Dim md5 As MD5 = MD5.Create()
        Dim c As UInteger = &HFFFFFFFFUI
        Dim buffer(1048575) As Byte
        Using fs As New FileStream(target, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Dim total As Long = fs.Length, done As Long = 0, shown As Integer = -1
            Do
                Dim n As Integer = fs.Read(buffer, 0, buffer.Length)
                If n > 0 Then
                    done += n
                    If crc Then
                        For k As Integer = 0 To n - 1
                            c = CrcTable(CInt((c Xor buffer(k)) And &HFFUI)) Xor (c >> 8)
                        Next
                    Else
                        md5.TransformBlock(buffer, 0, n, buffer, 0)
                    End If
                End If
                Dim pct As Integer = If(total = 0, 100, CInt(done * 100 \ total))
                If pct <> shown Then
                    Out.WriteLine("Verifying: " & pct & "%")
                    shown = pct
                End If
                If n = 0 Then Exit Do
            Loop
        End Using
        If crc Then Return (c Xor &HFFFFFFFFUI).ToString("X8")
        md5.TransformFinalBlock(buffer, 0, 0)
        Return BitConverter.ToString(md5.Hash).Replace("-", "")
    End Function

    Private Function MakeCrcTable() As UInteger()
        Dim t(255) As UInteger
        For i As Integer = 0 To 255
            Dim c As UInteger = CUInt(i)
            For k As Integer = 0 To 7
                c = If((c And 1UI) <> 0, &HEDB88320UI Xor (c >> 1), c >> 1)
            Next
            t(i) = c
        Next
        Return t
    End Function

End Module
