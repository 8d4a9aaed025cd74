' Lets the user change Par2MultiChecker's options and register or remove its Explorer file
' associations for .par2, .sfv and .md5. On load, the dialog reads the registry to set the
' associate and unassociate buttons. It also checks the OS version and elevation, and copies the
' main form's log into its own list. Most handlers copy a control's value straight into a field on
' the main Par2MultiChecker form, so a change takes effect at once and there is no separate apply
' step. Group names are kept in the combo box, written to GroupsName.txt after every add or
' remove, and read back into both the combo box and the main form's renaming list.
Imports System.Security.Permissions
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Microsoft.Win32
Imports System.IO

Partial Public Class SettingsDialog
    Inherits System.Windows.Forms.Form

#Region "File Association"

    ''' <summary>
    ''' Builds the registry layout that ties an extension to this executable. The extension key
    ''' points to the class key. The class key holds a display name, an "open" verb with a label and
    ''' icon, the command line, and a default icon. On success only, the associate button is
    ''' disabled and the unassociate button enabled. A failure part way through can leave some keys
    ''' written.
    ''' </summary>
    Public Sub CreateFileAssociation(ByVal Extension As String, ByVal ClassName As String)
        Try
            ' CreateSubKey opens the key if it already exists, so calling this twice overwrites
            ' the same values rather than failing.
            My.Computer.Registry.ClassesRoot.CreateSubKey(Extension).SetValue("", ClassName, RegistryValueKind.String)
            ' The display name is the class name with underscores turned into spaces, so
            ' "PAR2_Recovery_Volume" becomes "PAR2 Recovery Volume".
            My.Computer.Registry.ClassesRoot.CreateSubKey(ClassName).SetValue("", ClassName.Replace("_", " "), RegistryValueKind.String)
            My.Computer.Registry.ClassesRoot.CreateSubKey(ClassName & "\shell\open").SetValue("", "&Open with Par2MultiChecker", RegistryValueKind.String)
            My.Computer.Registry.ClassesRoot.CreateSubKey(ClassName & "\shell\open").SetValue("icon", Application.ExecutablePath & ",0", RegistryValueKind.String)
            ' The shell replaces %l with the long path of the clicked file, so Explorer starts the
            ' program with that file as its argument.
            My.Computer.Registry.ClassesRoot.CreateSubKey(ClassName & "\shell\open\command").SetValue("", Application.ExecutablePath & " ""%l"" ", RegistryValueKind.String)
            My.Computer.Registry.ClassesRoot.CreateSubKey(ClassName & "\DefaultIcon").SetValue("", Application.ExecutablePath & ",0", RegistryValueKind.String)

            Button_AssociateYes.Enabled = False
            Button_AssociateNo.Enabled = True

        Catch ex As Exception
            MsgBox("Could not associate PAR2 files!", MsgBoxStyle.Exclamation, "Error No. " & Err.Number)

        Finally
            ' Runs after both success and failure, so Explorer is told that associations changed
            ' even when only some keys were written, and it refreshes icons and verbs.
            My.Computer.Registry.ClassesRoot.Close()
            SHChangeNotify(SHCNE_ASSOCCHANGED, SHCNF_IDLIST, 0, 0)
        End Try
    End Sub
    ''' <summary>
    ''' Removes the extension key first and then the whole class tree, including shell\open\command
    ''' and DefaultIcon. If the first delete throws, the class tree is left in place.
    ''' </summary>
    Public Sub DeleteFileAssociation(ByVal Extension As String, ByVal ClassName As String)
        Try
            My.Computer.Registry.ClassesRoot.DeleteSubKey(Extension)
            My.Computer.Registry.ClassesRoot.DeleteSubKeyTree(ClassName)

            Button_AssociateYes.Enabled = True
            Button_AssociateNo.Enabled = False

        Catch ex As Exception
            ' Error number 5 sets the buttons just as a successful removal does and shows no
            ' message. Any other error keeps the current button states and reports the number.
            If Err.Number = 5 Then
                Button_AssociateYes.Enabled = True
                Button_AssociateNo.Enabled = False
            Else
                MsgBox("Could not remove the association from PAR2 files!", MsgBoxStyle.Exclamation, "Error No. " & Err.Number)
            End If

        Finally
            My.Computer.Registry.ClassesRoot.Close()
            SHChangeNotify(SHCNE_ASSOCCHANGED, SHCNF_IDLIST, 0, 0)
        End Try
    End Sub

    ''' <summary>
    ''' Each extension is handled by its own call with its own try block, so a failure on .par2
    ''' still lets .sfv and .md5 be attempted. The final button states come from whichever call last
    ''' changed them.
    ''' </summary>
    Private Sub Button_AssociateYes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_AssociateYes.Click

        CreateFileAssociation(".par2", "PAR2_Recovery_Volume")
        CreateFileAssociation(".sfv", "SFV_Checksum_File")
        CreateFileAssociation(".md5", "MD5_Checksum_File")

    End Sub

    ''' <summary>
    ''' Each extension gets its own DeleteFileAssociation call, in the same order the associate
    ''' handler uses, so one failure does not stop the other two.
    ''' </summary>
    Private Sub Button_AssociateNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_AssociateNo.Click

        DeleteFileAssociation(".par2", "PAR2_Recovery_Volume")
        DeleteFileAssociation(".sfv", "SFV_Checksum_File")
        DeleteFileAssociation(".md5", "MD5_Checksum_File")

    End Sub

#End Region

#Region "Par2MultiChecker SettingsDialog Load"

    ''' <summary>
    ''' Sets up the dialog each time it is shown. The steps are: restore one checkbox, set the admin
    ''' warning, update the group counter text, mirror the main form's TopMost, set the association
    ''' buttons, detect elevation and UAC, and copy the log. Failures in each step are caught and
    ''' ignored, so a missing registry key or odd OS string never stops the dialog from opening.
    ''' </summary>
    Private Sub Par2MultiCheckerSettingsDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Par2MultiChecker.LoadCheckState(CheckBox_GUI_Use2Process, "MainSettings")

        Try
            ' Only the first character of the OS version string is read, so "6.1.7601" gives 6 and
            ' "5.1.2600" gives 5. Below 6, the warning label's visibility is left as designed.
            If Val(My.Computer.Info.OSVersion.Substring(0, 1)) >= 6 Then
                If Par2MultiChecker.IsAdmin = False Then
                    Label_MustAdmin.Visible = True
                Else
                    Label_MustAdmin.Visible = False
                End If
            End If
        Catch ex As Exception
        End Try

        Try
            ' Passes the combo box a text that includes the current item count, for example "
            ' Groups Name...  ( 3 )" when three names are loaded. The add, remove and load
            ' routines send the same text again after each change.
            SendMessage(ComboBox_FolderSettings_FixGroupNames.Handle, 5891, 0, " Groups Name...  ( " & ComboBox_FolderSettings_FixGroupNames.Items.Count & " )")
        Catch ex As Exception
        End Try

        Try
            ' Makes the dialog follow the main form's current topmost state, so it is not hidden
            ' behind an always-on-top main window.
            If Par2MultiChecker.TopMost = True Then
                Me.TopMost = True
            Else
                Me.TopMost = False
            End If

            Me.Focus()

            Try
                ' Each extension that has a key re-decides both buttons, so the last extension
                ' present wins. If .md5 exists but is not associated, the associate button is
                ' enabled even when .par2 is associated.
                If My.Computer.Registry.ClassesRoot.OpenSubKey(".par2") IsNot Nothing Then
                    Dim Par2OpenKey As RegistryKey = My.Computer.Registry.ClassesRoot.OpenSubKey("PAR2_Recovery_Volume\shell\open")
                    ' The open verb's label is compared with the exact text CreateFileAssociation
                    ' writes. A class key left by another program, with a different label, counts
                    ' as not associated.
                    If Not Par2OpenKey Is Nothing AndAlso Par2OpenKey.GetValue("") = "&Open with Par2MultiChecker" Then
                        Button_AssociateYes.Enabled = False
                        Button_AssociateNo.Enabled = True
                    Else
                        Button_AssociateYes.Enabled = True
                        Button_AssociateNo.Enabled = False
                    End If
                    If Par2OpenKey IsNot Nothing Then Par2OpenKey.Close()
                End If

                If My.Computer.Registry.ClassesRoot.OpenSubKey(".sfv") IsNot Nothing Then
                    Dim SfvOpenKey As RegistryKey = My.Computer.Registry.ClassesRoot.OpenSubKey("SFV_Checksum_File\shell\open")
                    If Not SfvOpenKey Is Nothing AndAlso SfvOpenKey.GetValue("") = "&Open with Par2MultiChecker" Then
                        Button_AssociateYes.Enabled = False
                        Button_AssociateNo.Enabled = True
                    Else
                        Button_AssociateYes.Enabled = True
                        Button_AssociateNo.Enabled = False
                    End If
                    If SfvOpenKey IsNot Nothing Then SfvOpenKey.Close()
                End If

                If My.Computer.Registry.ClassesRoot.OpenSubKey(".md5") IsNot Nothing Then
                    Dim Md5OpenKey As RegistryKey = My.Computer.Registry.ClassesRoot.OpenSubKey("MD5_Checksum_File\shell\open")
                    If Not Md5OpenKey Is Nothing AndAlso Md5OpenKey.GetValue("") = "&Open with Par2MultiChecker" Then
                        Button_AssociateYes.Enabled = False
                        Button_AssociateNo.Enabled = True
                    Else
                        Button_AssociateYes.Enabled = True
                        Button_AssociateNo.Enabled = False
                    End If
                    If Md5OpenKey IsNot Nothing Then Md5OpenKey.Close()

                End If
            Catch ex As Exception
            End Try


            ' This block runs only when the same first-character version test passes, so on older
            ' systems RunAsAdmin and UACIsEnabled keep whatever values they already had.
            If Val(My.Computer.Info.OSVersion.Substring(0, 1)) >= 6 Then
                'Windows Vista and Newer
                Dim identity As System.Security.Principal.WindowsIdentity = _
                    System.Security.Principal.WindowsIdentity.GetCurrent()
                Dim principal As New System.Security.Principal.WindowsPrincipal(identity)
                'Check whether your app running under Admin credentials
                If (principal.IsInRole( _
                       System.Security.Principal.WindowsBuiltInRole.Administrator)) Then
                    'Process is running as Admin
                    RunAsAdmin = False
                Else
                    'Process is not running as Admin
                    RunAsAdmin = True
                End If

                ' If the EnableLUA value is absent, GetValue returns 1, the value Windows assumes,
                ' so UACIsEnabled becomes True. If the whole policy key is absent, GetValue
                ' returns Nothing, which equals 0, so UACIsEnabled becomes False.
                Dim EnableLuaValue As Object = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Policies\System", "EnableLUA", 1)
                If EnableLuaValue = 0 Then
                    UACIsEnabled = False
                Else
                    UACIsEnabled = True
                End If
            End If

            Try
                ' Takes a one-time copy of the main form's log entries. Entries logged while the
                ' dialog is open do not appear until it is loaded again.
                ListBox1.Items.Clear()
                For index As Integer = 0 To Par2MultiChecker.ListBoxLogger.Items.Count - 1
                    ListBox1.Items.Add(Par2MultiChecker.ListBoxLogger.Items(index))
                Next
            Catch ex As Exception
            End Try
        Catch ex As Exception
        Finally
            My.Computer.Registry.CurrentUser.Close()
        End Try

        ToolTip1.Active = True

    End Sub

#End Region

#Region "Groups Name"

    ''' <summary>
    ''' Adds the typed text as a new group name unless it is blank, only whitespace, or already in
    ''' the list. Contains compares the strings exactly. The box is cleared and the whole list is
    ''' saved even when nothing was added.
    ''' </summary>
    Private Sub Button_AddGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FolderSettings_AddGroup.Click

        If ComboBox_FolderSettings_FixGroupNames.Text <> "" AndAlso Not String.IsNullOrWhiteSpace(ComboBox_FolderSettings_FixGroupNames.Text) Then
            If Not ComboBox_FolderSettings_FixGroupNames.Items.Contains(ComboBox_FolderSettings_FixGroupNames.Text) Then
                ComboBox_FolderSettings_FixGroupNames.Items.Add(ComboBox_FolderSettings_FixGroupNames.Text)
            End If
        End If

        ComboBox_FolderSettings_FixGroupNames.Text = ""
        SendMessage(ComboBox_FolderSettings_FixGroupNames.Handle, 5891, 0, " Groups Name...  ( " & ComboBox_FolderSettings_FixGroupNames.Items.Count & " )")

        ' Saving after every add keeps GroupsName.txt equal to the combo box, so no separate save
        ' step is needed when the dialog closes.
        SaveGroupsName()

    End Sub

    ''' <summary>
    ''' Removes the selected name and then rewrites the file from the remaining items.
    ''' </summary>
    Private Sub Button_RemoveGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FolderSettings_RemoveGroup.Click

        ComboBox_FolderSettings_FixGroupNames.Items.Remove(ComboBox_FolderSettings_FixGroupNames.SelectedItem)

        ComboBox_FolderSettings_FixGroupNames.Text = ""
        SendMessage(ComboBox_FolderSettings_FixGroupNames.Handle, 5891, 0, " Groups Name...  ( " & ComboBox_FolderSettings_FixGroupNames.Items.Count & " )")

        SaveGroupsName()

    End Sub

    ''' <summary>
    ''' Joins every item with a trailing semicolon, so "Movies" and "TV" become "Movies;TV;" and an
    ''' empty list becomes an empty file. The portable setting decides whether the file sits beside
    ''' the executable or under the user's application data folder. Write errors are shown as a
    ''' message box.
    ''' </summary>
    Friend Sub SaveGroupsName()
        Dim OutputLine As String = ""

        For indexB As Integer = 0 To ComboBox_FolderSettings_FixGroupNames.Items.Count - 1
            OutputLine &= ComboBox_FolderSettings_FixGroupNames.Items(indexB).ToString & ";"
        Next

        Try
            ' The application data subfolder is created before writing, because WriteAllText does
            ' not create missing folders. Portable mode writes beside the executable and needs no
            ' folder.
            If Not Par2MultiChecker.IsPortable Then
                My.Computer.FileSystem.CreateDirectory(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Par2MultiChecker")
            End If
        Catch ex As Exception
        End Try

        Try
            If Par2MultiChecker.IsPortable = True Then
                My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & "\GroupsName.txt", OutputLine, False)
            Else
                My.Computer.FileSystem.WriteAllText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Par2MultiChecker" & "\\" & "GroupsName.txt", OutputLine, False)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reads the semicolon-separated file written by SaveGroupsName and adds each name to the combo
    ''' box and the main form's renaming list. It must read from the same portable or application
    ''' data location the save used.
    ''' </summary>
    Friend Sub LoadGroupsName()
        ' Any error, such as a missing file, skips only that statement and carries on, so the
        ' counter text at the end is still sent.
        On Error Resume Next

        Par2MultiChecker.FolderRenamingListbox.Items.Clear()

        Dim ReadGroupsNames As String
        If Par2MultiChecker.IsPortable Then
            ReadGroupsNames = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\GroupsName.txt")
        Else
            ReadGroupsNames = My.Computer.FileSystem.ReadAllText(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Par2MultiChecker" & "\\" & "GroupsName.txt")
        End If

        ' The trailing semicolon leaves an empty last element, for example "Movies;TV;" gives
        ' "Movies", "TV" and "". Blank elements are skipped below.
        Dim substrings As String() = ReadGroupsNames.Split(";"c)

        For Each substring As String In substrings
            If substring <> "" AndAlso Not String.IsNullOrWhiteSpace(substring) Then
                ' The main list box was just cleared but the combo box was not. A name already in
                ' the combo box is therefore skipped and not added to the main list box again.
                If Not ComboBox_FolderSettings_FixGroupNames.Items.Contains(substring) Then
                    ComboBox_FolderSettings_FixGroupNames.Items.Add(substring)
                    Par2MultiChecker.FolderRenamingListbox.Items.Add(substring)
                End If
            End If
        Next

        SendMessage(ComboBox_FolderSettings_FixGroupNames.Handle, 5891, 0, " Groups Name...  ( " & ComboBox_FolderSettings_FixGroupNames.Items.Count & " )")
    End Sub


    ''' <summary>
    ''' Opens the folder picker at the path already typed and rooted at the desktop. Cancel leaves
    ''' the text box unchanged.
    ''' </summary>
    Private Sub Button_BrowseFolderMovePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_FolderSettings_BrowsePath.Click
        Dim objFolder = New FolderBrowserDialog
        With objFolder
            .ShowNewFolderButton = True
            .RootFolder = System.Environment.SpecialFolder.Desktop
            .SelectedPath = TextBox_FolderSettings_MovePath.Text
            .Description = "Select the new destination to move the folder"

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                TextBox_FolderSettings_MovePath.Text = .SelectedPath
            End If
        End With
    End Sub

#End Region

#Region "Extract into Sub-folders"

    ''' <summary>
    ''' Same picker pattern as the move path. Setting the text raises TextChanged, which normalizes
    ''' the chosen path and copies it to the main form.
    ''' </summary>
    Private Sub Button_BrowseRARExtractionPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_BrowseRARExtractionPath.Click
        Dim objFolder = New FolderBrowserDialog
        With objFolder
            .ShowNewFolderButton = True
            .RootFolder = System.Environment.SpecialFolder.Desktop
            .SelectedPath = TextBox_RARExtraction_Path.Text
            .Description = "Select the new destination to extract the files"

            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                TextBox_RARExtraction_Path.Text = .SelectedPath
            End If
        End With

    End Sub

#End Region

#Region "Settings Dialog"

    ''' <summary>
    ''' Drag-and-drop of everything and drag-and-drop of subfolders exclude each other. Checking the
    ''' first clears and locks the second, and unchecking it only unlocks the second without
    ''' restoring its old state.
    ''' </summary>
    Private Sub CheckBox_GUI_EnableDrop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_GUI_DragDropAll.CheckedChanged

        Par2MultiChecker.MainDropVolSampleSub = CheckBox_GUI_DragDropAll.Checked

        If CheckBox_GUI_DragDropAll.Checked = True Then
            CheckBox_GUI_DragDropSubs.Checked = False
            CheckBox_GUI_DragDropSubs.Enabled = False
        Else
            CheckBox_GUI_DragDropSubs.Enabled = True
        End If

    End Sub

    Private Sub CheckBox_GUI_ShowDetails_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_GUI_ShowDetails.CheckedChanged

        Par2MultiChecker.MainShowDetails = CheckBox_GUI_ShowDetails.Checked

    End Sub

    Private Sub CheckBox_GUI_ExpandScrollDetails_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_GUI_ExpandScrollDetails.CheckedChanged

        Par2MultiChecker.MainExpandScrollDetails = CheckBox_GUI_ExpandScrollDetails.Checked

    End Sub

    Private Sub CheckBox_GUI_CollapseDetails_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_GUI_CollapseDetails.CheckedChanged

        Par2MultiChecker.MainCollapseDetails = CheckBox_GUI_CollapseDetails.Checked

    End Sub

    Private Sub CheckBox_GUI_StartOperation_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_GUI_PushStart.CheckedChanged

        Par2MultiChecker.MainStartScan = CheckBox_GUI_PushStart.Checked

    End Sub

    Private Sub CheckBox_GUI_ShowDoneDialog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_GUI_ShowDoneDialog.CheckedChanged

        Par2MultiChecker.MainShowDone = CheckBox_GUI_ShowDoneDialog.Checked

    End Sub

    ''' <summary>
    ''' The dialog's own TopMost was set only at load, so this changes the main window only. Focus
    ''' is taken back so the dialog stays in front after the main window changes.
    ''' </summary>
    Private Sub CheckBox_GUI_ShowOnTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_GUI_ShowOnTop.CheckedChanged

        Par2MultiChecker.MainOnTop = CheckBox_GUI_ShowOnTop.Checked
        Par2MultiChecker.TopMost = CheckBox_GUI_ShowOnTop.Checked

        Me.Focus()

    End Sub

    ''' <summary>
    ''' Deleting PAR2 files forces volume files to be deleted as well. Setting Checked here raises
    ''' the volume handler, which sees this box checked and keeps it enabled. Unchecking clears the
    ''' volume box, so turning off PAR2 deletion also turns off volume deletion.
    ''' </summary>
    Private Sub CheckBox_Delete_PAR2Files_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Delete_PAR2Files.CheckedChanged

        Par2MultiChecker.DeletePar2 = CheckBox_Delete_PAR2Files.Checked

        If CheckBox_Delete_PAR2Files.Checked = True Then
            CheckBox_Delete_PAR2VolFiles.Enabled = False
            CheckBox_Delete_PAR2VolFiles.Checked = True
        Else
            CheckBox_Delete_PAR2VolFiles.Enabled = True
            CheckBox_Delete_PAR2VolFiles.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' If volume deletion is on by itself, the PAR2 box is locked unchecked. When the PAR2 handler
    ''' has just forced this box on, the PAR2 box stays enabled so it can be turned off again.
    ''' </summary>
    Private Sub CheckBox_Delete_PAR2VolFiles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Delete_PAR2VolFiles.CheckedChanged

        Par2MultiChecker.DeletePar2VolumeFiles = CheckBox_Delete_PAR2VolFiles.Checked

        If CheckBox_Delete_PAR2VolFiles.Checked AndAlso CheckBox_Delete_PAR2Files.Checked = False Then
            CheckBox_Delete_PAR2Files.Enabled = False
        Else
            CheckBox_Delete_PAR2Files.Enabled = True
        End If

    End Sub

    Private Sub CheckBox_Delete_SplitedFiles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Delete_SplitedFiles.CheckedChanged

        Par2MultiChecker.DeleteSplited = CheckBox_Delete_SplitedFiles.Checked

    End Sub

    Private Sub CheckBox_Delete_RARArchives_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Delete_RARArchives.CheckedChanged

        Par2MultiChecker.DeleteRar = CheckBox_Delete_RARArchives.Checked

    End Sub

    ''' <summary>
    ''' The extensions text box is enabled when either this box or the delete-all box is checked.
    ''' This handler enables it if delete-all is on, and the delete-all handler does the same for
    ''' this box. The current text is copied here too, because TextChanged may not have fired yet.
    ''' </summary>
    Private Sub CheckBox_Delete_UnwantedFiles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Delete_UnwantedExtensions.CheckedChanged

        Par2MultiChecker.DeleteUnwanted = CheckBox_Delete_UnwantedExtensions.Checked
        Par2MultiChecker.DeleteUnwantedExtentions = TextBox_Delete_UnwantedExtensions.Text
        TextBox_Delete_UnwantedExtensions.Enabled = CheckBox_Delete_UnwantedExtensions.Checked
        CheckBox_Delete_ForceUnwantedExtensions.Enabled = CheckBox_Delete_UnwantedExtensions.Checked
        If CheckBox_Delete_AllFilesAfterUnRAR.Checked = True Then
            If TextBox_Delete_UnwantedExtensions.Enabled = False Then
                TextBox_Delete_UnwantedExtensions.Enabled = True
            End If
        End If

        ShowErrors(TextBox_Delete_UnwantedExtensions, CheckBox_Delete_UnwantedExtensions, False)

    End Sub

    ''' <summary>
    ''' Mirror of the unwanted-extensions handler: after both checks, the text box is enabled
    ''' exactly when at least one of the two boxes is checked.
    ''' </summary>
    Private Sub CheckBox_Delete_AllFiles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Delete_AllFilesAfterUnRAR.CheckedChanged

        Par2MultiChecker.DeleteAllFiles = CheckBox_Delete_AllFilesAfterUnRAR.Checked
        TextBox_Delete_UnwantedExtensions.Enabled = CheckBox_Delete_AllFilesAfterUnRAR.Checked

        If TextBox_Delete_UnwantedExtensions.Enabled = False Then
            If CheckBox_Delete_UnwantedExtensions.Checked = True Then
                TextBox_Delete_UnwantedExtensions.Enabled = True
            End If
        End If

        ShowErrors(TextBox_Delete_UnwantedExtensions, CheckBox_Delete_AllFilesAfterUnRAR, False)

    End Sub

    Private Sub CheckBox_Delete_Permanently_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Delete_Permanently.CheckedChanged

        Par2MultiChecker.DeletePermanently = CheckBox_Delete_Permanently.Checked

        If CheckBox_Delete_Permanently.Checked = True Then
            CheckBox_Delete_Permanently.ForeColor = Color.Red
        Else
            CheckBox_Delete_Permanently.ForeColor = Color.Black
        End If

    End Sub

    ''' <summary>
    ''' One text box serves both options, so it is checked against each checkbox that uses it.
    ''' </summary>
    Private Sub TextBox_Delete_UnwantedFiles_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_Delete_UnwantedExtensions.TextChanged

        Par2MultiChecker.DeleteUnwantedExtentions = TextBox_Delete_UnwantedExtensions.Text
        ShowErrors(TextBox_Delete_UnwantedExtensions, CheckBox_Delete_UnwantedExtensions, False)
        ShowErrors(TextBox_Delete_UnwantedExtensions, CheckBox_Delete_AllFilesAfterUnRAR, False)

    End Sub

    ''' <summary>
    ''' Monitoring starts a timer that keeps pressing Start. The done dialog is cleared and locked
    ''' so a finished run does not leave a modal dialog waiting between scans. Unchecking only
    ''' unlocks it.
    ''' </summary>
    Private Sub CheckBox_Monitor_Par2Files_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Monitor_PushStart.CheckedChanged
        Par2MultiChecker.MonitorPar2 = CheckBox_Monitor_PushStart.Checked
        NumericUpDown_Monitor_ScanMinutes.Enabled = CheckBox_Monitor_PushStart.Checked
        ' The minutes value becomes milliseconds, so 5 minutes gives an interval of 300000. The
        ' interval is set before the timer is enabled, so the first tick already uses the chosen
        ' period.
        Timer_Monitor.Interval = NumericUpDown_Monitor_ScanMinutes.Value * 60000
        Timer_Monitor.Enabled = CheckBox_Monitor_PushStart.Checked
        If CheckBox_Monitor_PushStart.Checked = True Then
            CheckBox_GUI_ShowDoneDialog.Checked = False
            CheckBox_GUI_ShowDoneDialog.Enabled = False
        Else
            CheckBox_GUI_ShowDoneDialog.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Keeps the running timer's period in step with the spinner, using the same
    ''' minutes-to-milliseconds factor.
    ''' </summary>
    Private Sub NumericUpDown_Monitor_Minutes_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown_Monitor_ScanMinutes.ValueChanged
        Par2MultiChecker.MonitorPar2Time = NumericUpDown_Monitor_ScanMinutes.Value
        Timer_Monitor.Interval = NumericUpDown_Monitor_ScanMinutes.Value * 60000
    End Sub

    ''' <summary>
    ''' A scan is started only when both background workers are idle, so a tick that comes during a
    ''' running scan does nothing and waits for the next interval. The tray balloon shows only when
    ''' the list has items, the tray icon is visible, and IsUnlimitedItems is set.
    ''' </summary>
    Private Sub Timer_Monitor_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Monitor.Tick

        If Par2MultiChecker.Par2BackgroundWorker.IsBusy = False AndAlso Par2MultiChecker.Par2BackgroundWorkerDragDrop.IsBusy = False Then
            Par2MultiChecker.ToolButton_Start.PerformClick()
            If Par2MultiChecker.Par2ListView.Items.Count > 0 Then
                If Par2MultiChecker.NotifyIcon1.Visible = True Then
                    If Par2MultiChecker.IsUnlimitedItems Then
                        Par2MultiChecker.NotifyIcon1.ShowBalloonTip(10, "Par2MultiChecker", "Operation is Started...", ToolTipIcon.Info)
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Both choices end with a backslash, so callers can append a file name directly.
    ''' </summary>
    Private Sub CheckBox_UseAppDataHashFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_GUI_StoreHashInAppData.CheckedChanged

        If CheckBox_GUI_StoreHashInAppData.Checked = True Then
            Par2MultiChecker.Par2HashFiles = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Par2MultiChecker\Par2HashFiles\"
        Else
            Par2MultiChecker.Par2HashFiles = My.Application.Info.DirectoryPath & "\Par2HashFiles\"
        End If

    End Sub
#End Region

#Region "Extract into Sub-folders"

    ''' <summary>
    ''' The names text box is usable only while auto-extract is on. Its current text is copied
    ''' across here, because its TextChanged handler may not have run since it was last edited.
    ''' </summary>
    Private Sub CheckBox_RARExtraction_AutoExtract_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_RARExtraction_AutoExtract.CheckedChanged

        Par2MultiChecker.RARAutoExtract = CheckBox_RARExtraction_AutoExtract.Checked
        Par2MultiChecker.RARAutoExtractNames = TextBox_RARExtraction_Contains.Text
        TextBox_RARExtraction_Contains.Enabled = CheckBox_RARExtraction_AutoExtract.Checked

        ShowErrors(TextBox_RARExtraction_Contains, CheckBox_RARExtraction_AutoExtract, False)

    End Sub

    Private Sub TextBox_RARExtraction_AutoExtract_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_RARExtraction_Contains.TextChanged

        Par2MultiChecker.RARAutoExtractNames = TextBox_RARExtraction_Contains.Text
        ShowErrors(TextBox_RARExtraction_Contains, CheckBox_RARExtraction_AutoExtract, False)

    End Sub

    ''' <summary>
    ''' Checking this box clears the other-location box, but unchecking it does not check the other
    ''' one, so both may end up off.
    ''' </summary>
    Private Sub CheckBox_RARExtraction_SamePath_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_RARExtraction_SamePath.CheckedChanged

        If CheckBox_RARExtraction_SamePath.Checked = True Then
            CheckBox_RARExtraction_AnotherPath.Checked = False
        End If
        Par2MultiChecker.RARExtractSameLocation = CheckBox_RARExtraction_SamePath.Checked

    End Sub

    ''' <summary>
    ''' The path box and browse button are usable only while this mode is on. The current path is
    ''' copied across so the main form has it even if the text was never edited.
    ''' </summary>
    Private Sub CheckBox_RARExtraction_AnotherPath_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_RARExtraction_AnotherPath.CheckedChanged

        If CheckBox_RARExtraction_AnotherPath.Checked = True Then
            CheckBox_RARExtraction_SamePath.Checked = False
        End If
        TextBox_RARExtraction_Path.Enabled = CheckBox_RARExtraction_AnotherPath.Checked
        Button_BrowseRARExtractionPath.Enabled = CheckBox_RARExtraction_AnotherPath.Checked
        Par2MultiChecker.RARExtractToOtherLocation = CheckBox_RARExtraction_AnotherPath.Checked
        Par2MultiChecker.RARExtractToOtherLocationPath = TextBox_RARExtraction_Path.Text
        ShowErrors(TextBox_RARExtraction_Path, CheckBox_RARExtraction_AnotherPath, True)

    End Sub

    ''' <summary>
    ''' After the first character, every doubled backslash becomes one. "C:\\Data\\Out" becomes
    ''' "C:\Data\Out", and "\\server\\share" becomes "\\server\share".
    ''' </summary>
    Private Sub TextBox_RARExtraction_FolderPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_RARExtraction_Path.TextChanged

        ' Assigning Text here raises TextChanged again only when the replacement changed
        ' something. The second pass finds nothing to replace and stops. The first character is
        ' kept, so a network path keeps its leading "\\".
        TextBox_RARExtraction_Path.Text = Mid(TextBox_RARExtraction_Path.Text, 1, 1) & Mid(TextBox_RARExtraction_Path.Text, 2).Replace("\\", "\")
        Par2MultiChecker.RARExtractToOtherLocationPath = TextBox_RARExtraction_Path.Text
        ShowErrors(TextBox_RARExtraction_Path, CheckBox_RARExtraction_AnotherPath, True)

    End Sub

#End Region

End Class
