Namespace WinTaskbar.Controls
    ''' <summary>
    ''' Specifies the state of the progress bar displayed in the taskbar button.
    ''' </summary>
    Public Enum ProgressBarState As Integer
        ''' <summary>
        ''' The progress bar is in the normal state (green).
        ''' </summary>
        Normal = 1 ' The progress bar shows the progress status in green.
        ''' <summary>
        ''' The progress bar is in the error state (red).
        ''' </summary>
        [Error] = 2 ' The progress bar shows the progress status in red.
        ''' <summary>
        ''' The progress bar is in the paused state (yellow).
        ''' </summary>
        Paused = 3 ' The progress bar shows the progress status in yellow.
    End Enum
End Namespace
