''' <summary>
''' Wraps the Windows private-profile functions to read, write and delete INI entries. The three
''' shorter INIRead overloads check the path and then call the four-argument INIRead, passing
''' Nothing for the key, the section or both. That four-argument overload always reads through the
''' Unicode API and does no checks of its own. The write methods create a missing file with a
''' "[Section]" header, in UTF-16 or the system default encoding, before the API call. Every failed
''' check goes through OpenError, which raises a VB error, so nothing after the failed check runs.
''' </summary>
Public Class INIClass
    ''' <summary>
    ''' Values start at 1 so that adding them to vbObjectError in OpenError gives three different
    ''' error numbers.
    ''' </summary>
    Private Enum INIErrors
        INI_EPath = 1
        INI_EFound
        INI_ECreate
    End Enum

    ''' <summary>
    ''' The W entry points take and return UTF-16 text. They are used for every read and for the
    ''' _Unicode write and delete methods.
    ''' </summary>
    Public Class API_Unicode
        Public Declare Unicode Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Public Declare Unicode Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringW" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    End Class

    ''' <summary>
    ''' The A entry points convert strings through the system ANSI code page. They are used only by
    ''' the _Ansi write and delete methods.
    ''' </summary>
    Public Class API_Ansi
        Public Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
        Public Declare Ansi Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    End Class

    ''' <summary>
    ''' Returns the key's value, or DefaultValue when the key or section is missing, because the API
    ''' copies the default into the buffer. An empty or missing value gives "". Results longer than
    ''' the buffer are cut off.
    ''' </summary>
    Public Shared Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal DefaultValue As String) As String
        Dim STemp As String = Nothing
        Dim LenSTemp As Integer
        ' The API fills the 2084-space buffer and returns how many characters it wrote, not
        ' counting the closing null. Only that many characters are valid.
        STemp = Space(2084) : LenSTemp = API_Unicode.GetPrivateProfileString(SectionName, KeyName, DefaultValue, STemp, STemp.Length, INIPath)
        ' A count of 0 returns "", which also happens when the default is empty and the key is
        ' missing.
        If LenSTemp > 0 Then INIRead = STemp.Substring(0, LenSTemp) Else INIRead = ""
    End Function

    ''' <summary>
    ''' OpenError raises, so an empty path or a missing file never reaches the API read below.
    ''' </summary>
    Public Shared Function INIRead(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String) As String
        If INIPath = "" Then
            OpenError(INIErrors.INI_EPath)
        ElseIf Not IO.File.Exists(INIPath) Then
            OpenError(INIErrors.INI_EFound)
        End If
        Return INIClass.INIRead(INIPath, SectionName, KeyName, "")
    End Function

    Public Shared Function INIRead(ByVal INIPath As String, ByVal SectionName As String) As String
        If INIPath = "" Then
            OpenError(INIErrors.INI_EPath)
        ElseIf Not IO.File.Exists(INIPath) Then
            OpenError(INIErrors.INI_EFound)
        End If
        ' A Nothing key makes the API return every key name in the section, each ending in a null
        ' character. The whole list shares the 2084-character buffer.
        Return INIClass.INIRead(INIPath, SectionName, Nothing, "")
    End Function

    Public Shared Function INIRead(ByVal INIPath As String) As String
        If INIPath = "" Then
            OpenError(INIErrors.INI_EPath)
        ElseIf Not IO.File.Exists(INIPath) Then
            OpenError(INIErrors.INI_EFound)
        End If
        ' A Nothing section makes the API return all section names, separated by null characters.
        Return INIClass.INIRead(INIPath, Nothing, Nothing, "")
    End Function

    Public Shared Sub INIWrite_Unicode(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal TheValue As String)
        Try
            If INIPath = "" Then
                OpenError(INIErrors.INI_EPath)
                Exit Sub
            ElseIf Not IO.File.Exists(INIPath) Then
                ' The file is created as UTF-16 because the W write API keeps writing Unicode only
                ' to a file that is already Unicode. Otherwise it writes ANSI text.
                My.Computer.FileSystem.WriteAllText(INIPath, "[" & SectionName & "]", False, System.Text.Encoding.Unicode)
            End If
        Catch ex As Exception When INIPath <> ""
            ' OpenError raises here, so a failed file creation stops before the write below. The
            ' missing-path error above is not caught here and reaches the caller as it is.
            OpenError(INIErrors.INI_ECreate)
        End Try
        API_Unicode.WritePrivateProfileString(SectionName, KeyName, TheValue, INIPath)
    End Sub

    Public Shared Sub INIWrite_Ansi(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String, ByVal TheValue As String)
        Try
            If INIPath = "" Then
                OpenError(INIErrors.INI_EPath)
                Exit Sub
            ElseIf Not IO.File.Exists(INIPath) Then
                ' Encoding.Default creates the file in the ANSI code page that the A API writes.
                My.Computer.FileSystem.WriteAllText(INIPath, "[" & SectionName & "]", False, System.Text.Encoding.Default)
            End If
        Catch ex As Exception When INIPath <> ""
            OpenError(INIErrors.INI_ECreate)
        End Try
        API_Ansi.WritePrivateProfileString(SectionName, KeyName, TheValue, INIPath)
    End Sub

    ''' <summary>
    ''' Passing Nothing as the value makes the API remove the key. A missing file raises INI_EFound
    ''' instead of being created.
    ''' </summary>
    Public Shared Sub INIDelete_Unicode(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String)
        If INIPath = "" Then
            OpenError(INIErrors.INI_EPath)
            Exit Sub
        ElseIf Not IO.File.Exists(INIPath) Then
            OpenError(INIErrors.INI_EFound)
            Exit Sub
        End If
        API_Unicode.WritePrivateProfileString(SectionName, KeyName, Nothing, INIPath)
    End Sub

    Public Shared Sub INIDelete_Unicode(ByVal INIPath As String, ByVal SectionName As String)
        If INIPath = "" Then
            OpenError(INIErrors.INI_EPath)
            Exit Sub
        ElseIf Not IO.File.Exists(INIPath) Then
            OpenError(INIErrors.INI_EFound)
            Exit Sub
        End If
        ' A Nothing key removes the whole section with all of its keys.
        API_Unicode.WritePrivateProfileString(SectionName, Nothing, Nothing, INIPath)
    End Sub

    Public Shared Sub INIDelete_Ansi(ByVal INIPath As String, ByVal SectionName As String, ByVal KeyName As String)
        If INIPath = "" Then
            OpenError(INIErrors.INI_EPath)
            Exit Sub
        ElseIf Not IO.File.Exists(INIPath) Then
            OpenError(INIErrors.INI_EFound)
            Exit Sub
        End If
        API_Ansi.WritePrivateProfileString(SectionName, KeyName, Nothing, INIPath)
    End Sub

    Public Shared Sub INIDelete_Ansi(ByVal INIPath As String, ByVal SectionName As String)
        If INIPath = "" Then
            OpenError(INIErrors.INI_EPath)
            Exit Sub
        ElseIf Not IO.File.Exists(INIPath) Then
            OpenError(INIErrors.INI_EFound)
            Exit Sub
        End If
        API_Ansi.WritePrivateProfileString(SectionName, Nothing, Nothing, INIPath)
    End Sub

    ''' <summary>
    ''' Builds usage notes as text. Replacing the null characters with "|" turns the name lists from
    ''' the one- and two-argument reads into readable strings.
    ''' </summary>
    Public Shared Function HowToUse() As String
        Dim SBuilder As New System.Text.StringBuilder
        SBuilder.AppendLine("Dim INIPath As String")
        SBuilder.AppendLine("Dim SectionName As String")
        SBuilder.AppendLine("Dim Key As String")
        SBuilder.AppendLine("Dim Value As String")
        SBuilder.AppendLine() 'skip line
        SBuilder.AppendLine("INIWrite(INIPath, SectionName, Key, Value) 'write value")
        SBuilder.AppendLine() 'skip line
        SBuilder.AppendLine("INIRead(INIPath).Replace(ControlChars.NullChar, ""|""c) 'get all SectionName names")
        SBuilder.AppendLine("INIRead(INIPath, SectionName).Replace(ControlChars.NullChar, ""|""c) 'get all keys in section")
        SBuilder.AppendLine("INIRead(INIPath, SectionName, Key) 'get value")
        SBuilder.AppendLine() 'skip line
        SBuilder.AppendLine("INIDelete(INIPath, SectionName) 'delete section")
        SBuilder.AppendLine("INIDelete(INIPath, SectionName, Key) 'delete value")
        Return SBuilder.ToString
    End Function

    ''' <summary>
    ''' Picks a message for the code and raises it through Err.Raise, which throws an exception to
    ''' the caller. For example, INI_EFound raises error number vbObjectError + 2.
    ''' </summary>
    Private Shared Sub OpenError(ByVal ErroNum As INIErrors)
        Dim ErrTXT As String = ""
        Select Case ErroNum
            Case INIErrors.INI_EPath
                ErrTXT = "File Path was not specified!"
            Case INIErrors.INI_EFound
                ErrTXT = "File does not exists!"
            Case INIErrors.INI_ECreate
                ErrTXT = "File cannot be created!"
        End Select
        Err.Raise(vbObjectError + ErroNum, , ErrTXT)
    End Sub
End Class
