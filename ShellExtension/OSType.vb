''' <summary>Tells whether the operating system is 64-bit.</summary>
Module OSType

    Public Function Is64BitOS() As Boolean
        Return Environment.Is64BitOperatingSystem
    End Function

End Module
