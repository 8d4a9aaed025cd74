' Event handlers for a settings form write each control's state straight into shared settings on
' Par2MultiChecker as the user changes it, covering ZIP extraction, deletion, joining split files,
' PAR2 verification and the RAR and ZIP password lists. Handlers for linked controls also enable
' or disable the controls that depend on them, and call ShowErrors whenever a governed text box or
' its option changes. Risky options ask for confirmation in Click handlers. A No answer reverses
' the choice in code, which fires the matching CheckedChanged handler so the stored setting
' follows. Shell registration runs ShellExtension.exe from the application folder through
' StartProcess, which blocks until that process exits.
Imports unziplibs, System.Text, System.IO
Partial Public Class SettingsDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets the user pick the folder for extraction to another location. The dialog opens at the
    ''' path already typed, so an empty box starts it at the desktop root.
    ''' </summary>
    Private Sub Button_Zip_UnzipPathBrowser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Zip_UnzipPathBrowser.Click
        ' if the user choose to extract files into another path, then:

        Dim Dialog As New FolderBrowserDialog
        ' Assigning the chosen path to the text box also raises its TextChanged handler, which
        ' stores the path again and re-runs ShowErrors.
        With Dialog
            .ShowNewFolderButton = True
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = TextBox_Zip_UnzipPath.Text
            .Description = "Select the new destination to extract the files"

            ' get the selected path from the user:
            If Dialog.ShowDialog() = DialogResult.OK Then
                ' replace the path in the textbox with the user selected path:
                TextBox_Zip_UnzipPath.Text = Dialog.SelectedPath
                ' replace the path in the Settings.
                Par2MultiChecker.ZIPExtractToAnotherLocationPath = Dialog.SelectedPath
            End If
        End With
    End Sub

    ''' <summary>
    ''' Only ZIPExtract is cleared here. The same-path and another-path flags are reset by their own
    ''' handlers when those buttons lose their check.
    ''' </summary>
    Private Sub RadioButton_Zip_None_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Zip_None.CheckedChanged
        Par2MultiChecker.ZIPExtract = False
    End Sub

    ''' <summary>
    ''' Runs both when this option becomes checked and when it becomes unchecked, so both flags
    ''' always mirror the button's current state.
    ''' </summary>
    Private Sub RadioButton_Zip_UnzipToSamePath_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Zip_UnzipToSamePath.CheckedChanged
        Par2MultiChecker.ZIPExtractToSameLocation = RadioButton_Zip_UnzipToSamePath.Checked
        Par2MultiChecker.ZIPExtract = RadioButton_Zip_UnzipToSamePath.Checked
    End Sub

    ''' <summary>
    ''' ZIPExtract is written by each of the three extraction radio handlers, on check as well as on
    ''' uncheck.
    ''' </summary>
    Private Sub RadioButton_Zip_UnzipToAnotherPath_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Zip_UnzipToAnotherPath.CheckedChanged
        Par2MultiChecker.ZIPExtractToAnotherLocation = RadioButton_Zip_UnzipToAnotherPath.Checked
        Par2MultiChecker.ZIPExtract = RadioButton_Zip_UnzipToAnotherPath.Checked

        ' The path box and its browse button are usable only while this option is selected.
        TextBox_Zip_UnzipPath.Enabled = RadioButton_Zip_UnzipToAnotherPath.Checked
        Button_Zip_UnzipPathBrowser.Enabled = RadioButton_Zip_UnzipToAnotherPath.Checked

        ' Refreshes ShowErrors for the path box whenever the option toggles, not only when the
        ' text is edited.
        ShowErrors(TextBox_Zip_UnzipPath, RadioButton_Zip_UnzipToAnotherPath, True)
    End Sub

    ''' <summary>
    ''' Each folder-naming radio stores its own flag from its Checked state, so selecting one clears
    ''' the flag of the one it replaces through that button's handler.
    ''' </summary>
    Private Sub RadioButton_Zip_AppendFolder_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Zip_AppendFolder.CheckedChanged
        Par2MultiChecker.ZIPAppendFoldername = RadioButton_Zip_AppendFolder.Checked
    End Sub

    Private Sub RadioButton_Zip_AppendArchive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Zip_AppendArchive.CheckedChanged
        Par2MultiChecker.ZIPAppendArchiveName = RadioButton_Zip_AppendArchive.Checked
    End Sub

    Private Sub RadioButton_Zip_JustAsIs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Zip_JustAsIs.CheckedChanged
        Par2MultiChecker.ZIPJustAsIs = RadioButton_Zip_JustAsIs.Checked
    End Sub

    ''' <summary>
    ''' Stores whether smart extraction is enabled.
    ''' </summary>
    Private Sub CheckBox_Zip_SmartUnzip_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Zip_SmartUnzip.CheckedChanged
        Par2MultiChecker.ZIPEnableSmartExtractions = CheckBox_Zip_SmartUnzip.Checked
    End Sub

    ''' <summary>
    ''' Runs on every keystroke and on programmatic changes. The raw text is stored without trimming
    ''' or checking.
    ''' </summary>
    Private Sub TextBox_Zip_UnzipPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_Zip_UnzipPath.TextChanged
        ' replace the path in the Settings.
        Par2MultiChecker.ZIPExtractToAnotherLocationPath = TextBox_Zip_UnzipPath.Text
        ShowErrors(TextBox_Zip_UnzipPath, RadioButton_Zip_UnzipToAnotherPath, True)
    End Sub

    ''' <summary>
    ''' Red text marks the option while it is on. The confirmation prompt lives in the Click handler
    ''' further down.
    ''' </summary>
    Private Sub CheckBox_Delete_ForceUnwantedExtensions_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Delete_ForceUnwantedExtensions.CheckedChanged

        Par2MultiChecker.ForceDeleteUnwanted = CheckBox_Delete_ForceUnwantedExtensions.Checked
        If CheckBox_Delete_ForceUnwantedExtensions.Checked = True Then
            CheckBox_Delete_ForceUnwantedExtensions.ForeColor = Color.Red
        Else
            CheckBox_Delete_ForceUnwantedExtensions.ForeColor = Color.Black
        End If
    End Sub

    ''' <summary>
    ''' Does nothing, with no message, if the helper executable is absent. The arguments take the
    ''' form: par2multichecker "&lt;this exe path&gt;" Register.
    ''' </summary>
    Private Sub Button_RegisterShell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_RegisterShell.Click
        ' Prevent registration if the file does not exist.
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\ShellExtension.exe") Then
            ' The exit code returned by StartProcess is discarded, and the helper runs without
            ' elevation because runasAdmin is False.
            StartProcess(My.Application.Info.DirectoryPath & "\ShellExtension.exe", "par2multichecker " & """" & Application.ExecutablePath & """ Register", My.Application.Info.DirectoryPath, False)
        End If
    End Sub

    ''' <summary>
    ''' Mirror of registration, passing Unregister as the final argument.
    ''' </summary>
    Private Sub Button_UnRegisterShell_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_UnRegisterShell.Click
        ' Prevent un-registration if the file does not exist
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\ShellExtension.exe") Then
            StartProcess(My.Application.Info.DirectoryPath & "\ShellExtension.exe", "par2multichecker " & """" & Application.ExecutablePath & """ Unregister", My.Application.Info.DirectoryPath, False)
        End If
    End Sub

    ''' <summary>
    ''' Runs an external program with a hidden window and waits for it to finish. It returns the
    ''' exit code as a string on success, or shows and returns the exception text if starting or
    ''' waiting fails. No return type is declared, so the result is an Object.
    ''' </summary>
    Function StartProcess(ByVal procName As String, ByVal procArgs As String, ByVal worDir As String, ByVal runasAdmin As Boolean)
        Try
            ' Prepare the process to run
            Dim proc As New Process()
            ' Enter the executable to run, including the complete path
            proc.StartInfo.FileName = procName
            ' Enter in the command line arguments, everything you would enter after the executable name itself
            proc.StartInfo.Arguments = procArgs
            ' Relative paths used by the launched program resolve against this folder.
            proc.StartInfo.WorkingDirectory = worDir
            ' Do not show a console window
            proc.StartInfo.WindowStyle = ProcessWindowStyle.Hidden
            ' The runas verb requests elevation. It applies only when the process is started
            ' through the shell, which is the ProcessStartInfo default on .NET Framework.
            If runasAdmin Then
                proc.StartInfo.Verb = "runas"
            End If
            ' Run the external process & wait for it to finish
            proc.Start()
            ' Blocks the calling UI thread until the child exits, so the form stops responding
            ' while the helper runs.
            proc.WaitForExit()

            ' Retrieve the app's exit code
            StartProcess = proc.ExitCode.ToString
            proc.Dispose()
        Catch ex As Exception
            ' The user sees the error here, and the caller receives the same text instead of an
            ' exit code.
            MsgBox(ex.Message)
            Return ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Maps the list position to a verification switch. For example, index 2 gives "/vl2". Any
    ''' other index, including -1 when nothing is selected, falls back to "/vl0".
    ''' </summary>
    Private Sub ComboBox_VerificationLevel_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_VerificationLevel.SelectedIndexChanged
        Select Case ComboBox_VerificationLevel.SelectedIndex
            Case 0
                Par2MultiChecker.VerificationLevel = "/vl0"
            Case 1
                Par2MultiChecker.VerificationLevel = "/vl1"
            Case 2
                Par2MultiChecker.VerificationLevel = "/vl2"
            Case Else
                Par2MultiChecker.VerificationLevel = "/vl0"
        End Select
    End Sub

    ''' <summary>
    ''' Same pattern as the force-delete option: store the flag, then colour the text red while it
    ''' is on.
    ''' </summary>
    Private Sub CheckBox_Delete_AdditionalFiles_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Delete_AdditionalFiles.CheckedChanged
        Par2MultiChecker.DeleteAdditional = CheckBox_Delete_AdditionalFiles.Checked
        If CheckBox_Delete_AdditionalFiles.Checked = True Then
            CheckBox_Delete_AdditionalFiles.ForeColor = Color.Red
        Else
            CheckBox_Delete_AdditionalFiles.ForeColor = Color.Black
        End If
    End Sub

    Private Sub ComboBox_PAR2Operation_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_PAR2Operation.SelectedIndexChanged
        ' Index 0 means repair-and-verify, so VerifyOnly is False. Every other index, including
        ' -1, sets it True.
        Par2MultiChecker.VerifyOnly = If(ComboBox_PAR2Operation.SelectedIndex = 0, False, True)
    End Sub

    Private Sub TextBox_RARExtraction_RARPasswords_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_RARExtraction_RARPasswords.TextChanged
        ' Password lists are stored as the raw multi-line text. Any splitting into individual
        ' passwords happens elsewhere.
        Par2MultiChecker.RARPassList = TextBox_RARExtraction_RARPasswords.Text
    End Sub

    Private Sub TextBox_Zip_PasswordList_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_Zip_PasswordList.TextChanged
        Par2MultiChecker.ZIPPassList = TextBox_Zip_PasswordList.Text
    End Sub

    ''' <summary>
    ''' Auto and All are mutually exclusive. Checking one unchecks and disables the other, and
    ''' unchecking it re-enables the other.
    ''' </summary>
    Private Sub CheckBox_Join_Auto_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Join_Auto.CheckedChanged
        ' Unchecking All on the next lines raises its handler, which sets JoinType to None. The
        ' JoinType assignment after that must stay last so the final value is Auto.
        If CheckBox_Join_Auto.Checked = True Then
            ' Enable the Option
            TextBox_Join_Contains.Enabled = True
            ' Set it to false
            CheckBox_Join_All.Checked = False
            ' Then Disable the Option
            CheckBox_Join_All.Enabled = False
            ' Set the join type:
            Par2MultiChecker.JoinSplitedFiles.JoinType = Par2MultiChecker.JoinSplitedFiles.JoinSetting.Auto
        Else
            ' Disable the Option
            TextBox_Join_Contains.Enabled = False
            ' Enable it for the other option
            CheckBox_Join_All.Enabled = True
            ' Set the join type:
            Par2MultiChecker.JoinSplitedFiles.JoinType = Par2MultiChecker.JoinSplitedFiles.JoinSetting.None
        End If
    End Sub

    ''' <summary>
    ''' Unchecking Auto here raises its handler, which sets None and disables the contains box.
    ''' JoinType is then set to Always afterwards, so Always is the final value.
    ''' </summary>
    Private Sub CheckBox_Join_All_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Join_All.CheckedChanged
        If CheckBox_Join_All.Checked = True Then
            ' Set it to false
            CheckBox_Join_Auto.Checked = False
            ' Then Disable the Option
            CheckBox_Join_Auto.Enabled = False
            ' Set the join type:
            Par2MultiChecker.JoinSplitedFiles.JoinType = Par2MultiChecker.JoinSplitedFiles.JoinSetting.Always
        Else
            ' Enable it for the other option
            CheckBox_Join_Auto.Enabled = True
            ' Set the join type:
            Par2MultiChecker.JoinSplitedFiles.JoinType = Par2MultiChecker.JoinSplitedFiles.JoinSetting.None
        End If
    End Sub

    ''' <summary>
    ''' Click follows the check in WinForms, so Overwrite is already selected here. Answering No
    ''' selects Skip instead, and Skip's CheckedChanged then stores the Skip method.
    ''' </summary>
    Private Sub RadioButton_Join_OverwriteRename_Overwrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Join_OverwriteRename_Overwrite.Click
        ' Replace applies only to the second literal, turning its \r marker into a line break
        ' before the two parts are joined.
        Dim msgboxresult As DialogResult = MessageBox.Show("Checking this option will completely overwrite the file." _
                                       & "\rDo you want to continue?".Replace("\r", Microsoft.VisualBasic.vbNewLine), "Warning!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
        If msgboxresult = Windows.Forms.DialogResult.No Then
            RadioButton_Join_OverwriteRename_Skip.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' The three join-method handlers do not test Checked, so each writes its own value on both
    ''' check and uncheck events.
    ''' </summary>
    Private Sub RadioButton_Join_OverwriteRename_Skip_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Join_OverwriteRename_Skip.CheckedChanged
        Par2MultiChecker.JoinSplitedFiles.JoinOverwrite = Par2MultiChecker.JoinSplitedFiles.JoinMethod.Skip
    End Sub

    Private Sub RadioButton_Join_OverwriteRename_Rename_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Join_OverwriteRename_Rename.CheckedChanged
        Par2MultiChecker.JoinSplitedFiles.JoinOverwrite = Par2MultiChecker.JoinSplitedFiles.JoinMethod.Rename
    End Sub

    Private Sub RadioButton_Join_OverwriteRename_Overwrite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Join_OverwriteRename_Overwrite.CheckedChanged
        Par2MultiChecker.JoinSplitedFiles.JoinOverwrite = Par2MultiChecker.JoinSplitedFiles.JoinMethod.Overwrite
    End Sub

    ''' <summary>
    ''' AutoContains holds the text used by automatic joining. The False argument differs from the
    ''' path boxes' calls to ShowErrors.
    ''' </summary>
    Private Sub TextBox_Join_Contains_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_Join_Contains.TextChanged
        Par2MultiChecker.JoinSplitedFiles.AutoContains = TextBox_Join_Contains.Text
        ShowErrors(TextBox_Join_Contains, CheckBox_Join_Auto, False)
    End Sub

    ''' <summary>
    ''' SameLocation is the inverse of the checkbox. The path is copied again so the stored value
    ''' matches the box whenever the option toggles.
    ''' </summary>
    Private Sub CheckBox_Join_Path_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Join_Path.CheckedChanged
        If CheckBox_Join_Path.Checked Then
            Par2MultiChecker.JoinSplitedFiles.SameLocation = False
        Else
            Par2MultiChecker.JoinSplitedFiles.SameLocation = True
        End If
        Par2MultiChecker.JoinSplitedFiles.AnotherLocationPath = TextBox_Join_Path.Text

        ' The path box and browse button are usable only while joining to another location.
        TextBox_Join_Path.Enabled = CheckBox_Join_Path.Checked
        Button_Join_PathBrowse.Enabled = CheckBox_Join_Path.Checked

        ShowErrors(TextBox_Join_Path, CheckBox_Join_Path, True)
    End Sub

    Private Sub TextBox_Join_Path_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox_Join_Path.TextChanged
        Par2MultiChecker.JoinSplitedFiles.AnotherLocationPath = TextBox_Join_Path.Text
        ShowErrors(TextBox_Join_Path, CheckBox_Join_Path, True)
    End Sub

    ''' <summary>
    ''' Only sets the text box. Its TextChanged handler stores AnotherLocationPath and refreshes
    ''' ShowErrors.
    ''' </summary>
    Private Sub Button_Join_PathBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Join_PathBrowse.Click
        Dim Dialog As New FolderBrowserDialog
        With Dialog
            .ShowNewFolderButton = True
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = TextBox_Join_Path.Text
            .Description = "Select the new destination to extract the files"
            If Dialog.ShowDialog() = DialogResult.OK Then
                TextBox_Join_Path.Text = Dialog.SelectedPath
            End If
        End With
    End Sub

    ''' <summary>
    ''' CheckedChanged has already run, so Checked reflects the new state and only the turn-on case
    ''' asks for confirmation. No unchecks the box, which re-runs CheckedChanged to clear
    ''' ForceDeleteUnwanted and restore the black text.
    ''' </summary>
    Private Sub CheckBox_Delete_ForceUnwantedExtensions_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Delete_ForceUnwantedExtensions.Click
        If CheckBox_Delete_ForceUnwantedExtensions.Checked Then
            Dim ShowMeg As New StringBuilder
            ShowMeg.AppendLine("Enabling this option will remove all files that in the unwanted files extensions, and this will effects other par2\md5\sfv files.").AppendLine()
            ShowMeg.AppendLine("As an example: If you typed 'nfo' all files with .nfo extension will be deleted, so this option is useful if have only one par2\sfv\md5 in the source folder.").AppendLine()
            ShowMeg.AppendLine("So do you want to Enable this option?")

            Dim msgboxresult As DialogResult = MessageBox.Show(ShowMeg.ToString, "Warning!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            If msgboxresult = Windows.Forms.DialogResult.No Then
                CheckBox_Delete_ForceUnwantedExtensions.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Asks only when the option is being turned on. A No answer clears the box again.
    ''' </summary>
    Private Sub CheckBox_Delete_Permanently_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Delete_Permanently.Click
        If CheckBox_Delete_Permanently.Checked Then
            Dim ShowMeg As New StringBuilder
            ShowMeg.AppendLine("Enabling this option will completely delete files Permanently.").AppendLine()
            ShowMeg.AppendLine("So do you want to Enable this option?")

            Dim msgboxresult As DialogResult = MessageBox.Show(ShowMeg.ToString, "Warning!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            If msgboxresult = Windows.Forms.DialogResult.No Then
                CheckBox_Delete_Permanently.Checked = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same confirmation flow. Unchecking on No re-runs the CheckedChanged handler, which resets
    ''' DeleteAdditional and the text colour.
    ''' </summary>
    Private Sub CheckBox_Delete_AdditionalFiles_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Delete_AdditionalFiles.Click
        If CheckBox_Delete_AdditionalFiles.Checked Then
            Dim ShowMeg As New StringBuilder
            ShowMeg.AppendLine("Enabling this option will delete the additional files which can be from other files, as additional files may contains some data that can be used to repair the damaged file.").AppendLine()
            ShowMeg.AppendLine("So do you want to Enable this option?")

            Dim msgboxresult As DialogResult = MessageBox.Show(ShowMeg.ToString, "Warning!", MessageBoxButtons.YesNo, MessageBoxIcon.Exclamation)
            If msgboxresult = Windows.Forms.DialogResult.No Then
                CheckBox_Delete_AdditionalFiles.Checked = False
            End If
        End If
    End Sub

End Class
