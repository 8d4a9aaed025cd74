' Runs startup checks, picks where settings are stored, restores control states from an INI file
' and reports system details. GetFile requires two companion files beside the executable and a DLL
' whose SHA-512 digest matches a fixed value, and ends the process otherwise. LoadMe sets
' StoreSettingsPath, which every Load helper reads, so LoadMe must run before them. Each helper
' reads a key named after its control from the given section and falls back to a default when the
' read or conversion throws. The OS functions query WMI's Win32_OperatingSystem class and return
' text.
Imports System.Management
Imports System.Security.Principal
Imports System.Threading

Partial Public Class Par2MultiChecker
    Inherits Form

    ''' <summary>
    ''' Every failure path (a file missing, a digest mismatch, or any exception, including one from
    ''' hashing) logs, shows the same critical message, closes the form and then calls End, which
    ''' stops the process at once.
    ''' </summary>
    Private Sub GetFile()
        Try
            If (My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\Par2MultiChecker.dll")) AndAlso _
                My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\Par2MultiChecker.dat") Then


                Dim Checksum As String = getSHA512Hash(My.Application.Info.DirectoryPath & "\Par2MultiChecker.dll")

                ' Any digest other than this constant counts as a damaged install.
                If Checksum <> "9266ddc66174325ab70ace651474e9841c139fbd422d652e80322b89f75f46973495e42ca9e41208a86a0d97cbf2691a2160db8b9c2a198acd44477c23a6a7fd" Then
                    ListBoxLogger.Items.Add("Failed to start Par2MultiChecker!")
                    MsgBox("Failed to start Par2MultiChecker!" & vbCrLf & "Please try to Re-install Par2MultiChecker", MsgBoxStyle.Critical, "Fatal Error!")
                    Me.Close()
                    End
                End If
            Else
                ListBoxLogger.Items.Add("Failed to start Par2MultiChecker!")
                MsgBox("Failed to start Par2MultiChecker!" & vbCrLf & "Please try to Re-install Par2MultiChecker", MsgBoxStyle.Critical, "Fatal Error!")
                Me.Close()
                End

            End If

        Catch ex As Exception
            ListBoxLogger.Items.Add("Failed to start Par2MultiChecker!")
            MsgBox("Failed to start Par2MultiChecker!" & vbCrLf & "Please try to Re-install Par2MultiChecker", MsgBoxStyle.Critical, "Fatal Error!")
            Me.Close()
            End
        End Try
    End Sub

    Public Function IsAdmin() As Boolean
        Dim Result As Boolean = False
        ' With this policy, Thread.CurrentPrincipal resolves to a WindowsPrincipal for the current
        ' Windows identity, which is what lets the cast on the next line succeed.
        AppDomain.CurrentDomain.SetPrincipalPolicy(PrincipalPolicy.WindowsPrincipal)
        Dim userPrincipal As WindowsPrincipal = CType(Thread.CurrentPrincipal, WindowsPrincipal)
        If userPrincipal.IsInRole(WindowsBuiltInRole.Administrator) Then
            Result = True
        End If
        Return Result
    End Function

    ''' <summary>
    ''' An INI file next to the executable switches on portable mode. Otherwise settings live in a
    ''' Par2MultiChecker folder under the user's roaming AppData, created here so later writes have
    ''' a directory. On Error Resume Next lets a failed CreateDirectory pass, and the path is still
    ''' set.
    ''' </summary>
    Public Sub LoadMe()
        On Error Resume Next
        If My.Computer.FileSystem.FileExists(My.Application.Info.DirectoryPath & "\Par2MultiChecker.ini") Then
            IsPortable = True
            StoreSettingsPath = My.Application.Info.DirectoryPath & "\Par2MultiChecker.ini"

        Else
            IsPortable = False
            StoreSettingsPath = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Par2MultiChecker\Par2MultiChecker.ini"
            My.Computer.FileSystem.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Par2MultiChecker")
        End If

    End Sub

    ''' <summary>
    ''' CBool accepts "True", "False" and numeric text, so "1" checks the box. Empty or unparseable
    ''' text throws, and the function returns False without touching the box, which keeps its
    ''' designer state.
    ''' </summary>
    Public Function LoadCheckState(ChkBox As CheckBox, INISection As String) As Boolean
        Try

            If CBool(INIClass.INIRead(StoreSettingsPath, INISection, ChkBox.Name)) = True Then
                ChkBox.Checked = True
            Else
                ChkBox.Checked = False
            End If

            Return ChkBox.Checked

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Checking an auto-check radio button clears its siblings, so if several buttons in one group
    ''' are stored as true, the last one loaded stays checked.
    ''' </summary>
    Public Function LoadCheckState(RadButton As System.Windows.Forms.RadioButton, INISection As String) As Boolean
        Try

            If CBool(INIClass.INIRead(StoreSettingsPath, INISection, RadButton.Name)) = True Then
                RadButton.Checked = True
            Else
                RadButton.Checked = False
            End If
            Return RadButton.Checked

        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Sub LoadTextState(TxtBox As TextBox, INISection As String)
        Try
            TxtBox.Text = INIClass.INIRead(StoreSettingsPath, INISection, TxtBox.Name)

        Catch ex As Exception
            TxtBox.Text = ""
        End Try
    End Sub

    Public Sub LoadNumericState(NumericBox As NumericUpDown, INISection As String)
        Try
            ' Assigning Value throws when the number is outside Minimum..Maximum. A stored "500"
            ' with Maximum 100 therefore falls back to Minimum, just as empty or non-numeric text
            ' does.
            NumericBox.Value = CDec(INIClass.INIRead(StoreSettingsPath, INISection, NumericBox.Name))

        Catch ex As Exception
            NumericBox.Value = NumericBox.Minimum
        End Try
    End Sub

    Public Sub LoadComboBox(ComBox As ComboBox, INISection As String)
        Try
            Dim INIText As String = INIClass.INIRead(StoreSettingsPath, INISection, ComBox.Name)
            ' An empty stored value selects the first list item. Non-empty text is assigned as is.
            If INIText <> "" Then
                ComBox.Text = INIClass.INIRead(StoreSettingsPath, INISection, ComBox.Name)
            Else
                ComBox.SelectedIndex = 0
            End If
        Catch ex As Exception
            ComBox.SelectedIndex = 0
        End Try
    End Sub

    Public Sub LoadContextMenuStrip()

        Try

            ' Only the text "true", in any letter case, checks the item, and other values leave it
            ' unchanged. The key is read again below so the first column's header matches the
            ' stored value.
            If INIClass.INIRead(StoreSettingsPath, "MainSettings", ContextMenu_ShowFolderFileName.Name).ToLower = "true" Then
                ContextMenu_ShowFolderFileName.Checked = True
            End If
        Catch
            ContextMenu_ShowFolderFileName.Checked = False
        End Try

        Try

            If INIClass.INIRead(StoreSettingsPath, "MainSettings", ContextMenu_ShowFolderFileName.Name).ToLower = "true" Then
                Par2ListView.Columns(0).Text = "Folder & File Name"
            Else
                Par2ListView.Columns(0).Text = "File Name"
            End If
        Catch
            Par2ListView.Columns(0).Text = "File Name"
        End Try

    End Sub

    Public Function GetOSVersion() As String
        ' Uses the runtime's platform-and-version string, not WMI.
        Return Environment.OSVersion.ToString

    End Function

    Public Function GetOSName() As String

        Dim OSName As String = ""

        ' The WMI object is disposed by Using. A null Caption makes ToString throw, and that throw
        ' is caught and turned into an empty string.
        Using win32_OperatingSystem = New Management.ManagementClass("Win32_OperatingSystem")
            Try
                For Each W32_part As ManagementObject In win32_OperatingSystem.GetInstances
                    For Each Prop_Data As PropertyData In W32_part.Properties
                        If Prop_Data.Name = "Caption" Then
                            OSName = Prop_Data.Value.ToString
                            ' Exit For leaves only the property loop, so if there are several
                            ' instances, the last instance's value is returned.
                            Exit For
                        End If
                    Next
                Next
            Catch
                OSName = String.Empty
            End Try
        End Using
        Return OSName
    End Function

    Public Function GetOSRAM() As String

        Dim visibleMemorySize As String = ""

        Using win32_OperatingSystem = New Management.ManagementClass("Win32_OperatingSystem")
            Try
                For Each W32_part As ManagementObject In win32_OperatingSystem.GetInstances
                    For Each Prop_Data As PropertyData In W32_part.Properties
                        ' WMI reports this value in kilobytes, so "16777216" means 16 GiB.
                        If Prop_Data.Name = "TotalVisibleMemorySize" Then
                            visibleMemorySize = Prop_Data.Value.ToString
                            Exit For
                        End If
                    Next
                Next
            Catch
                visibleMemorySize = String.Empty
            End Try
        End Using
        Return visibleMemorySize
    End Function

    Public Function GetOSVer() As String

        Dim osVersion As String = ""

        Using win32_OperatingSystem = New Management.ManagementClass("Win32_OperatingSystem")
            Try
                For Each W32_part As ManagementObject In win32_OperatingSystem.GetInstances
                    For Each Prop_Data As PropertyData In W32_part.Properties
                        ' Same scan as GetOSName, reading the WMI Version property instead.
                        If Prop_Data.Name = "Version" Then
                            osVersion = Prop_Data.Value.ToString
                            Exit For
                        End If
                    Next
                Next
            Catch
                osVersion = String.Empty
            End Try
        End Using
        Return osVersion
    End Function

    ''' <summary>
    ''' Unlike the other queries, exceptions are not caught here. Only the first instance is read.
    ''' InstallDate is a DMTF datetime string converted to local time, and CStr formats it in the
    ''' current culture. With no instances, the default DateTime is returned.
    ''' </summary>
    Public Shared Function GetWindowsInstallationDate() As String

        Dim installDate As DateTime
        Dim searcher As ManagementObjectSearcher
        searcher = New ManagementObjectSearcher("SELECT * FROM Win32_OperatingSystem")
        For Each queryObj As ManagementObject In searcher.Get
            installDate = ManagementDateTimeConverter.ToDateTime(CStr(queryObj("InstallDate")))
            Exit For
        Next
        Return CStr(installDate)
    End Function

End Class
