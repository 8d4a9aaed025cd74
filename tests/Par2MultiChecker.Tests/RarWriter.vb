Imports System.IO
Imports System.Text

''' <summary>
''' Writes RAR 1.5-4.x archives whose files are stored (method 0x30, no compression): marker block,
''' archive header (0x73), one file header (0x74) with its data per file, and the end block. Each
''' header's CRC is the low 16 bits of the CRC32 of the header from its type byte on.
''' </summary>
Public Module RarWriter

    Public Sub WriteRar(ByVal rarFile As String, ByVal files As IDictionary(Of String, Byte()))
        Using w As New BinaryWriter(File.Create(rarFile))
            w.Write(New Byte() {&H52, &H61, &H72, &H21, &H1A, &H7, &H0})
            Block(w, Sub(h)
                         h.Write(CByte(&H73))
                         h.Write(CUShort(0))
                         h.Write(CUShort(13))
                         h.Write(CUShort(0))
                         h.Write(0UI)
                     End Sub)
            For Each entry In files
                Dim name As Byte() = Encoding.ASCII.GetBytes(entry.Key)
                Block(w, Sub(h)
                             h.Write(CByte(&H74))
                             h.Write(CUShort(&H8000))
                             h.Write(CUShort(32 + name.Length))
                             h.Write(CUInt(entry.Value.Length)) ' packed size
                             h.Write(CUInt(entry.Value.Length)) ' unpacked size
                             h.Write(CByte(2)) ' host OS: Windows
                             h.Write(Crc(entry.Value))
                             h.Write(CUInt(((2020 - 1980) << 25) Or (1 << 21) Or (1 << 16))) ' DOS time: 2020-01-01 00:00
                             h.Write(CByte(29))
                             h.Write(CByte(&H30))
                             h.Write(CUShort(name.Length))
                             h.Write(CUInt(&H20)) ' attributes: archive
                             h.Write(name)
                         End Sub)
                w.Write(entry.Value)
            Next
            w.Write(New Byte() {&HC4, &H3D, &H7B, &H0, &H40, &H7, &H0})
        End Using
    End Sub

    Private Sub Block(ByVal w As BinaryWriter, ByVal writeHeader As Action(Of BinaryWriter))
        Using m As New MemoryStream(), h As New BinaryWriter(m)
            writeHeader(h)
            h.Flush()
            w.Write(CUShort(Crc(m.ToArray()) And &HFFFFUI))
            w.Write(m.ToArray())
        End Using
    End Sub

    Private Function Crc(ByVal data As Byte()) As UInteger
        Return CUInt(New Ionic.Crc.CRC32().GetCrc32(New MemoryStream(data)) And &HFFFFFFFFL)
    End Function

End Module
