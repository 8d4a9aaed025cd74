' Stand-in for Windows Management Instrumentation (System.Management), a Windows service that Mono
' does not provide. It answers the one class the program asks for, Win32_OperatingSystem, from this
' machine: /etc/os-release, the kernel version and /proc/meminfo.
Imports System.IO
Imports System.Text.RegularExpressions

Public Class PropertyData
    Public Property Name As String
    Public Property Value As Object
End Class

Public Class ManagementObject
    Public ReadOnly Properties As New List(Of PropertyData)

    Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
        Get
            Return Properties.Find(Function(p) p.Name = propertyName)?.Value
        End Get
    End Property
End Class

Public Class ManagementClass
    Implements IDisposable

    Private ReadOnly className As String

    Public Sub New(ByVal path As String)
        className = path
    End Sub

    Public Function GetInstances() As List(Of ManagementObject)
        Dim instances As New List(Of ManagementObject)
        ' Any class other than Win32_OperatingSystem gives an empty list here, whereas WMI would
        ' return that class's instances.
        If className <> "Win32_OperatingSystem" Then Return instances
        Dim os As New ManagementObject
        Dim release As Match = Regex.Match(File.ReadAllText("/etc/os-release"), "^PRETTY_NAME=""?([^""\n]*)", RegexOptions.Multiline)
        os.Properties.Add(New PropertyData With {.Name = "Caption", .Value = release.Groups(1).Value})
        os.Properties.Add(New PropertyData With {.Name = "Version", .Value = Environment.OSVersion.Version.ToString()})
        os.Properties.Add(New PropertyData With {.Name = "TotalVisibleMemorySize", .Value = Regex.Match(File.ReadAllText("/proc/meminfo"), "MemTotal:\s+(\d+)").Groups(1).Value})
        instances.Add(os)
        Return instances
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class

Public Class ManagementObjectSearcher
    Private ReadOnly className As String

    Public Sub New(ByVal query As String)
        className = Regex.Match(query, "FROM\s+(\w+)", RegexOptions.IgnoreCase).Groups(1).Value
    End Sub

    Public Function [Get]() As List(Of ManagementObject)
        Return New ManagementClass(className).GetInstances()
    End Function
End Class

Public NotInheritable Class ManagementDateTimeConverter
    Public Shared Function ToDateTime(ByVal dmtfDate As String) As DateTime
        ' Only the first 14 digits are read, so the fraction and UTC offset are dropped;
        ' System.Management's converter applies them.
        Return DateTime.ParseExact(dmtfDate.Substring(0, 14), "yyyyMMddHHmmss", Globalization.CultureInfo.InvariantCulture)
    End Function
End Class
