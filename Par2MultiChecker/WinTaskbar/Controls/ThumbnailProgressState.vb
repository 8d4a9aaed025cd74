' Defines named numeric progress states, where each nonzero value is a distinct single bit.
Namespace WinTaskbar.Controls
    Public Enum ThumbnailProgressState
        NoProgress = 0
        Indeterminate = 1
        Normal = 2
        [Error] = 4
        Paused = 8
    End Enum
End Namespace
