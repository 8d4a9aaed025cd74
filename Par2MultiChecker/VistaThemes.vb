' Declares native calls and constants for styling list views and tree views. SetWindowTheme
' applies a visual style to a window handle. SendMessage with LVM_SETEXTENDEDLISTVIEWSTYLE sets a
' control's extended style bits. Nothing in this class makes these calls itself.
Imports Microsoft.VisualBasic
Imports System
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Public Class VistaThemes
    <DllImport("uxtheme", CharSet:=CharSet.Unicode)> _
    Public Shared Function SetWindowTheme(ByVal hWnd As IntPtr, ByVal textSubAppName As String, ByVal textSubIdList As String) As Integer
    End Function
    <DllImport("user32.dll", CharSet:=CharSet.Auto)> _
    Public Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As IntPtr
    End Function
    ''' <summary>
    ''' 4150 is LVM_FIRST (4096) + 54, the same value as LVM.LVM_SETEXTENDEDLISTVIEWSTYLE.
    ''' </summary>
    Public Const LVM_SETEXTENDEDLISTVIEWSTYLE As Integer = 4150
    Public Enum LVM As Integer
        LVM_FIRST = 4096
        LVM_SETEXTENDEDLISTVIEWSTYLE = (LVM_FIRST + 54)
        LVM_GETEXTENDEDLISTVIEWSTYLE = (LVM_FIRST + 55)
    End Enum
    ''' <summary>
    ''' Each flag is its own power of two, so flags combine with Or. For example,
    ''' LVS_EX_FULLROWSELECT Or LVS_EX_DOUBLEBUFFER = 32 + 65536 = 65568. For
    ''' LVM_SETEXTENDEDLISTVIEWSTYLE, wParam names which bits change and lParam gives their new
    ''' values.
    ''' </summary>
    Public Enum LVS_EX As Integer
        LVS_EX_GRIDLINES = 1
        LVS_EX_SUBITEMIMAGES = 2
        LVS_EX_CHECKBOXES = 4
        LVS_EX_TRACKSELECT = 8
        LVS_EX_HEADERDRAGDROP = 16
        LVS_EX_FULLROWSELECT = 32
        LVS_EX_ONECLICKACTIVATE = 64
        LVS_EX_TWOCLICKACTIVATE = 128
        LVS_EX_FLATSB = 256
        LVS_EX_REGIONAL = 512
        LVS_EX_INFOTIP = 1024
        LVS_EX_UNDERLINEHOT = 2048
        LVS_EX_UNDERLINECOLD = 4096
        LVS_EX_MULTIWORKAREAS = 8192
        LVS_EX_LABELTIP = 16384
        LVS_EX_BORDERSELECT = 32768
        LVS_EX_DOUBLEBUFFER = 65536
        LVS_EX_HIDELABELS = 131072
        LVS_EX_SINGLEROW = 262144
        LVS_EX_SNAPTOGRID = 524288
        LVS_EX_SIMPLESELECT = 1048576
    End Enum
    ''' <summary>
    ''' An instance field that holds a combined LVS_EX mask. Nothing in this class reads or sets it.
    ''' </summary>
    Public styles As LVS_EX
    ''' <summary>
    ''' These tree-view values share numbers with LVS_EX_ONECLICKACTIVATE, LVS_EX_FULLROWSELECT and
    ''' LVS_EX_CHECKBOXES, so do not mix them into an LVS_EX mask.
    ''' </summary>
    Public Const TVS_EX_FADEINOUTEXPANDOS As Integer = 64
    Public Const TVS_EX_AUTOHSCROLL As Integer = 32
    Public Const TVS_EX_DOUBLEBUFFER As Integer = 4
End Class
