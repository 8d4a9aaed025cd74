Imports System.Runtime.InteropServices

''' <summary>Flashes a window's taskbar button (FlashWindowEx).</summary>
Public NotInheritable Class FlashTaskbar

    <StructLayout(LayoutKind.Sequential)>
    Private Structure FLASHWINFO
        Public cbSize As UInteger
        Public hwnd As IntPtr
        Public dwFlags As UInteger
        Public uCount As UInteger
        Public dwTimeout As UInteger
    End Structure

    ''' <summary>
    ''' Value 3 flashes both the window caption and the taskbar button.
    ''' </summary>
    Private Const FLASHW_ALL As UInteger = 3

    <DllImport("user32.dll")>
    Private Shared Function FlashWindowEx(ByRef pwfi As FLASHWINFO) As <MarshalAs(UnmanagedType.Bool)> Boolean
    End Function

    Public Shared Sub FlashIcon(ByVal handle As Integer, ByVal count As Integer)
        ' The button flashes count times. A negative count makes CUInt throw. dwTimeout stays
        ' zero, so the default blink rate is used.
        Dim info As New FLASHWINFO With {.hwnd = New IntPtr(handle), .dwFlags = FLASHW_ALL, .uCount = CUInt(count)}
        ' cbSize must hold the structure's marshalled size, or FlashWindowEx rejects the call.
        info.cbSize = CUInt(Marshal.SizeOf(info))
        FlashWindowEx(info)
    End Sub

End Class
