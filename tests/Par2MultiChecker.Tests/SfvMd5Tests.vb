Imports System.IO
Imports System.Security.Cryptography

''' <summary>SFV and MD5 files checked through sfv_md5_verifier.exe (the stand-in that checks the listed files).</summary>
Public Class SfvMd5Tests

    ''' <summary>Makes a folder with two random files and a checksum file (.sfv or .md5) that lists them.</summary>
    Private Shared Function MakeList(ByVal app As App, ByVal folder As String, ByVal extension As String) As String
        Dim dir As String = Path.Combine(app.Data, folder)
        Directory.CreateDirectory(dir)
        Dim lines As New List(Of String) From {"; made by the test"}
        ' The generator is seeded from the folder name, so folders with different names get
        ' different file contents.
        Dim random As New Random(folder.GetHashCode())
        For Each name As String In {"a.bin", "b.dat"}
            ' In VB the bound is the upper index, so each file is 30001 bytes.
            Dim bytes(30000) As Byte
            random.NextBytes(bytes)
            File.WriteAllBytes(Path.Combine(dir, name), bytes)
            If extension = ".sfv" Then
                ' An SFV line is the name, a space and the CRC32 as 8 upper-case hex digits. The
                ' ";" line at the top is a comment.
                lines.Add(name & " " & New Ionic.Crc.CRC32().GetCrc32(New MemoryStream(bytes)).ToString("X8"))
            Else
                ' An MD5 line is the lower-case hex digest, then " *" and the name.
                lines.Add(BitConverter.ToString(MD5.Create().ComputeHash(bytes)).Replace("-", "").ToLower() & " *" & name)
            End If
        Next
        Dim list As String = Path.Combine(dir, folder & extension)
        File.WriteAllLines(list, lines)
        Return list
    End Function

    Private Shared Sub CheckGoodDamagedAndMissing(ByVal extension As String)
        Using app As New App()
            app.Form.MainDropSFVMD5Files = True
            Dim lists As String() = {"good", "damaged", "missing"}.Select(Function(f) MakeList(app, f, extension)).ToArray()
            ' Only b.dat in "damaged" is changed, and only a.bin in "missing" is deleted.
            File.WriteAllText(Path.Combine(app.Data, "damaged", "b.dat"), "changed")
            File.Delete(Path.Combine(app.Data, "missing", "a.bin"))
            app.Queue(lists)
            app.Run()
            ' The rows come out in name order (damaged, good, missing), not the order they were
            ' queued. That is why row 1 and tree node 1 are the good set.
            Assert.Equal({"1 Files are ( incomplete / missing )", "All files are correct.", "1 Files are ( incomplete / missing )"}, Enumerable.Range(0, 3).Select(AddressOf app.Status))
            Assert.Equal("OK", app.Form.Par2ListView.Items(1).SubItems(5).Text)
            Dim damaged As TreeNode = app.Form.Par2TreeView.Nodes(0)
            Assert.Contains("b.dat - Incomplete", damaged.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
            Assert.Contains("a.bin - Missing.", app.Form.Par2TreeView.Nodes(2).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        End Using
    End Sub

    <Fact>
    Public Sub AnSfvFileReportsCompleteDamagedAndMissingFiles()
        CheckGoodDamagedAndMissing(".sfv")
    End Sub

    <Fact>
    Public Sub AnMd5FileReportsCompleteDamagedAndMissingFiles()
        CheckGoodDamagedAndMissing(".md5")
    End Sub

    <Fact>
    Public Sub AnEmptyChecksumFileAndOneDeletedBeforeStartAreReported()
        Using app As New App()
            app.Form.MainDropSFVMD5Files = True
            Dim empty As String = Path.Combine(app.Data, "empty", "empty.sfv")
            Directory.CreateDirectory(Path.GetDirectoryName(empty))
            File.WriteAllText(empty, "; nothing listed" & vbLf)
            Dim gone As String = MakeList(app, "gone", ".md5")
            app.Queue(empty, gone)
            ' The file is deleted after queuing, so the queue holds an entry whose file is gone
            ' when the run starts.
            File.Delete(gone)
            app.Run()
            Assert.Equal("Checksum file is empty!", app.Status(0))
            Assert.Equal("File not found!", app.Status(1))
            ' Node 1 is the "gone" entry.
            Assert.Contains("Checksum file is not found!", app.Form.Par2TreeView.Nodes(1).Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        End Using
    End Sub

End Class
