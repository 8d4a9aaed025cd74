Partial Class SettingsDialog
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"

    Friend WithEvents TextBox_Zip_UnzipPath As System.Windows.Forms.TextBox
    Friend WithEvents CheckBox_Delete_ForceUnwantedExtensions As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox_ShellExtensions As System.Windows.Forms.GroupBox
    Friend WithEvents Button_UnRegisterShell As System.Windows.Forms.Button
    Friend WithEvents Button_RegisterShell As System.Windows.Forms.Button
    Friend WithEvents GroupBox_PAR2VerificationLevel As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox_VerificationLevel As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_Delete_AdditionalFiles As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox_PAR2Operation As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox_PAR2Operation As System.Windows.Forms.ComboBox
    Friend WithEvents CheckBox_Updates_Automatically As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox_RARExtraction_RARPasswords As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox_RARExtraction_RARPasswords As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox_Zip_PasswordList As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox_Zip_PasswordList As System.Windows.Forms.TextBox
    Friend WithEvents TabPage_Join As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox_Join As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox_Join_All As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox_Join_Auto As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox_Join_Contains As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox_Join_OverwriteRename As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_Join_OverwriteRename_Overwrite As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Join_OverwriteRename_Rename As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Join_OverwriteRename_Skip As System.Windows.Forms.RadioButton
    Friend WithEvents CheckBox_Join_Path As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox_Join_Path As System.Windows.Forms.TextBox
    Friend WithEvents Button_Join_PathBrowse As System.Windows.Forms.Button
#End Region

End Class
