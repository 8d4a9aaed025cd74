Imports System.Windows.Forms
Imports System
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Security.Permissions


#Region "SnapToDesktopBorder"
Public Class SnapToDesktopBorder
    ''' <summary>
    ''' Snap distance in pixels: with 35, a left edge anywhere from X-35 to X+35 of the working area
    ''' is moved to X.
    ''' </summary>
    Public Const mSnapOffset As Integer = 35

    ' Windows message we subclass to implement sticky borders
    Public Const WM_WINDOWPOSCHANGING As Integer = &H46

    ' Structure containing position/size information
    <StructLayout(LayoutKind.Sequential)> _
    Public Structure WINDOWPOS
        ''' <summary>
        ''' Field order and types must match the native structure, because lParam is read and
        ''' written back by position.
        ''' </summary>
        Public hwnd As IntPtr
        Public hwndInsertAfter As IntPtr
        Public x As Integer
        Public y As Integer
        Public cx As Integer
        Public cy As Integer
        Public flags As Integer
    End Structure

    ''' <summary>
    ''' Moves the mouse cursor to the top-left corner of the control's client area in screen
    ''' coordinates; the window itself is not moved.
    ''' </summary>
    Public Sub SnapToControl(ByVal Control As Control)
        Dim p As Point = New Point(0, 0)
        p = Control.PointToScreen(p)
        Cursor.Position = p
    End Sub

    ''' <summary>
    ''' Expects the lParam of a WM_WINDOWPOSCHANGING message; the edited position is written back
    ''' into it, so the window lands at the snapped place.
    ''' </summary>
    Public Shared Sub Snap(ByVal clientForm As Form, ByVal LParam As IntPtr, ByVal widthAdjustment As Integer)

        If clientForm Is Nothing Then
            Throw New ArgumentNullException("clientForm")
        End If

        ' Only ArgumentException is swallowed; any other exception reaches the caller.
        Try


            Dim posInfo As New WINDOWPOS()

            ' This is a copy; edits take effect only when StructureToPtr writes it back at the
            ' end.
            posInfo = DirectCast(Marshal.PtrToStructure(LParam, GetType(WINDOWPOS)), WINDOWPOS)

            ' A position with x or y exactly 0 is passed through unchanged, so no edge snaps in
            ' that case.
            If posInfo.y = 0 OrElse posInfo.x = 0 Then
                Return
            End If

            'windows frame thicknesses
            Dim windowFrameSize As Size = SystemInformation.FrameBorderSize


            ' Client size plus frame and caption, used for the right and bottom tests: an 800x600
            ' client with frame 4, caption 23 and adjustment 0 gives 804x627.
            Dim clientBounds As Rectangle = clientForm.RectangleToScreen(clientForm.ClientRectangle)
            clientBounds.Width += windowFrameSize.Width - widthAdjustment
            clientBounds.Height += windowFrameSize.Height + SystemInformation.CaptionHeight


            'this information provides the working area which represents the usable portion of the screen
            'this area takes the task bar into account
            Dim desktopWorkingArea As Rectangle = Screen.GetWorkingArea(clientForm)

            ' In mSnapOffset pixels of the left screen edge
            If posInfo.x >= desktopWorkingArea.X - mSnapOffset AndAlso posInfo.x <= desktopWorkingArea.X + mSnapOffset Then
                posInfo.x = desktopWorkingArea.X
            End If

            'If the height of the working area is < the bounds the taskbar is at the bottom or top
            Dim DesktopBounds As Drawing.Rectangle
            DesktopBounds = Screen.GetBounds(clientForm)
            ' Screen height minus working area height, e.g. 1080 - 1040 = 40; it is 0 when
            ' nothing reduces the height.
            Dim TaskBarHeight As Integer = DesktopBounds.Height - desktopWorkingArea.Height

            ' If the top of the window is in mSnapOffset pixels of the top screen edge (area not covered by task bar)
            If posInfo.y >= DesktopBounds.Y - mSnapOffset AndAlso desktopWorkingArea.Y > DesktopBounds.Y AndAlso posInfo.y <= DesktopBounds.Y + TaskBarHeight + mSnapOffset OrElse desktopWorkingArea.Y <= DesktopBounds.Y AndAlso posInfo.y <= DesktopBounds.Y + mSnapOffset Then
                If TaskBarHeight > 0 Then
                    posInfo.y = desktopWorkingArea.Y
                Else
                    posInfo.y = DesktopBounds.Y
                End If
            End If

            ' Right of window is within mSnapOffset pixels of the right working area edge
            If posInfo.x + clientBounds.Width <= desktopWorkingArea.Right + mSnapOffset AndAlso posInfo.x + clientBounds.Width >= desktopWorkingArea.Right - mSnapOffset Then
                'the width of the window + frame size will snap to the right edge of the work area
                posInfo.x = desktopWorkingArea.Right - (clientBounds.Width + SystemInformation.FrameBorderSize.Width)
            End If


            ' Window bottom portion of the window from the desktop work area bottom edge
            If posInfo.y + clientBounds.Height <= desktopWorkingArea.Bottom + mSnapOffset AndAlso posInfo.y + clientBounds.Height >= desktopWorkingArea.Bottom - mSnapOffset Then
                'window Top + the client area height and frame accounted for = the bottom of the working area
                posInfo.y = desktopWorkingArea.Bottom - (clientBounds.Height + SystemInformation.FrameBorderSize.Height)
            End If

            ' Marshal new position information from our WINDOWPOS structure back to lParam

            Marshal.StructureToPtr(posInfo, LParam, True)

        Catch ae As ArgumentException
        End Try
        ' Ignore errors caused by messages sent with 
        ' invalid lParam
    End Sub

End Class
#End Region
