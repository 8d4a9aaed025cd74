' Saves every option shown in the settings dialog to the file at
' Par2MultiChecker.StoreSettingsPath and, when OK is clicked, pushes part of them into
' Par2MultiChecker and checks them. Button_OK_Click first strips one trailing "|" from the list
' fields, then copies the monitor times and the path and list texts to Par2MultiChecker, then runs
' a series of checks that each set EmptyValue and write a message to Label_Errors. It then calls
' SaveAllSettings, which stores each control's state under a key equal to the control's Name,
' grouped into sections such as MainSettings or JoinSettings. The dialog closes only when no check
' failed; otherwise it stays open showing the last failing message.
Partial Public Class SettingsDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes one key per control: the key is the control's Name, the value is its Checked, Value
    ''' or Text, and the section is a fixed string. Because keys come from Name, renaming a control
    ''' in the designer writes under a new key and leaves the old one in the file. Button_OK_Click
    ''' calls this after trimming the list fields, so the trimmed text is what gets stored.
    ''' </summary>
    Friend Sub SaveAllSettings()
        ' With On Error Resume Next, a write that throws is skipped and the next line still runs,
        ' so one failing key does not stop the others, and no error reaches the caller.
        On Error Resume Next

        ' Check boxes are passed as their Boolean Checked value; how True or False becomes text in
        ' the file is decided by INIWrite_Ansi.
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", CheckBox_GUI_DragDropAll.Name, CheckBox_GUI_DragDropAll.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", CheckBox_GUI_ShowDetails.Name, CheckBox_GUI_ShowDetails.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", CheckBox_GUI_ExpandScrollDetails.Name, CheckBox_GUI_ExpandScrollDetails.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", CheckBox_GUI_CollapseDetails.Name, CheckBox_GUI_CollapseDetails.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", CheckBox_GUI_PushStart.Name, CheckBox_GUI_PushStart.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", CheckBox_GUI_ShowDoneDialog.Name, CheckBox_GUI_ShowDoneDialog.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", CheckBox_GUI_ShowOnTop.Name, CheckBox_GUI_ShowOnTop.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", CheckBox_GUI_DragDropSubs.Name, CheckBox_GUI_DragDropSubs.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", CheckBox_GUI_DragDropSFVMD5.Name, CheckBox_GUI_DragDropSFVMD5.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", CheckBox_GUI_SnapToScreenBorder.Name, CheckBox_GUI_SnapToScreenBorder.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", CheckBox_GUI_Use2Process.Name, CheckBox_GUI_Use2Process.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", CheckBox_GUI_RememberSizeLocation.Name, CheckBox_GUI_RememberSizeLocation.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", CheckBox_GUI_FlashPlayBeepSound.Name, CheckBox_GUI_FlashPlayBeepSound.Checked)
        ' This option goes to the Par2HashFiles section rather than MainSettings, so code reading
        ' it back has to look in that section.
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "Par2HashFiles", CheckBox_GUI_StoreHashInAppData.Name, CheckBox_GUI_StoreHashInAppData.Checked)

        ' NumericUpDown.Value is a Decimal and is handed over unchanged here, while
        ' Button_OK_Click converts the same value to Int32 before giving it to Par2MultiChecker.
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MonitorSettings", NumericUpDown_Monitor_ScanMinutes.Name, NumericUpDown_Monitor_ScanMinutes.Value)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MonitorSettings", NumericUpDown_Monitor_PathMinutes.Name, NumericUpDown_Monitor_PathMinutes.Value)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MonitorSettings", CheckBox_Monitor_PushStart.Name, CheckBox_Monitor_PushStart.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MonitorSettings", CheckBox_Monitor_SearchPath.Name, CheckBox_Monitor_SearchPath.Checked)
        ' Text boxes are stored as their raw Text, so an empty field is written as an empty value
        ' rather than being skipped.
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MonitorSettings", TextBox_Monitor_Path.Name, TextBox_Monitor_Path.Text)

        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "DeleteSettings", CheckBox_Delete_PAR2Files.Name, CheckBox_Delete_PAR2Files.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "DeleteSettings", CheckBox_Delete_PAR2VolFiles.Name, CheckBox_Delete_PAR2VolFiles.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "DeleteSettings", CheckBox_Delete_SplitedFiles.Name, CheckBox_Delete_SplitedFiles.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "DeleteSettings", CheckBox_Delete_RARArchives.Name, CheckBox_Delete_RARArchives.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "DeleteSettings", CheckBox_Delete_UnwantedExtensions.Name, CheckBox_Delete_UnwantedExtensions.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "DeleteSettings", CheckBox_Delete_AllFilesAfterUnRAR.Name, CheckBox_Delete_AllFilesAfterUnRAR.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "DeleteSettings", CheckBox_Delete_Permanently.Name, CheckBox_Delete_Permanently.Checked)

        ' This list text is saved after Button_OK_Click has removed one trailing "|" from it.
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "DeleteSettings", TextBox_Delete_UnwantedExtensions.Name, TextBox_Delete_UnwantedExtensions.Text)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "DeleteSettings", CheckBox_Delete_ForceUnwantedExtensions.Name, CheckBox_Delete_ForceUnwantedExtensions.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "DeleteSettings", CheckBox_Delete_ZIPFiles.Name, CheckBox_Delete_ZIPFiles.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "DeleteSettings", CheckBox_Delete_AdditionalFiles.Name, CheckBox_Delete_AdditionalFiles.Checked)

        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "FolderMoveSettings", CheckBox_FolderSettings_Move.Name, CheckBox_FolderSettings_Move.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "FolderMoveSettings", TextBox_FolderSettings_MovePath.Name, TextBox_FolderSettings_MovePath.Text)

        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "FolderRenameSettings", TextBox_FolderSettings_UnwantedCharacters.Name, TextBox_FolderSettings_UnwantedCharacters.Text)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "FolderRenameSettings", CheckBox_FolderSettings_RenameAddSize.Name, CheckBox_FolderSettings_RenameAddSize.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "FolderRenameSettings", CheckBox_FolderSettings_UnwantedCharacters.Name, CheckBox_FolderSettings_UnwantedCharacters.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "FolderRenameSettings", CheckBox_FolderSettings_FixGroupNames.Name, CheckBox_FolderSettings_FixGroupNames.Checked)

        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "RARExtractionSettings", TextBox_RARExtraction_Contains.Name, TextBox_RARExtraction_Contains.Text)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "RARExtractionSettings", TextBox_RARExtraction_Path.Name, TextBox_RARExtraction_Path.Text)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "RARExtractionSettings", TextBox_RARExtraction_UnwantedCharacters.Name, TextBox_RARExtraction_UnwantedCharacters.Text)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "RARExtractionSettings", CheckBox_RARExtraction_AutoExtract.Name, CheckBox_RARExtraction_AutoExtract.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "RARExtractionSettings", CheckBox_RARExtraction_SamePath.Name, CheckBox_RARExtraction_SamePath.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "RARExtractionSettings", CheckBox_RARExtraction_AnotherPath.Name, CheckBox_RARExtraction_AnotherPath.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "RARExtractionSettings", CheckBox_RARExtraction_AppendFolderName.Name, CheckBox_RARExtraction_AppendFolderName.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "RARExtractionSettings", CheckBox_RARExtraction_AppendAchiveName.Name, CheckBox_RARExtraction_AppendAchiveName.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "RARExtractionSettings", CheckBox_RARExtraction_JustAsIs.Name, CheckBox_RARExtraction_JustAsIs.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "RARExtractionSettings", CheckBox_RARExtraction_RenameExtractedFiles.Name, CheckBox_RARExtraction_RenameExtractedFiles.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "RARExtractionSettings", CheckBox_RARExtraction_EnableSmartExtractions.Name, CheckBox_RARExtraction_EnableSmartExtractions.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "RARExtractionSettings", TextBox_RARExtraction_RARPasswords.Name, TextBox_RARExtraction_RARPasswords.Text)

        ' Although it sits after the RAR keys, this option is written into MainSettings with the
        ' other general options.
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", CheckBox_IncludeFilesInSubFolders.Name, CheckBox_IncludeFilesInSubFolders.Checked)

        ' Each radio button is stored as its own Boolean key instead of one key naming the chosen
        ' option, so restoring the group means reading all of its keys.
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "ZIPExtractionSettings", RadioButton_Zip_None.Name, RadioButton_Zip_None.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "ZIPExtractionSettings", RadioButton_Zip_UnzipToSamePath.Name, RadioButton_Zip_UnzipToSamePath.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "ZIPExtractionSettings", RadioButton_Zip_UnzipToAnotherPath.Name, RadioButton_Zip_UnzipToAnotherPath.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "ZIPExtractionSettings", TextBox_Zip_UnzipPath.Name, TextBox_Zip_UnzipPath.Text)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "ZIPExtractionSettings", RadioButton_Zip_AppendFolder.Name, RadioButton_Zip_AppendFolder.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "ZIPExtractionSettings", RadioButton_Zip_AppendArchive.Name, RadioButton_Zip_AppendArchive.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "ZIPExtractionSettings", RadioButton_Zip_JustAsIs.Name, RadioButton_Zip_JustAsIs.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "ZIPExtractionSettings", CheckBox_Zip_SmartUnzip.Name, CheckBox_Zip_SmartUnzip.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "ZIPExtractionSettings", TextBox_Zip_PasswordList.Name, TextBox_Zip_PasswordList.Text)

        ' Combo boxes store their displayed Text rather than an index, so the saved value is the
        ' item string that was showing.
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", ComboBox_VerificationLevel.Name, ComboBox_VerificationLevel.Text)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", ComboBox_PAR2Operation.Name, ComboBox_PAR2Operation.Text)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "MainSettings", CheckBox_Updates_Automatically.Name, CheckBox_Updates_Automatically.Checked)

        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "JoinSettings", CheckBox_Join_All.Name, CheckBox_Join_All.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "JoinSettings", CheckBox_Join_Auto.Name, CheckBox_Join_Auto.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "JoinSettings", TextBox_Join_Contains.Name, TextBox_Join_Contains.Text)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "JoinSettings", CheckBox_Join_Path.Name, CheckBox_Join_Path.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "JoinSettings", TextBox_Join_Path.Name, TextBox_Join_Path.Text)
        ' The overwrite/rename/skip choice is saved like the ZIP options: one Boolean key per
        ' radio button.
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "JoinSettings", RadioButton_Join_OverwriteRename_Skip.Name, RadioButton_Join_OverwriteRename_Skip.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "JoinSettings", RadioButton_Join_OverwriteRename_Rename.Name, RadioButton_Join_OverwriteRename_Rename.Checked)
        INIClass.INIWrite_Ansi(Par2MultiChecker.StoreSettingsPath, "JoinSettings", RadioButton_Join_OverwriteRename_Overwrite.Name, RadioButton_Join_OverwriteRename_Overwrite.Checked)
    End Sub

    ''' <summary>
    ''' Runs in a fixed order: trim list fields, copy values to Par2MultiChecker, validate, save,
    ''' then close only if validation passed. Trimming first means both Par2MultiChecker and the
    ''' settings file receive the trimmed text.
    ''' </summary>
    Private Sub Button_OK_Click(sender As Object, e As System.EventArgs) Handles Button_OK.Click
        ' Only one trailing "|" is dropped: "rar|zip|" becomes "rar|zip", "rar|zip||" becomes
        ' "rar|zip|", and a lone "|" becomes an empty field. An empty field fails EndsWith, so
        ' Remove is never reached with length 0.
        If TextBox_Delete_UnwantedExtensions.Text.EndsWith("|") = True Then TextBox_Delete_UnwantedExtensions.Text = TextBox_Delete_UnwantedExtensions.Text.Remove(TextBox_Delete_UnwantedExtensions.Text.Length - 1)
        If TextBox_RARExtraction_Contains.Text.EndsWith("|") = True Then TextBox_RARExtraction_Contains.Text = TextBox_RARExtraction_Contains.Text.Remove(TextBox_RARExtraction_Contains.Text.Length - 1)
        If TextBox_RARExtraction_UnwantedCharacters.Text.EndsWith("|") = True Then TextBox_RARExtraction_UnwantedCharacters.Text = TextBox_RARExtraction_UnwantedCharacters.Text.Remove(TextBox_RARExtraction_UnwantedCharacters.Text.Length - 1)
        If TextBox_FolderSettings_UnwantedCharacters.Text.EndsWith("|") = True Then TextBox_FolderSettings_UnwantedCharacters.Text = TextBox_FolderSettings_UnwantedCharacters.Text.Remove(TextBox_FolderSettings_UnwantedCharacters.Text.Length - 1)
        If TextBox_RARExtraction_RARPasswords.Text.EndsWith("|") = True Then TextBox_RARExtraction_RARPasswords.Text = TextBox_RARExtraction_RARPasswords.Text.Remove(TextBox_RARExtraction_RARPasswords.Text.Length - 1)
        If TextBox_Zip_PasswordList.Text.EndsWith("|") = True Then TextBox_Zip_PasswordList.Text = TextBox_Zip_PasswordList.Text.Remove(TextBox_Zip_PasswordList.Text.Length - 1)
        If TextBox_Join_Contains.Text.EndsWith("|") = True Then TextBox_Join_Contains.Text = TextBox_Join_Contains.Text.Remove(TextBox_Join_Contains.Text.Length - 1)

        ' Convert.ToInt32 on a Decimal rounds to the nearest integer with ties going to the even
        ' number, so 2.5 becomes 2 and 3.5 becomes 4.
        Par2MultiChecker.MonitorPar2Time = Convert.ToInt32(NumericUpDown_Monitor_ScanMinutes.Value)
        Par2MultiChecker.MonitorPathTime = Convert.ToInt32(NumericUpDown_Monitor_PathMinutes.Value)
        Par2MultiChecker.MonitorFolderPath = TextBox_Monitor_Path.Text

        ' These copies happen before any check runs, so Par2MultiChecker holds the new texts even
        ' when a check fails and the dialog stays open.
        Par2MultiChecker.DeleteUnwantedExtentions = TextBox_Delete_UnwantedExtensions.Text
        Par2MultiChecker.RARAutoExtractNames = TextBox_RARExtraction_Contains.Text
        Par2MultiChecker.RARExtractToOtherLocationPath = TextBox_RARExtraction_Path.Text
        Par2MultiChecker.MoveFolderToPath = TextBox_FolderSettings_MovePath.Text
        Par2MultiChecker.FolderRenameRemoveUnwantedCharactersList = TextBox_FolderSettings_UnwantedCharacters.Text
        Par2MultiChecker.RARRenameExtractedFilesCharacters = TextBox_RARExtraction_UnwantedCharacters.Text
        Par2MultiChecker.RARPassList = TextBox_RARExtraction_RARPasswords.Text
        Par2MultiChecker.ZIPPassList = TextBox_Zip_PasswordList.Text
        ' TextBox_Zip_UnzipPath, TextBox_Join_Contains and the check boxes are not copied in this
        ' method; here they only reach the settings file through SaveAllSettings.
        Par2MultiChecker.JoinSplitedFiles.AnotherLocationPath = TextBox_Join_Path.Text

        ' EmptyValue and the label text are reset on every click, so a failure from an earlier
        ' click does not keep the dialog open once the fields are valid.
        EmptyValue = False
        Me.Label_Errors.Text = "..."

        ' A field counts as empty when it holds no text or only whitespace, e.g. "   ". Each
        ' failing check overwrites Label_Errors.Text, so when several checks fail only the last
        ' one's message shows, while EmptyValue stays True.
        If CheckBox_Delete_UnwantedExtensions.Checked = True AndAlso (String.IsNullOrWhiteSpace(TextBox_Delete_UnwantedExtensions.Text) = True Or String.IsNullOrEmpty(TextBox_Delete_UnwantedExtensions.Text) = True) Then
            Me.Label_Errors.Text = "Unwanted files field is Empty!"
            EmptyValue = True
            Me.Label_Errors.Visible = True
        End If

        ' Fails whenever the two path boxes have the same state, which covers both unchecked and
        ' both checked. With AutoExtract, SamePath and AnotherPath all checked, the user still
        ' sees "Extraction path is not checked!".
        If CheckBox_RARExtraction_AutoExtract.Checked = True AndAlso CheckBox_RARExtraction_SamePath.Checked = CheckBox_RARExtraction_AnotherPath.Checked Then
            Me.Label_Errors.Text = "Extraction path is not checked!"
            EmptyValue = True
            Me.Label_Errors.Visible = True
        End If

        If CheckBox_RARExtraction_AutoExtract.Checked = True AndAlso (String.IsNullOrWhiteSpace(TextBox_RARExtraction_Contains.Text) = True Or String.IsNullOrEmpty(TextBox_RARExtraction_Contains.Text) = True) Then
            Me.Label_Errors.Text = "Auto extraction name field is Empty!"
            EmptyValue = True
            Me.Label_Errors.Visible = True
        End If

        ' This check depends only on AnotherPath, not on AutoExtract, so a checked AnotherPath
        ' with an empty path fails even when auto extraction is off.
        If CheckBox_RARExtraction_AnotherPath.Checked = True AndAlso (String.IsNullOrWhiteSpace(TextBox_RARExtraction_Path.Text) = True Or String.IsNullOrEmpty(TextBox_RARExtraction_Path.Text) = True) Then
            Me.Label_Errors.Text = "Extraction path field is Empty!"
            EmptyValue = True
            Me.Label_Errors.Visible = True
        End If

        ' Also independent of AutoExtract: once either path box is checked, at least one of
        ' AppendFolderName, AppendAchiveName or JustAsIs has to be checked.
        If CheckBox_RARExtraction_SamePath.Checked = True Or CheckBox_RARExtraction_AnotherPath.Checked = True Then
            If CheckBox_RARExtraction_AppendFolderName.Checked = False AndAlso CheckBox_RARExtraction_AppendAchiveName.Checked = False AndAlso CheckBox_RARExtraction_JustAsIs.Checked = False Then
                Me.Label_Errors.Text = "RAR append settings is not checked!"
                EmptyValue = True
                Me.Label_Errors.Visible = True
            End If
        End If

        ' Move path and folder-rename checks follow the same pattern: the option's check box turns
        ' on the requirement that its text field is not blank.
        If CheckBox_FolderSettings_Move.Checked = True AndAlso (String.IsNullOrWhiteSpace(TextBox_FolderSettings_MovePath.Text) = True Or String.IsNullOrEmpty(TextBox_FolderSettings_MovePath.Text) = True) Then
            Me.Label_Errors.Text = "Move folder path field is Empty!"
            EmptyValue = True
            Me.Label_Errors.Visible = True
        End If

        If CheckBox_FolderSettings_UnwantedCharacters.Checked = True AndAlso (String.IsNullOrWhiteSpace(TextBox_FolderSettings_UnwantedCharacters.Text) = True Or String.IsNullOrEmpty(TextBox_FolderSettings_UnwantedCharacters.Text) = True) Then
            Me.Label_Errors.Text = "Remove unwanted characters field is Empty!"
            EmptyValue = True
            Me.Label_Errors.Visible = True
        End If

        If CheckBox_RARExtraction_RenameExtractedFiles.Checked = True AndAlso (String.IsNullOrWhiteSpace(TextBox_RARExtraction_UnwantedCharacters.Text) = True Or String.IsNullOrEmpty(TextBox_RARExtraction_UnwantedCharacters.Text) = True) Then
            Me.Label_Errors.Text = "RAR Remove unwanted characters field is Empty!"
            EmptyValue = True
            Me.Label_Errors.Visible = True
        End If

        ' Unlike the other checks, this one is driven by a radio button and trims spaces before
        ' testing, so a path of only spaces fails the same way an empty one does.
        If RadioButton_Zip_UnzipToAnotherPath.Checked = True Then
            If String.IsNullOrWhiteSpace(TextBox_Zip_UnzipPath.Text.Trim(" "c)) = True Then
                Me.Label_Errors.Text = "ZIP Extraction path field is not Valid!"
                EmptyValue = True
                Me.Label_Errors.Visible = True
            End If
        End If

        ' Last check in the sequence, so if it fails its message is the one left in Label_Errors.
        If CheckBox_Join_Auto.Checked = True AndAlso (String.IsNullOrWhiteSpace(TextBox_Join_Contains.Text) = True Or String.IsNullOrEmpty(TextBox_Join_Contains.Text) = True) Then
            Me.Label_Errors.Text = "Auto join field is Empty!"
            EmptyValue = True
            Me.Label_Errors.Visible = True
        End If

        ' SaveAllSettings runs whether or not a check failed, so the file is written even when the
        ' dialog stays open with an error showing.
        SaveAllSettings()

        ' The error label is hidden only on success, just before closing; on failure it stays
        ' visible with the last message.
        If EmptyValue = False Then
            Me.Label_Errors.Visible = False
            Me.Close()
        End If

        ' Runs on both paths, so focus returns to Par2MultiChecker whether the dialog closed or
        ' stayed open.
        Par2MultiChecker.Focus()
    End Sub

End Class
