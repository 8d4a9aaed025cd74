' Stand-in for My.Computer.Registry (Visual Basic's RegistryProxy), compiled into the program. Under
' Mono, Registry.GetValue gives the default value for a key that does not exist, where Windows gives
' Nothing; this GetValue keeps the Windows answer. The keys hand on to Microsoft.Win32.Registry.
Imports Microsoft.Win32

Namespace My

    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property Registry As New RegistryStandIn
    End Class

    Friend Class RegistryStandIn

        Public ReadOnly Property ClassesRoot As RegistryKey = Microsoft.Win32.Registry.ClassesRoot
        Public ReadOnly Property CurrentUser As RegistryKey = Microsoft.Win32.Registry.CurrentUser

        Public Function GetValue(ByVal keyName As String, ByVal valueName As String, ByVal defaultValue As Object) As Object
            Dim hive As String = keyName.Split("\"c)(0)
            Dim root As RegistryKey = Nothing
            Select Case hive.ToUpperInvariant()
                Case "HKEY_LOCAL_MACHINE" : root = Microsoft.Win32.Registry.LocalMachine
                Case "HKEY_CURRENT_USER" : root = Microsoft.Win32.Registry.CurrentUser
                Case "HKEY_CLASSES_ROOT" : root = Microsoft.Win32.Registry.ClassesRoot
                Case "HKEY_USERS" : root = Microsoft.Win32.Registry.Users
            End Select
            Using key As RegistryKey = root.OpenSubKey(keyName.Substring(hive.Length).TrimStart("\"c))
                Return If(key Is Nothing, Nothing, key.GetValue(valueName, defaultValue))
            End Using
        End Function

    End Class

End Namespace
