Imports System.Runtime.InteropServices

Namespace WinTaskbar.Controls
    ''' <summary>
    ''' Shows progress on the window's taskbar button (ITaskbarList3) and sets the colour of a
    ''' progress bar (PBM_SETSTATE). Both need Windows.
    ''' </summary>
    Public NotInheritable Class Windows7Taskbar

        ''' <summary>
        ''' Declared with InterfaceIsIUnknown, so each method is called by its slot in the native
        ''' vtable. The order here must match the native interface, with the inherited ITaskbarList
        ''' and ITaskbarList2 methods first; reordering or removing one would call the wrong native
        ''' method.
        ''' </summary>
        <ComImport(), Guid("ea1afb91-9e28-4b86-90e9-9e9f8a5eefaf"), InterfaceType(ComInterfaceType.InterfaceIsIUnknown)>
        Private Interface ITaskbarList3
            Sub HrInit()
            Sub AddTab(ByVal hwnd As IntPtr)
            Sub DeleteTab(ByVal hwnd As IntPtr)
            Sub ActivateTab(ByVal hwnd As IntPtr)
            Sub SetActiveAlt(ByVal hwnd As IntPtr)
            Sub MarkFullscreenWindow(ByVal hwnd As IntPtr, <MarshalAs(UnmanagedType.Bool)> ByVal fFullscreen As Boolean)
            Sub SetProgressValue(ByVal hwnd As IntPtr, ByVal ullCompleted As ULong, ByVal ullTotal As ULong)
            Sub SetProgressState(ByVal hwnd As IntPtr, ByVal tbpFlags As ThumbnailProgressState)
        End Interface

        ''' <summary>
        ''' An empty class with ComImport and the class GUID. New creates the shell's taskbar-list
        ''' COM object, which the Taskbar property then casts to the interface above.
        ''' </summary>
        <ComImport(), Guid("56fdf344-fd6d-11d0-958a-006097c9a090"), ClassInterface(ClassInterfaceType.None)>
        Private Class TaskbarList
        End Class

        Private Const PBM_SETSTATE As Integer = &H410

        <DllImport("user32.dll")>
        Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        End Function

        Private Shared _taskbar As ITaskbarList3

        ''' <summary>
        ''' The object is created on first use and then shared by every later call. HrInit runs
        ''' once, right after creation, because the object must be initialised before its other
        ''' methods are used.
        ''' </summary>
        Private Shared ReadOnly Property Taskbar As ITaskbarList3
            Get
                If _taskbar Is Nothing Then
                    _taskbar = CType(New TaskbarList(), ITaskbarList3)
                    _taskbar.HrInit()
                End If
                Return _taskbar
            End Get
        End Property

        Public Shared Sub SetProgressState(ByVal hwnd As IntPtr, ByVal state As ThumbnailProgressState)
            Taskbar.SetProgressState(hwnd, state)
        End Sub

        ''' <summary>
        ''' The button shows current as a fraction of maximum, so 30 of 120 fills a quarter of it.
        ''' </summary>
        Public Shared Sub SetProgressValue(ByVal hwnd As IntPtr, ByVal current As ULong, ByVal maximum As ULong)
            Taskbar.SetProgressValue(hwnd, current, maximum)
        End Sub

        Public Shared Sub SetProgressBarState(ByVal progressBarHandle As IntPtr, ByVal state As ProgressBarState)
            SendMessage(progressBarHandle, PBM_SETSTATE, New IntPtr(state), IntPtr.Zero)
        End Sub

    End Class
End Namespace
