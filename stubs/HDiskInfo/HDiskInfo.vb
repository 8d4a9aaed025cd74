' Stand-in for the HDiskInfo disk library (a device query that needs Windows). It answers from
' this machine's real mounts: the block devices listed in /proc/mounts and their serials in /sys/block.
Imports System.IO

Public Class HDiskInfo

    Private Shared Function Drives() As List(Of String())
        Dim list As New List(Of String())
        For Each line As String In File.ReadAllLines("/proc/mounts")
            Dim parts() As String = line.Split(" "c)
            If parts.Length > 1 AndAlso parts(0).StartsWith("/dev/") AndAlso Not list.Exists(Function(d) d(0) = parts(0)) Then
                list.Add(New String() {parts(0), parts(1)})
            End If
        Next
        Return list
    End Function

    Public Shared Function GetDriveCount() As Integer
        Return Drives().Count
    End Function

    ''' <summary>The drive's mount point, then its device in brackets, e.g. "/ (/dev/vda)".</summary>
    Public Shared Function GetDriveLetter(ByVal drive As Byte) As String
        Return Drives()(drive)(1) & " (" & Drives()(drive)(0) & ")"
    End Function

    ''' <summary>The serial the kernel reports for the drive's disk, or "" when it reports none.</summary>
    Public Shared Function GetSerialNumber(ByVal drive As Short) As String
        Dim list As List(Of String()) = Drives()
        If drive >= list.Count Then Return ""
        Dim device As String = Path.GetFileName(list(drive)(0))
        For Each name As String In New String() {device, device.TrimEnd("0123456789".ToCharArray()), Text.RegularExpressions.Regex.Replace(device, "p\d+$", "")}
            For Each serialFile As String In New String() {"/sys/block/" & name & "/serial", "/sys/block/" & name & "/device/serial"}
                If File.Exists(serialFile) Then Return File.ReadAllText(serialFile).Trim()
            Next
        Next
        Return ""
    End Function

End Class
