Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Collections.ObjectModel
Imports Microsoft.VisualBasic.FileIO

Partial Public Class SettingsDialog
    Inherits System.Windows.Forms.Form

#Region "+ RAR Extraction Settings"

    ''' <summary>
    ''' Check for <code>CheckBox_RARExtraction_AppendFolderName</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_RARExtraction_AppendFolderName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_RARExtraction_AppendFolderName.CheckedChanged
        ' The three naming options behave like radio buttons. Checking one clears the other two,
        ' which raises their handlers and stores False for them. Unchecking leaves all three off.
        If CheckBox_RARExtraction_AppendFolderName.Checked Then
            CheckBox_RARExtraction_AppendAchiveName.Checked = False
            CheckBox_RARExtraction_JustAsIs.Checked = False
        End If
        Par2MultiChecker.RARAppendFoldername = CheckBox_RARExtraction_AppendFolderName.Checked
    End Sub

    ''' <summary>
    ''' Check for <code>CheckBox_RARExtraction_AppendAchiveName</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_RARExtraction_AppendAchiveName_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_RARExtraction_AppendAchiveName.CheckedChanged
        ' Same exclusion rule as the folder-name option.
        If CheckBox_RARExtraction_AppendAchiveName.Checked Then
            CheckBox_RARExtraction_AppendFolderName.Checked = False
            CheckBox_RARExtraction_JustAsIs.Checked = False
        End If
        Par2MultiChecker.RARAppendArchiveName = CheckBox_RARExtraction_AppendAchiveName.Checked
    End Sub

    ''' <summary>
    ''' Check for <code>CheckBox_RARExtraction_JustAsIs</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_RARExtraction_JustAsIs_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_RARExtraction_JustAsIs.CheckedChanged
        ' Same exclusion rule as the folder-name option.
        If CheckBox_RARExtraction_JustAsIs.Checked Then
            CheckBox_RARExtraction_AppendFolderName.Checked = False
            CheckBox_RARExtraction_AppendAchiveName.Checked = False
        End If
        Par2MultiChecker.RARJustAsIs = CheckBox_RARExtraction_JustAsIs.Checked
    End Sub

    ''' <summary>
    ''' Check for <code>CheckBox_RARExtraction_RenameExtractedFiles</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_RARExtraction_RenameExtractedFiles_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_RARExtraction_RenameExtractedFiles.CheckedChanged
        ' The unwanted characters are only editable and validated while renaming is on.
        TextBox_RARExtraction_UnwantedCharacters.Enabled = CheckBox_RARExtraction_RenameExtractedFiles.Checked
        Par2MultiChecker.RARRenameExtractedFiles = CheckBox_RARExtraction_RenameExtractedFiles.Checked
        ShowErrors(TextBox_RARExtraction_UnwantedCharacters, CheckBox_RARExtraction_RenameExtractedFiles)
    End Sub

    ''' <summary>
    ''' Check for <code>TextBox_RARExtraction_UnwantedCharacters</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub TextBox_RARExtraction_RenameExtractedFiles_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_RARExtraction_UnwantedCharacters.TextChanged
        Par2MultiChecker.RARRenameExtractedFilesCharacters = TextBox_RARExtraction_UnwantedCharacters.Text
        ShowErrors(TextBox_RARExtraction_UnwantedCharacters, CheckBox_RARExtraction_RenameExtractedFiles)
    End Sub

#End Region

#Region "+ Folder Settings"

    ''' <summary>
    ''' Check for <code>CheckBox_FolderSettings_Move</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_Folder_Move_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_FolderSettings_Move.CheckedChanged
        ' The path is stored together with the flag, so it is current even if the text box never
        ' changed.
        Par2MultiChecker.MoveFolderTo = CheckBox_FolderSettings_Move.Checked
        Par2MultiChecker.MoveFolderToPath = TextBox_FolderSettings_MovePath.Text

        Button_FolderSettings_BrowsePath.Enabled = CheckBox_FolderSettings_Move.Checked
        TextBox_FolderSettings_MovePath.Enabled = CheckBox_FolderSettings_Move.Checked

        ShowErrors(TextBox_FolderSettings_MovePath, CheckBox_FolderSettings_Move, True)
    End Sub

    ''' <summary>
    ''' Check for <code>TextBox_FolderSettings_MovePath</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub TextBox_Move_FolderPath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_FolderSettings_MovePath.TextChanged
        ' Setting Text here raises TextChanged again, and the nested call repeats the replacement
        ' until no double backslash is left after the first character. "C:\\Data" becomes
        ' "C:\Data"; three backslashes become two, then one; a network path keeps its leading "\\".
        TextBox_FolderSettings_MovePath.Text = Mid(TextBox_FolderSettings_MovePath.Text, 1, 1) & Mid(TextBox_FolderSettings_MovePath.Text, 2).Replace("\\", "\")
        Par2MultiChecker.MoveFolderToPath = TextBox_FolderSettings_MovePath.Text
        ShowErrors(TextBox_FolderSettings_MovePath, CheckBox_FolderSettings_Move, True)
    End Sub

    ''' <summary>
    ''' Check for <code>CheckBox_FolderSettings_RenameAddSize</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_Folder_RenameAndAddSize_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_FolderSettings_RenameAddSize.CheckedChanged
        Par2MultiChecker.FolderRename = CheckBox_FolderSettings_RenameAddSize.Checked
        CheckBox_FolderSettings_FixGroupNames.Enabled = CheckBox_FolderSettings_RenameAddSize.Checked
        ' Both sub-options are reset to unchecked on every toggle, when turning on as well as off.
        ' Their own handlers then store False.
        CheckBox_FolderSettings_FixGroupNames.Checked = False
        CheckBox_FolderSettings_UnwantedCharacters.Enabled = CheckBox_FolderSettings_RenameAddSize.Checked
        CheckBox_FolderSettings_UnwantedCharacters.Checked = False
    End Sub

    ''' <summary>
    ''' Check for <code>CheckBox_FolderSettings_UnwantedCharacters</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_Folder_AlsoRemoveCharacters_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_FolderSettings_UnwantedCharacters.CheckedChanged
        Par2MultiChecker.FolderRenameRemoveUnwantedCharacters = CheckBox_FolderSettings_UnwantedCharacters.Checked
        TextBox_FolderSettings_UnwantedCharacters.Enabled = CheckBox_FolderSettings_UnwantedCharacters.Checked
        ShowErrors(TextBox_FolderSettings_UnwantedCharacters, CheckBox_FolderSettings_UnwantedCharacters)
    End Sub

    ''' <summary>
    ''' Check for <code>CheckBox_FolderSettings_FixGroupNames</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_Folder_AlsoFixGroupNames_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_FolderSettings_FixGroupNames.CheckedChanged
        Par2MultiChecker.FolderRenameFixGroups = CheckBox_FolderSettings_FixGroupNames.Checked
    End Sub

#End Region

#Region "+ Update Information"

    ''' <summary>
    ''' Check for <code>Button_CheckForUpdates</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub Button_CheckForUpdates_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button_CheckForUpdates.Click
        ' The button text is the state. It becomes "Download updates" only in RunWorkerCompleted,
        ' and only when an update was found.
        If Button_CheckForUpdates.Text = "Check for updates" Then
            ' The button is disabled first so a second click cannot start the worker again;
            ' RunWorkerAsync throws if the worker is already busy.
            Button_CheckForUpdates.Enabled = False
            Button_CheckForUpdates.Text = "Checking for updates..."
            BackgroundWorker_Updates.RunWorkerAsync()
        ElseIf Button_CheckForUpdates.Text = "Download updates" Then
            Try
                Process.Start("https://downloads.example/par2multichecker/download/Par2MultiChecker_v" & AvailableVersion & "_UE_setup.rar")
            Catch ex As Exception
                MsgBox("Cannot open URL to download!" & vbNewLine & vbNewLine & _
                       "Please visit the site to download the new update.")
            Finally
                ' Finally closes the dialog whether or not the browser launch worked.
                Me.Close()
            End Try
        End If
    End Sub

#End Region

#Region "+ Check for Updates"

    ''' <summary>
    ''' Check for <code>BackgroundWorker_Updates</code> do work event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub BackgroundWorker_Updates_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker_Updates.DoWork
        Try
            Dim mywebclient As New WebClient
            mywebclient.Headers.Add("user-agent", _
                                    "Mozilla/4.0 (compatible; MSIE 6.0; " & _
                                    "Windows NT 5.2; .NET CLR 1.0.3705;)")
            Dim stream As Stream
            Dim sr As StreamReader

            Dim ReplyText As String

            stream = mywebclient.OpenRead(My.Settings.DownloadServer & "version.txt")
            sr = New StreamReader(stream)
            ReplyText = sr.ReadToEnd()
            ' Stored before the comparison, so the raw reply as received is what appears in the
            ' download link and the group text.
            AvailableVersion = ReplyText
            ' Only an exact text match counts as up to date. Any other reply, including one with a
            ' trailing newline or spaces, is treated as a new version.
            If ReplyText = "2.21" Then
                IsAvailable = False
            Else
                sr.Close()
                stream = mywebclient.OpenRead(My.Settings.DownloadServer & "versioninfo.txt")
                sr = New StreamReader(stream)
                ReplyText = sr.ReadToEnd()

                IsAvailable = True
                AvailableVersionInfo = ReplyText
            End If

            stream.Close()
            sr.Close()

        Catch ex As Exception
            ' On any failure the flags keep the values they had before, so the check is marked
            ' cancelled and RunWorkerCompleted does not report on them.
            MsgBox(ex.Message)
            e.Cancel = True
        End Try
    End Sub

    ''' <summary>
    ''' Check for <code>BackgroundWorker_Updates</code> run worker completed event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub BackgroundWorker_Updates_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_Updates.RunWorkerCompleted
        If e.Cancelled Then
            ' The check failed and its error was shown; the button is given back for another check.
            Button_CheckForUpdates.Text = "Check for updates"
            Button_CheckForUpdates.Enabled = True
            Exit Sub
        End If
        If IsAvailable = False Then
            ' On this path the button stays disabled with its checking text, so no second check
            ' can be started from it.
            GroupBox_Updates.Text = "Updates : No new updates were found."
            Exit Sub
        End If

        ' The button is re-enabled only here, now for the download action.
        Button_CheckForUpdates.Enabled = True
        GroupBox_Updates.Text = "Updates : Found v" & AvailableVersion
        Button_CheckForUpdates.Text = "Download updates"


        Dim MsgHeading, MsgText As String
        Dim dlgResult As DialogResult

        MsgHeading = "A new update is found: v" & AvailableVersion & vbNewLine & vbNewLine
        MsgText = MsgHeading & AvailableVersionInfo

        dlgResult = MessageBox.Show(MsgText & vbNewLine & vbNewLine & _
                                    "Do you want to download it?", _
                                    "New Update!", _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Information)

        If dlgResult = DialogResult.Yes Then
            Try
                Process.Start("https://downloads.example/par2multichecker/download/Par2MultiChecker_v" & AvailableVersion & "_UE_setup.rar")
            Catch ex As Exception
                MsgBox("Cannot open URL to download!" & vbNewLine & vbNewLine & _
                       "Please visit the site to download the new update.")
            Finally
                ' The dialog closes whether or not the browser launch worked; a "No" answer leaves
                ' it open.
                Me.Close()
            End Try

        End If

    End Sub

#End Region

#Region "+ Remove Unwanted Characters"

    ''' <summary>
    ''' Check for <code>Folder_RemovedCharacters</code> text chanegd event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub TextBox_Folder_RemoveCharacters_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_FolderSettings_UnwantedCharacters.TextChanged
        Par2MultiChecker.FolderRenameRemoveUnwantedCharactersList = TextBox_FolderSettings_UnwantedCharacters.Text
        ShowErrors(TextBox_FolderSettings_UnwantedCharacters, CheckBox_FolderSettings_UnwantedCharacters)
    End Sub

#End Region

#Region "+ Enable Smart Extractions"

    ''' <summary>
    ''' Check for <code>CheckBox_RARExtraction_EnableSmartExtractions</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_RARExtraction_EnableSmartExtractions_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_RARExtraction_EnableSmartExtractions.CheckedChanged
        Par2MultiChecker.RAREnableSmartExtractions = CheckBox_RARExtraction_EnableSmartExtractions.Checked
    End Sub

#End Region

#Region "+ Remember Form Size and Location"

    ''' <summary>
    ''' Check for <code>CheckBox_GUI_RememberFormSize</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_GUI_RememberFormSize_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_GUI_RememberSizeLocation.CheckedChanged
        Par2MultiChecker.MainRememberFormSize = CheckBox_GUI_RememberSizeLocation.Checked
    End Sub

#End Region

#Region "+ Play Beep Sound"

    ''' <summary>
    ''' Check for <code>CheckBox_GUI_FlashPlayBeepSound</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_GUI_PlayBeepSound_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_GUI_FlashPlayBeepSound.CheckedChanged
        Par2MultiChecker.MainPlayBeepSound = CheckBox_GUI_FlashPlayBeepSound.Checked
    End Sub

#End Region

    'CHECKS

#Region "+ Monitor Path"

    ''' <summary>
    ''' Check for <code>CheckBox_Monitor_SearchPath</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_Monitor_CheckForFilesInThisPath_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_Monitor_SearchPath.CheckedChanged
        Par2MultiChecker.MonitorPath = CheckBox_Monitor_SearchPath.Checked
        TextBox_Monitor_Path.Enabled = CheckBox_Monitor_SearchPath.Checked
        Button_Monitor_BrowsePath.Enabled = CheckBox_Monitor_SearchPath.Checked
        NumericUpDown_Monitor_PathMinutes.Enabled = CheckBox_Monitor_SearchPath.Checked
        ' Minutes are converted to milliseconds, so 5 becomes 300000. Timer.Interval rejects
        ' values below 1, so a value of zero minutes throws here. The interval is set before
        ' enabling so the first tick uses the current value.
        Timer_MonitorPath.Interval = NumericUpDown_Monitor_PathMinutes.Value * 60000
        Timer_MonitorPath.Enabled = CheckBox_Monitor_SearchPath.Checked

        ShowErrors(TextBox_Monitor_Path, CheckBox_Monitor_SearchPath)
    End Sub

    ''' <summary>
    ''' Check for <code>Button_Monitor_BrowsePath</code> click event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub Button_Monitor_BrowsePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Monitor_BrowsePath.Click
        Dim fbdNewFolder As FolderBrowserDialog = New FolderBrowserDialog()
        With fbdNewFolder
            .ShowNewFolderButton = True
            .RootFolder = Environment.SpecialFolder.Desktop
            ' Seeded with the current text so the dialog opens at the configured folder where it
            ' can.
            .SelectedPath = TextBox_Monitor_Path.Text
            .Description = "Select location that contains files"
            If .ShowDialog() = DialogResult.OK Then
                ' The chosen path goes through the text box, so its TextChanged handler stores and
                ' validates it.
                TextBox_Monitor_Path.Text = .SelectedPath
            End If
        End With
    End Sub

    ''' <summary>
    ''' Check for <code>TextBox_Monitor_Path</code> text changed event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub TextBox_Monitor_SearchPath_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_Monitor_Path.TextChanged
        ' The same re-entrant collapsing of double backslashes as for the move path.
        TextBox_Monitor_Path.Text = Mid(TextBox_Monitor_Path.Text, 1, 1) & Mid(TextBox_Monitor_Path.Text, 2).Replace("\\", "\")
        Par2MultiChecker.MonitorFolderPath = TextBox_Monitor_Path.Text

        ShowErrors(TextBox_Monitor_Path, CheckBox_Monitor_SearchPath, True)
        ' The result decides whether the timer follows the checkbox. On an error the timer keeps
        ' its previous state.
        If ShowErrors(TextBox_Monitor_Path, CheckBox_Monitor_SearchPath, True) = False Then
            Timer_MonitorPath.Enabled = CheckBox_Monitor_SearchPath.Checked
        End If
    End Sub


    ''' <summary>
    ''' Show errors.
    ''' </summary>
    ''' <param name="TextBoxControl">
    ''' The textbox control.
    ''' </param>
    ''' <param name="CheckBoxRadioButtonControl">
    ''' The checkbox or radiobutton.
    ''' </param>
    ''' <param name="CheckPath">
    ''' Optional. True to check if the <see cref="SettingsDialog.TextBoxControl"/> has a valid path.
    ''' </param>
    ''' <returns>
    ''' True if an error is available;
    ''' otherwise, False.
    ''' </returns>
    Function ShowErrors(ByVal TextBoxControl As System.Windows.Forms.Control, _
                        ByVal CheckBoxRadioButtonControl As System.Windows.Forms.Control, Optional CheckPath As Boolean = False) As Boolean
        Dim OptionChecked As Boolean = False

        ' Fresh unchecked controls are used when the argument is of the other type. A control that
        ' is neither a CheckBox nor a RadioButton therefore reads as unchecked, and all errors are
        ' cleared.
        Dim MyCheckBox As New CheckBox
        Dim MyRadioButton As New RadioButton
        If TypeOf CheckBoxRadioButtonControl Is CheckBox Then MyCheckBox = CheckBoxRadioButtonControl
        If TypeOf CheckBoxRadioButtonControl Is RadioButton Then MyRadioButton = CheckBoxRadioButtonControl
        If MyCheckBox.Checked Then
            OptionChecked = True
        ElseIf MyRadioButton.Checked Then
            OptionChecked = True
        End If


        If OptionChecked = True Then
            If String.IsNullOrEmpty(TextBoxControl.Text) Or String.IsNullOrWhiteSpace(TextBoxControl.Text) Then
                ErrorAvailable = True
                ErrorProvider1.SetIconPadding(TextBoxControl, 1)
                ErrorProvider1.SetError(TextBoxControl, "Field cannot be empty!")
                Button_OK.Enabled = False
            Else
                ErrorAvailable = False
                ' Only this control's icon is removed; errors shown on other fields stay.
                ErrorProvider1.SetError(TextBoxControl, "")
                Button_OK.Enabled = True
            End If

            If CheckPath = True Then
                ' This runs after the empty check and overwrites its message. An empty path also
                ' fails Directory.Exists, so the folder message is the one shown.
                If IO.Directory.Exists(TextBoxControl.Text) = False Then
                    ErrorAvailable = True
                    ErrorProvider1.SetIconPadding(TextBoxControl, 1)
                    ErrorProvider1.SetError(TextBoxControl, "Folder path is not exist!")
                    Button_OK.Enabled = False
                End If

                ' A trailing dot is rejected on its own, whatever Directory.Exists returned.
                If TextBoxControl.Text.EndsWith(".") Then
                    ErrorAvailable = True

                    ErrorProvider1.SetIconPadding(TextBoxControl, 1)
                    ErrorProvider1.SetError(TextBoxControl, "Folder path is not exist!")
                    Button_OK.Enabled = False
                End If
            End If

        Else
            Button_OK.Enabled = True
            ErrorAvailable = False
            ErrorProvider1.SetError(TextBoxControl, "")
        End If

        Return ErrorAvailable
    End Function

    ''' <summary>
    ''' Show errors.
    ''' </summary>
    ''' <param name="TextBoxControl">
    ''' The textbox control.
    ''' </param>
    ''' <param name="CheckBoxControl">
    ''' The checkbox control.
    ''' </param>
    ''' <param name="CheckPath">
    ''' Optional. True to check if the <see cref="SettingsDialog.TextBoxControl"/> has a valid path.
    ''' </param>
    ''' <returns>
    ''' True if an error is available;
    ''' otherwise, False.
    ''' </returns>
    Function ShowClosingErrors(ByVal TextBoxControl As System.Windows.Forms.Control, _
                         ByVal CheckBoxControl As CheckBox, Optional CheckPath As Boolean = False) As Boolean
        ' Unchecked options are skipped entirely and leave any existing error icons as they are.
        If CheckBoxControl.Checked Then
            If String.IsNullOrEmpty(TextBoxControl.Text) Or String.IsNullOrWhiteSpace(TextBoxControl.Text) Then
                ErrorAvailable = True
                ErrorProvider1.SetIconPadding(TextBoxControl, 1)
                ErrorProvider1.SetError(TextBoxControl, "Field cannot be empty!")
                Button_OK.Enabled = False
            End If

            If CheckPath = True Then
                If IO.Directory.Exists(TextBoxControl.Text) = False Then
                    ErrorAvailable = True
                    ErrorProvider1.SetIconPadding(TextBoxControl, 1)
                    ErrorProvider1.SetError(TextBoxControl, "Folder path is not exist!")
                    Button_OK.Enabled = False
                End If

                If TextBoxControl.Text.EndsWith(".") Then
                    ErrorAvailable = True

                    ErrorProvider1.SetIconPadding(TextBoxControl, 1)
                    ErrorProvider1.SetError(TextBoxControl, "Folder path is not exist!")
                    Button_OK.Enabled = False
                End If
            End If
        End If

        ' ShowClosingErrors only ever sets ErrorAvailable and never clears it, so the field and the
        ' result stay true if any earlier ShowClosingErrors check in the same close failed.
        Return ErrorAvailable
    End Function

    ''' <summary>
    ''' Check for <code>Timer_MonitorPath</code> tick event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub Timer_MonitorPath_Tick(sender As Object, e As EventArgs) Handles Timer_MonitorPath.Tick
        ' Any failing statement is skipped and the tick goes on with the next line. This covers a
        ' missing monitor path.
        On Error Resume Next
        ' Scanning is skipped while the drag-drop or the subfolder worker is busy, so a tick never
        ' clears the lists that worker is using.
        If Not Par2MultiChecker.Par2BackgroundWorkerDragDrop.IsBusy = True AndAlso Not Par2MultiChecker.BackgroundWorker_SubFolders.IsBusy Then
            If Par2MultiChecker.NotifyIcon1.Visible = True Then
                Par2MultiChecker.NotifyIcon1.ShowBalloonTip(10, "Par2MultiChecker", _
                                     "Searching for new files to be added...", _
                                     ToolTipIcon.Info)
            End If

            ' All three input lists are cleared on every tick, so each scan starts from only what
            ' the folder holds now.
            Par2MultiChecker.SubFoldersListBox.Items.Clear()
            Par2MultiChecker.ListBoxDropped.Items.Clear()
            Par2MultiChecker.ListBoxPar2Draged.Items.Clear()

            ' Without subfolders, the scan covers the top level and one level of child folders.
            ' Deeper folders are not reached.
            If Par2MultiChecker.IncludeSubFolders = False Then
                Dim ListOfFiles As ReadOnlyCollection(Of String) = _
                                                    My.Computer.FileSystem.GetFiles(TextBox_Monitor_Path.Text, FileIO.SearchOption.SearchTopLevelOnly, "*.*")

                For Each _file In ListOfFiles
                    If My.Computer.FileSystem.FileExists(_file) Then
                        ' ToLower makes the extension test case-insensitive, so ".PAR2" also
                        ' matches.
                        If _file.ToLower.EndsWith(".par2") Or _file.ToLower.EndsWith(".sfv") Or _file.ToLower.EndsWith(".md5") Then
                            Par2MultiChecker.ListBoxDropped.Items.Add(_file)
                        End If
                    End If
                Next

                If My.Computer.FileSystem.DirectoryExists(TextBox_Monitor_Path.Text) Then
                    Dim DirInfo As New DirectoryInfo(TextBox_Monitor_Path.Text)
                    For Each _DI As DirectoryInfo In DirInfo.GetDirectories()
                        Dim ListOfFilesInFolders As ReadOnlyCollection(Of String) = _
                                                        My.Computer.FileSystem.GetFiles(_DI.FullName, _
                                                                                        FileIO.SearchOption.SearchTopLevelOnly, "*.*")
                        For Each _file In ListOfFilesInFolders
                            If _file.ToLower.EndsWith(".par2") Or _file.ToLower.EndsWith(".sfv") Or _file.ToLower.EndsWith(".md5") Then
                                Par2MultiChecker.ListBoxDropped.Items.Add(_file)
                            End If
                        Next
                    Next
                End If

                Par2MultiChecker.DragDropFiles()
            Else
                ' With subfolders, every file at any depth is handed over, with no extension
                ' filter applied here.
                Dim ListOfFiles As ReadOnlyCollection(Of String) = _
                                                    My.Computer.FileSystem.GetFiles(TextBox_Monitor_Path.Text, FileIO.SearchOption.SearchAllSubDirectories, "*.*")

                For Each _file In ListOfFiles
                    Par2MultiChecker.SubFoldersListBox.Items.Add(_file)
                Next

                Par2MultiChecker.BackgroundWorker_SubFolders.RunWorkerAsync()
            End If

            ' In the subfolder branch the worker has not finished yet; its RunWorkerCompleted shows
            ' this message itself.
            If Par2MultiChecker.IncludeSubFolders = False AndAlso Par2MultiChecker.Par2ListView.Items.Count = 0 Then
                Par2MultiChecker.Label_Status.Text = "Nothing Found!"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Check for <code>NumericUpDown_Monitor_PathMinutes</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub NumericUpDown_Monitor_PathMinutes_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown_Monitor_PathMinutes.ValueChanged
        Par2MultiChecker.MonitorPathTime = NumericUpDown_Monitor_PathMinutes.Value
        ' Same conversion as when monitoring is switched on: 2 minutes gives 120000 ms.
        Timer_MonitorPath.Interval = NumericUpDown_Monitor_PathMinutes.Value * 60000
    End Sub

#End Region

#Region "+ Drag N' Drop... Subfolders"

    ''' <summary>
    ''' Check for <code>CheckBox_GUI_DragDropSubs</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_GUI_EnableDropSubFiles_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_GUI_DragDropSubs.CheckedChanged
        Par2MultiChecker.MainDropSubFiles = CheckBox_GUI_DragDropSubs.Checked
    End Sub

#End Region

#Region "+ Errors on Form Closing"

    Private Sub Par2MultiCheckerSettingsDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ErrorAvailable = False
        ShowClosingErrors(TextBox_Delete_UnwantedExtensions, CheckBox_Delete_UnwantedExtensions, False)
        ShowClosingErrors(TextBox_Monitor_Path, CheckBox_Monitor_SearchPath, True)

        ShowClosingErrors(TextBox_RARExtraction_Contains, CheckBox_RARExtraction_AutoExtract, False)
        ShowClosingErrors(TextBox_RARExtraction_Path, CheckBox_RARExtraction_AnotherPath, True)
        ShowClosingErrors(TextBox_RARExtraction_UnwantedCharacters, CheckBox_RARExtraction_RenameExtractedFiles, False)

        ShowClosingErrors(TextBox_FolderSettings_MovePath, CheckBox_FolderSettings_Move, True)
        ShowClosingErrors(TextBox_FolderSettings_UnwantedCharacters, CheckBox_FolderSettings_UnwantedCharacters, False)

        ' The flag is reset above, so it holds only what the ShowClosingErrors calls found now.
        If ErrorAvailable = True Then e.Cancel = True
        If EmptyValue = True Then
            Label_Errors.Visible = True
            e.Cancel = True
        End If


        ' This runs even when closing was cancelled above, so the main window's group list is
        ' refreshed on every close attempt. It replaces the list rather than merging into it.
        Par2MultiChecker.FolderRenamingListbox.Items.Clear()
        For Each group As String In ComboBox_FolderSettings_FixGroupNames.Items
            Par2MultiChecker.FolderRenamingListbox.Items.Add(group)
        Next
    End Sub

#End Region

#Region "+ Drag N' Drop SFV/MD5 Files"

    ''' <summary>
    ''' Check for <code>CheckBox_GUI_DragDropSFVMD5</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_GUI_EnableDropSFVMD5files_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_GUI_DragDropSFVMD5.CheckedChanged
        Par2MultiChecker.MainDropSFVMD5Files = CheckBox_GUI_DragDropSFVMD5.Checked
    End Sub

#End Region

#Region "+ Recommended Settings"

    ''' <summary>
    ''' Sets the recommended settings.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub Button_UseRecommendedSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_UseRecommendedSettings.Click
        ' Each assignment below raises its control's handler, which writes to the main window. A
        ' failing one is skipped so the rest still apply; SelectedIndex 0 fails on an empty combo
        ' box.
        On Error Resume Next

        Me.CheckBox_GUI_DragDropAll.Checked = False
        Me.CheckBox_GUI_DragDropSubs.Checked = False
        Me.CheckBox_GUI_DragDropSFVMD5.Checked = True
        CheckBox_IncludeFilesInSubFolders.Checked = False

        CheckBox_GUI_ShowDetails.Checked = True
        CheckBox_GUI_ExpandScrollDetails.Checked = True
        CheckBox_GUI_CollapseDetails.Checked = True
        CheckBox_GUI_PushStart.Checked = True
        CheckBox_GUI_ShowOnTop.Checked = False
        CheckBox_GUI_RememberSizeLocation.Checked = False
        CheckBox_GUI_FlashPlayBeepSound.Checked = True

        CheckBox_GUI_ShowDoneDialog.Checked = False
        CheckBox_GUI_StoreHashInAppData.Checked = True

        CheckBox_GUI_SnapToScreenBorder.Checked = False
        CheckBox_GUI_Use2Process.Checked = True

        ComboBox_VerificationLevel.SelectedIndex = 0
        ComboBox_PAR2Operation.SelectedIndex = 0
    End Sub

#End Region

#Region "+ Snap to Desktop Screen"

    ''' <summary>
    ''' Check for <code>CheckBox_GUI_SnapToScreenBorder</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_SnapToDesktopScreen_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_GUI_SnapToScreenBorder.CheckedChanged
        Par2MultiChecker.SnapToDesktopScreen = CheckBox_GUI_SnapToScreenBorder.Checked
    End Sub

#End Region

#Region "+ Use 2 Process"

    ''' <summary>
    ''' Check for <code>CheckBox_GUI_Use2Process</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_GUI_Use2Process_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_GUI_Use2Process.CheckedChanged
        Par2MultiChecker.Use2Process = CheckBox_GUI_Use2Process.Checked
    End Sub

#End Region

#Region "+ Save Log"

    ''' <summary>
    ''' Convert a normal <code>string</code> into <code>hex-decimal</code>.
    ''' </summary>
    ''' <param name="input">
    ''' The source string.
    ''' </param>
    ''' <param name="encoding">
    ''' Type of encoding.
    ''' </param>
    ''' <returns>
    ''' <code>Hex-decimal</code> value of the converted <see cref="SettingsDialog.ConvertStringToHex">input</see> <see cref="T:System.String">string</see>.
    ''' </returns>
    Public Shared Function ConvertStringToHex(ByVal input As String, _
                                       ByVal encoding As System.Text.Encoding) As String

        ' The byte count depends on the encoding; Encoding.Default uses the system ANSI code page.
        ' Each byte becomes two uppercase hex digits, so "Hi" gives "4869". Empty input returns an
        ' empty string.
        Dim bytes = encoding.GetBytes(input)
        Dim hexNumber = New StringBuilder(bytes.Length * 2)
        For Each b As Byte In bytes
            hexNumber.AppendFormat("{0:X2}", b)
        Next
        Return hexNumber.ToString()

    End Function

    ''' <summary>
    ''' Check for <code>Button_SaveLog_Click</code> click event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub Button_SaveLog_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_SaveLog.Click
        Try
            Dim HexValues As String
            Dim LogValues As String = ""
            ' Each logger entry becomes one line, in list order.
            For i2 As Integer = 0 To Par2MultiChecker.ListBoxLogger.Items.Count - 1
                LogValues = LogValues & Par2MultiChecker.ListBoxLogger.Items(i2).ToString & vbNewLine
            Next

            Dim HDDSerialNO As String = ""
            Try
                For i As Integer = 0 To Par2MultiChecker.HDDDrives.Items.Count - 1
                    Dim sysDir As String = Environment.GetFolderPath(Environment.SpecialFolder.Windows)
                    ' A root such as "C:\" becomes "c:", so any drive entry containing that text
                    ' counts as the system drive.
                    If Par2MultiChecker.HDDDrives.Items(i).ToString.ToLower.Contains(Path.GetPathRoot(sysDir).Replace("\", "").ToLower) Then
                        Try
                            ' This assignment replaces everything appended so far, so serials of
                            ' drives listed before the system drive are dropped. With drives D, C,
                            ' E and C as system drive, the text is "<hex of C> - hex of E - ".
                            HDDSerialNO = "<" & ConvertStringToHex(HDiskInfo.GetSerialNumber(i), System.Text.Encoding.Default) & "> - "
                        Catch ex2 As Exception
                        End Try
                    Else
                        Try
                            HDDSerialNO = HDDSerialNO & ConvertStringToHex(HDiskInfo.GetSerialNumber(i), System.Text.Encoding.Default) & " - "
                        Catch ex2 As Exception
                        End Try
                    End If
                Next
            Catch ex As Exception
            End Try

            Dim FileSaveLocation As String

            ' The drive serial text follows the log after a blank line.
            LogValues = LogValues & vbNewLine & HDDSerialNO & vbNewLine

            'Converting the normal string into a hex decimal string
            HexValues = (ConvertStringToHex(LogValues.ToString, Encoding.Default))
            ' Each later pass turns every hex digit into two more, so one log byte ends as eight
            ' characters: "A" becomes "41", then "3431", then "33343331".
            HexValues = (ConvertStringToHex(HexValues, Encoding.Default))
            HexValues = (ConvertStringToHex(HexValues, Encoding.Default))

            FileSaveLocation = Par2MultiChecker.StoreSettingsPath

            '#############SAVING FILE############

            Dim saveFileDialog1 As New SaveFileDialog

            With saveFileDialog1
                .FileName = "Par2MultiChecker.log"
                .Filter = "Log File|*.log"
                .InitialDirectory = My.Computer.FileSystem.SpecialDirectories.Desktop
                .RestoreDirectory = True

                If .ShowDialog() = DialogResult.OK Then
                    ' False overwrites an existing file rather than appending to it.
                    My.Computer.FileSystem.WriteAllText(.FileName, HexValues, False)
                    MsgBox("Log file is saved to: " & .FileName, MsgBoxStyle.Information, "Saved OK")
                End If
            End With
            ' The dialog closes even when the save was cancelled.
            Me.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

#End Region

#Region "+ Include Files in Sub-folders"

    ''' <summary>
    ''' Check for <code>CheckBox_IncludeFilesInSubFolders</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_IncludeFilesInSubFolders_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_IncludeFilesInSubFolders.CheckedChanged
        Par2MultiChecker.IncludeSubFolders = CheckBox_IncludeFilesInSubFolders.Checked
    End Sub

#End Region

#Region "+ Delete ZIP files"

    ''' <summary>
    ''' Check for <code>CheckBox_Delete_ZIPFiles</code> change event.
    ''' </summary>
    ''' <param name="sender">
    ''' The object which raised the event.
    ''' </param>
    ''' <param name="e">
    ''' The event data.
    ''' </param>
    Private Sub CheckBox_Delete_ZIPFiles_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox_Delete_ZIPFiles.CheckedChanged
        Par2MultiChecker.DeleteZip = CheckBox_Delete_ZIPFiles.Checked
    End Sub

#End Region

End Class
