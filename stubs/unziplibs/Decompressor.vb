' Stand-in for the RAR library unziplibs.Decompressor, which cannot be had here. It keeps the
' members Par2MultiChecker calls and hands the reading of RAR archives to SharpCompress.
Imports System.IO
Imports SharpCompress.Archives.Rar
Imports SharpCompress.Readers

''' <summary>
''' The constructor opens the archive once to count non-directory entries and note encryption,
''' reading the first file in full as a password test. Any failure whose message mentions a password
''' counts as a password problem instead of filling nonPassError. UnPackAll reopens the archive,
''' sums the entry sizes first so that Unpacking reports bytes done against that total, and returns
''' once a handler sets OP_CANCEL.
''' </summary>
Public Class Decompressor

    Public Enum RarDisposition
        OP_CONTINUE = 0
        OP_CANCEL = 1
    End Enum

    Public Class RAREntry
        Public FileName As String
    End Class

    Public Class RARHeaderData
        Public ArcName As String
    End Class

    Public Event OnUnpack(ByVal r As RAREntry)
    Public Event Unpacking(ByVal TotalFileSize As Long, ByVal CurrentFileSize As Long, ByRef bDisposition As RarDisposition)

    Public nonPassError As String = ""
    Public IsRarPassworded As Boolean
    Public RARTotalFiles As Integer
    Public RARHeader As New RARHeaderData

    Private ReadOnly password As String

    Public Sub New(ByVal file As String)
        Me.New(file, Nothing)
    End Sub

    ''' <summary>Opens the archive and counts its files; a wrong password leaves RARTotalFiles at 0.</summary>
    Public Sub New(ByVal file As String, ByVal password As String)
        Me.password = password
        RARHeader.ArcName = file
        Try
            Using archive = Open()
                For Each entry In archive.Entries
                    If entry.IsEncrypted Then IsRarPassworded = True
                    If Not entry.IsDirectory Then RARTotalFiles += 1
                Next
                If IsRarPassworded AndAlso RARTotalFiles > 0 AndAlso Not TestPassword(archive) Then RARTotalFiles = 0
            End Using
        Catch ex As SharpCompress.Common.CryptographicException
            IsRarPassworded = True
            RARTotalFiles = 0
        Catch ex As Exception
            If ex.Message.ToLower.Contains("password") Then
                IsRarPassworded = True
                RARTotalFiles = 0
            Else
                nonPassError = ex.Message
            End If
        End Try
    End Sub

    Private Function Open() As IRarArchive
        Return RarArchive.OpenArchive(RARHeader.ArcName, New ReaderOptions With {.Password = password})
    End Function

    Private Shared Function TestPassword(ByVal archive As IRarArchive) As Boolean
        Try
            For Each entry In archive.Entries
                If Not entry.IsDirectory Then
                    Using s = entry.OpenEntryStream()
                        s.CopyTo(Stream.Null)
                    End Using
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>Extracts every entry below folder, raising Unpacking for the progress and OnUnpack per file.</summary>
    Public Sub UnPackAll(ByVal folder As String)
        folder = folder.Replace("\"c, Path.DirectorySeparatorChar)
        Using archive = Open()
            Dim total As Long = 0
            For Each entry In archive.Entries
                total += entry.Size
            Next
            Dim done As Long = 0
            Dim disposition As RarDisposition = RarDisposition.OP_CONTINUE
            Dim buffer(65535) As Byte
            For Each entry In archive.Entries
                Dim target As String = Path.Combine(folder, entry.Key.Replace("\"c, Path.DirectorySeparatorChar))
                If entry.IsDirectory Then
                    Directory.CreateDirectory(target)
                    Continue For
                End If
                Directory.CreateDirectory(Path.GetDirectoryName(target))
                Using source = entry.OpenEntryStream(), output = File.Create(target)
                    Dim n As Integer = source.Read(buffer, 0, buffer.Length)
                    Do While n > 0
                        output.Write(buffer, 0, n)
                        done += n
                        RaiseEvent Unpacking(total, done, disposition)
                        If disposition = RarDisposition.OP_CANCEL Then Return
                        n = source.Read(buffer, 0, buffer.Length)
                    Loop
                End Using
                RaiseEvent OnUnpack(New RAREntry With {.FileName = entry.Key})
            Next
        End Using
    End Sub

End Class
