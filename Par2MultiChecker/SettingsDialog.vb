<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SettingsDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every control field below is Nothing until InitializeComponent runs. Anything that reads or
    ''' changes a control must come after this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from the finalizer, and other managed objects
            ' must not be touched. components stays Nothing when the designer added no
            ' container-owned components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs in Finally so the base form still releases its window handle and controls
            ' if disposing the component container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Dim EmptyValue As Boolean
    ''' <summary>
    ''' The native signature takes two 32-bit values (LONG, UINT) and two pointers, so the event and
    ''' flags are Integer and the items IntPtr.
    ''' </summary>
    Private Declare Sub SHChangeNotify Lib "shell32.dll" (ByVal wEventId As Integer, ByVal uFlags As Integer, ByVal dwItem1 As IntPtr, ByVal dwItem2 As IntPtr)
    ''' <summary>
    ''' The string is marshalled as a pointer to a UTF-16 buffer that is only valid for the duration
    ''' of the call. The receiver must not keep the pointer.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint:="SendMessage", CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
    Private Shared Function SendMessage(ByVal hWnd As System.IntPtr, ByVal msg As Integer, ByVal wParam As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPWStr)> ByVal lParam As String) As Integer
    End Function
    ''' <summary>
    ''' SHCNE_ASSOCCHANGED tells the shell that a file type association has changed, so Explorer
    ''' refreshes its icons and handlers. With this event both item arguments are passed as zero.
    ''' </summary>
    Private Const SHCNE_ASSOCCHANGED As Integer = &H8000000
    Private Const SHCNF_IDLIST As Integer = 0
    Dim UACIsEnabled As Boolean
    Dim RunAsAdmin As Boolean

    Dim IsAvailable As Boolean
    Dim AvailableVersion As String
    Dim AvailableVersionInfo As String
    Dim ErrorAvailable As Boolean = False
End Class
