''' <summary>
''' CRC-32 (polynomial EDB88320) as a HashAlgorithm. The hash is the 4 bytes of the value in the
''' machine's byte order, so BitConverter.ToInt32 gives the CRC back.
''' </summary>
Public Class CRC32
    Inherits System.Security.Cryptography.HashAlgorithm

    Private Shared ReadOnly Table As UInteger() = MakeTable()
    Private crc As UInteger = &HFFFFFFFFUI

    Private Shared Function MakeTable() As UInteger()
        Dim t(255) As UInteger
        For i As UInteger = 0 To 255
            Dim c As UInteger = i
            For k As Integer = 1 To 8
                c = If((c And 1UI) <> 0, &HEDB88320UI Xor (c >> 1), c >> 1)
            Next
            t(CInt(i)) = c
        Next
        Return t
    End Function

    Public Overrides Sub Initialize()
        crc = &HFFFFFFFFUI
    End Sub

    Protected Overrides Sub HashCore(ByVal array() As Byte, ByVal ibStart As Integer, ByVal cbSize As Integer)
        For i As Integer = ibStart To ibStart + cbSize - 1
            crc = Table(CInt((crc Xor array(i)) And &HFFUI)) Xor (crc >> 8)
        Next
    End Sub

    Protected Overrides Function HashFinal() As Byte()
        Return System.BitConverter.GetBytes(crc Xor &HFFFFFFFFUI)
    End Function

End Class
