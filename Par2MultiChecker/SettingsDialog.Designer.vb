Partial Class SettingsDialog
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SettingsDialog))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage_Main = New System.Windows.Forms.TabPage()
        Me.GroupBox_PAR2Operation = New System.Windows.Forms.GroupBox()
        Me.ComboBox_PAR2Operation = New System.Windows.Forms.ComboBox()
        Me.GroupBox_PAR2VerificationLevel = New System.Windows.Forms.GroupBox()
        Me.ComboBox_VerificationLevel = New System.Windows.Forms.ComboBox()
        Me.GroupBox_Monitor = New System.Windows.Forms.GroupBox()
        Me.Button_Monitor_BrowsePath = New System.Windows.Forms.Button()
        Me.TextBox_Monitor_Path = New System.Windows.Forms.TextBox()
        Me.CheckBox_Monitor_SearchPath = New System.Windows.Forms.CheckBox()
        Me.Label_Monitor_SearchMinutes = New System.Windows.Forms.Label()
        Me.NumericUpDown_Monitor_PathMinutes = New System.Windows.Forms.NumericUpDown()
        Me.CheckBox_Monitor_PushStart = New System.Windows.Forms.CheckBox()
        Me.Label_Monitor_PushMinutes = New System.Windows.Forms.Label()
        Me.NumericUpDown_Monitor_ScanMinutes = New System.Windows.Forms.NumericUpDown()
        Me.GroupBox_Delete = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Delete_AdditionalFiles = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Delete_ForceUnwantedExtensions = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Delete_ZIPFiles = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Delete_AllFilesAfterUnRAR = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Delete_Permanently = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Delete_UnwantedExtensions = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Delete_RARArchives = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Delete_SplitedFiles = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Delete_PAR2VolFiles = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Delete_PAR2Files = New System.Windows.Forms.CheckBox()
        Me.TextBox_Delete_UnwantedExtensions = New System.Windows.Forms.TextBox()
        Me.GroupBox_GUI = New System.Windows.Forms.GroupBox()
        Me.CheckBox_IncludeFilesInSubFolders = New System.Windows.Forms.CheckBox()
        Me.CheckBox_GUI_Use2Process = New System.Windows.Forms.CheckBox()
        Me.CheckBox_GUI_SnapToScreenBorder = New System.Windows.Forms.CheckBox()
        Me.Button_UseRecommendedSettings = New System.Windows.Forms.Button()
        Me.CheckBox_GUI_DragDropSFVMD5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox_GUI_DragDropSubs = New System.Windows.Forms.CheckBox()
        Me.CheckBox_GUI_StoreHashInAppData = New System.Windows.Forms.CheckBox()
        Me.CheckBox_GUI_FlashPlayBeepSound = New System.Windows.Forms.CheckBox()
        Me.CheckBox_GUI_RememberSizeLocation = New System.Windows.Forms.CheckBox()
        Me.CheckBox_GUI_CollapseDetails = New System.Windows.Forms.CheckBox()
        Me.CheckBox_GUI_ShowOnTop = New System.Windows.Forms.CheckBox()
        Me.CheckBox_GUI_ShowDoneDialog = New System.Windows.Forms.CheckBox()
        Me.CheckBox_GUI_PushStart = New System.Windows.Forms.CheckBox()
        Me.CheckBox_GUI_ExpandScrollDetails = New System.Windows.Forms.CheckBox()
        Me.CheckBox_GUI_ShowDetails = New System.Windows.Forms.CheckBox()
        Me.CheckBox_GUI_DragDropAll = New System.Windows.Forms.CheckBox()
        Me.TabPage_RARExtractionSettings = New System.Windows.Forms.TabPage()
        Me.GroupBox_RARExtraction_RARPasswords = New System.Windows.Forms.GroupBox()
        Me.TextBox_RARExtraction_RARPasswords = New System.Windows.Forms.TextBox()
        Me.GroupBox_SmartExtractions = New System.Windows.Forms.GroupBox()
        Me.CheckBox_RARExtraction_EnableSmartExtractions = New System.Windows.Forms.CheckBox()
        Me.GroupBox_RenameExtractedFiles = New System.Windows.Forms.GroupBox()
        Me.TextBox_RARExtraction_UnwantedCharacters = New System.Windows.Forms.TextBox()
        Me.CheckBox_RARExtraction_RenameExtractedFiles = New System.Windows.Forms.CheckBox()
        Me.GroupBox_AppendSettings = New System.Windows.Forms.GroupBox()
        Me.CheckBox_RARExtraction_JustAsIs = New System.Windows.Forms.CheckBox()
        Me.CheckBox_RARExtraction_AppendAchiveName = New System.Windows.Forms.CheckBox()
        Me.CheckBox_RARExtraction_AppendFolderName = New System.Windows.Forms.CheckBox()
        Me.GroupBox_RARExtractionSettings = New System.Windows.Forms.GroupBox()
        Me.CheckBox_RARExtraction_AnotherPath = New System.Windows.Forms.CheckBox()
        Me.CheckBox_RARExtraction_SamePath = New System.Windows.Forms.CheckBox()
        Me.CheckBox_RARExtraction_AutoExtract = New System.Windows.Forms.CheckBox()
        Me.Button_BrowseRARExtractionPath = New System.Windows.Forms.Button()
        Me.TextBox_RARExtraction_Path = New System.Windows.Forms.TextBox()
        Me.TextBox_RARExtraction_Contains = New System.Windows.Forms.TextBox()
        Me.TabPage_ZIPExtractionSettings = New System.Windows.Forms.TabPage()
        Me.GroupBox_Zip_PasswordList = New System.Windows.Forms.GroupBox()
        Me.TextBox_Zip_PasswordList = New System.Windows.Forms.TextBox()
        Me.GroupBox_Zip_SmartUnZip = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Zip_SmartUnzip = New System.Windows.Forms.CheckBox()
        Me.GroupBox_Zip_AppendSettings = New System.Windows.Forms.GroupBox()
        Me.RadioButton_Zip_AppendFolder = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Zip_JustAsIs = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Zip_AppendArchive = New System.Windows.Forms.RadioButton()
        Me.GroupBox_Zip_Settings = New System.Windows.Forms.GroupBox()
        Me.RadioButton_Zip_None = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Zip_UnzipToAnotherPath = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Zip_UnzipToSamePath = New System.Windows.Forms.RadioButton()
        Me.Button_Zip_UnzipPathBrowser = New System.Windows.Forms.Button()
        Me.TextBox_Zip_UnzipPath = New System.Windows.Forms.TextBox()
        Me.TabPage_Join = New System.Windows.Forms.TabPage()
        Me.GroupBox_Join_OverwriteRename = New System.Windows.Forms.GroupBox()
        Me.RadioButton_Join_OverwriteRename_Overwrite = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Join_OverwriteRename_Rename = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Join_OverwriteRename_Skip = New System.Windows.Forms.RadioButton()
        Me.GroupBox_Join = New System.Windows.Forms.GroupBox()
        Me.Button_Join_PathBrowse = New System.Windows.Forms.Button()
        Me.CheckBox_Join_Path = New System.Windows.Forms.CheckBox()
        Me.TextBox_Join_Path = New System.Windows.Forms.TextBox()
        Me.CheckBox_Join_All = New System.Windows.Forms.CheckBox()
        Me.CheckBox_Join_Auto = New System.Windows.Forms.CheckBox()
        Me.TextBox_Join_Contains = New System.Windows.Forms.TextBox()
        Me.TabPage_FolderSettings = New System.Windows.Forms.TabPage()
        Me.GroupBox_FolderRenameSettings = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Folder_RenameAndAddSizeDupe = New System.Windows.Forms.CheckBox()
        Me.CheckBox_FolderSettings_FixGroupNames = New System.Windows.Forms.CheckBox()
        Me.CheckBox_FolderSettings_UnwantedCharacters = New System.Windows.Forms.CheckBox()
        Me.CheckBox_FolderSettings_RenameAddSize = New System.Windows.Forms.CheckBox()
        Me.Button_FolderSettings_RemoveGroup = New System.Windows.Forms.Button()
        Me.Button_FolderSettings_AddGroup = New System.Windows.Forms.Button()
        Me.ComboBox_FolderSettings_FixGroupNames = New System.Windows.Forms.ComboBox()
        Me.TextBox_FolderSettings_UnwantedCharacters = New System.Windows.Forms.TextBox()
        Me.GroupBox_FolderMoveSettings = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Folder_MoveDupe = New System.Windows.Forms.CheckBox()
        Me.CheckBox_FolderSettings_Move = New System.Windows.Forms.CheckBox()
        Me.Button_FolderSettings_BrowsePath = New System.Windows.Forms.Button()
        Me.TextBox_FolderSettings_MovePath = New System.Windows.Forms.TextBox()
        Me.TabPage_Misc = New System.Windows.Forms.TabPage()
        Me.GroupBox_ShellExtensions = New System.Windows.Forms.GroupBox()
        Me.Button_UnRegisterShell = New System.Windows.Forms.Button()
        Me.Button_RegisterShell = New System.Windows.Forms.Button()
        Me.Label_MustAdmin = New System.Windows.Forms.Label()
        Me.GroupBox_Updates = New System.Windows.Forms.GroupBox()
        Me.CheckBox_Updates_Automatically = New System.Windows.Forms.CheckBox()
        Me.Button_CheckForUpdates = New System.Windows.Forms.Button()
        Me.GroupBox_AssociateFiles = New System.Windows.Forms.GroupBox()
        Me.Button_AssociateNo = New System.Windows.Forms.Button()
        Me.Button_AssociateYes = New System.Windows.Forms.Button()
        Me.TabPage_Logger = New System.Windows.Forms.TabPage()
        Me.ListBox1 = New System.Windows.Forms.ListBox()
        Me.Button_SaveLog = New System.Windows.Forms.Button()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Label_Errors = New System.Windows.Forms.Label()
        Me.BackgroundWorker_Updates = New System.ComponentModel.BackgroundWorker()
        Me.Timer_Monitor = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Timer_MonitorPath = New System.Windows.Forms.Timer(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage_Main.SuspendLayout()
        Me.GroupBox_PAR2Operation.SuspendLayout()
        Me.GroupBox_PAR2VerificationLevel.SuspendLayout()
        Me.GroupBox_Monitor.SuspendLayout()
        CType(Me.NumericUpDown_Monitor_PathMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_Monitor_ScanMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_Delete.SuspendLayout()
        Me.GroupBox_GUI.SuspendLayout()
        Me.TabPage_RARExtractionSettings.SuspendLayout()
        Me.GroupBox_RARExtraction_RARPasswords.SuspendLayout()
        Me.GroupBox_SmartExtractions.SuspendLayout()
        Me.GroupBox_RenameExtractedFiles.SuspendLayout()
        Me.GroupBox_AppendSettings.SuspendLayout()
        Me.GroupBox_RARExtractionSettings.SuspendLayout()
        Me.TabPage_ZIPExtractionSettings.SuspendLayout()
        Me.GroupBox_Zip_PasswordList.SuspendLayout()
        Me.GroupBox_Zip_SmartUnZip.SuspendLayout()
        Me.GroupBox_Zip_AppendSettings.SuspendLayout()
        Me.GroupBox_Zip_Settings.SuspendLayout()
        Me.TabPage_Join.SuspendLayout()
        Me.GroupBox_Join_OverwriteRename.SuspendLayout()
        Me.GroupBox_Join.SuspendLayout()
        Me.TabPage_FolderSettings.SuspendLayout()
        Me.GroupBox_FolderRenameSettings.SuspendLayout()
        Me.GroupBox_FolderMoveSettings.SuspendLayout()
        Me.TabPage_Misc.SuspendLayout()
        Me.GroupBox_ShellExtensions.SuspendLayout()
        Me.GroupBox_Updates.SuspendLayout()
        Me.GroupBox_AssociateFiles.SuspendLayout()
        Me.TabPage_Logger.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage_Main)
        Me.TabControl1.Controls.Add(Me.TabPage_RARExtractionSettings)
        Me.TabControl1.Controls.Add(Me.TabPage_ZIPExtractionSettings)
        Me.TabControl1.Controls.Add(Me.TabPage_Join)
        Me.TabControl1.Controls.Add(Me.TabPage_FolderSettings)
        Me.TabControl1.Controls.Add(Me.TabPage_Misc)
        Me.TabControl1.Controls.Add(Me.TabPage_Logger)
        Me.TabControl1.Location = New System.Drawing.Point(10, 10)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(709, 392)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage_Main
        '
        Me.TabPage_Main.AutoScrollMargin = New System.Drawing.Size(5, 5)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_PAR2Operation)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_PAR2VerificationLevel)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_Monitor)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_Delete)
        Me.TabPage_Main.Controls.Add(Me.GroupBox_GUI)
        Me.TabPage_Main.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Main.Name = "TabPage_Main"
        Me.TabPage_Main.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Main.Size = New System.Drawing.Size(701, 366)
        Me.TabPage_Main.TabIndex = 0
        Me.TabPage_Main.Text = "Main Settings"
        Me.TabPage_Main.UseVisualStyleBackColor = True
        '
        'GroupBox_PAR2Operation
        '
        Me.GroupBox_PAR2Operation.Controls.Add(Me.ComboBox_PAR2Operation)
        Me.GroupBox_PAR2Operation.Location = New System.Drawing.Point(461, 285)
        Me.GroupBox_PAR2Operation.Name = "GroupBox_PAR2Operation"
        Me.GroupBox_PAR2Operation.Padding = New System.Windows.Forms.Padding(8, 5, 8, 5)
        Me.GroupBox_PAR2Operation.Size = New System.Drawing.Size(234, 63)
        Me.GroupBox_PAR2Operation.TabIndex = 22
        Me.GroupBox_PAR2Operation.TabStop = False
        Me.GroupBox_PAR2Operation.Text = "PAR2 Operation"
        '
        'ComboBox_PAR2Operation
        '
        Me.ComboBox_PAR2Operation.BackColor = System.Drawing.Color.White
        Me.ComboBox_PAR2Operation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_PAR2Operation.ForeColor = System.Drawing.Color.Black
        Me.ComboBox_PAR2Operation.FormattingEnabled = True
        Me.ComboBox_PAR2Operation.Items.AddRange(New Object() {"Verify and Repair", "Just Verify"})
        Me.ComboBox_PAR2Operation.Location = New System.Drawing.Point(8, 28)
        Me.ComboBox_PAR2Operation.Name = "ComboBox_PAR2Operation"
        Me.ComboBox_PAR2Operation.Size = New System.Drawing.Size(216, 21)
        Me.ComboBox_PAR2Operation.TabIndex = 21
        '
        'GroupBox_PAR2VerificationLevel
        '
        Me.GroupBox_PAR2VerificationLevel.Controls.Add(Me.ComboBox_VerificationLevel)
        Me.GroupBox_PAR2VerificationLevel.Location = New System.Drawing.Point(283, 285)
        Me.GroupBox_PAR2VerificationLevel.Name = "GroupBox_PAR2VerificationLevel"
        Me.GroupBox_PAR2VerificationLevel.Padding = New System.Windows.Forms.Padding(8, 5, 8, 5)
        Me.GroupBox_PAR2VerificationLevel.Size = New System.Drawing.Size(171, 63)
        Me.GroupBox_PAR2VerificationLevel.TabIndex = 21
        Me.GroupBox_PAR2VerificationLevel.TabStop = False
        Me.GroupBox_PAR2VerificationLevel.Text = "PAR2 Verification Level"
        '
        'ComboBox_VerificationLevel
        '
        Me.ComboBox_VerificationLevel.BackColor = System.Drawing.Color.White
        Me.ComboBox_VerificationLevel.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_VerificationLevel.ForeColor = System.Drawing.Color.Black
        Me.ComboBox_VerificationLevel.FormattingEnabled = True
        Me.ComboBox_VerificationLevel.Items.AddRange(New Object() {"Default", "Simple", "Extra"})
        Me.ComboBox_VerificationLevel.Location = New System.Drawing.Point(8, 28)
        Me.ComboBox_VerificationLevel.Name = "ComboBox_VerificationLevel"
        Me.ComboBox_VerificationLevel.Size = New System.Drawing.Size(155, 21)
        Me.ComboBox_VerificationLevel.TabIndex = 21
        '
        'GroupBox_Monitor
        '
        Me.GroupBox_Monitor.Controls.Add(Me.Button_Monitor_BrowsePath)
        Me.GroupBox_Monitor.Controls.Add(Me.TextBox_Monitor_Path)
        Me.GroupBox_Monitor.Controls.Add(Me.CheckBox_Monitor_SearchPath)
        Me.GroupBox_Monitor.Controls.Add(Me.Label_Monitor_SearchMinutes)
        Me.GroupBox_Monitor.Controls.Add(Me.NumericUpDown_Monitor_PathMinutes)
        Me.GroupBox_Monitor.Controls.Add(Me.CheckBox_Monitor_PushStart)
        Me.GroupBox_Monitor.Controls.Add(Me.Label_Monitor_PushMinutes)
        Me.GroupBox_Monitor.Controls.Add(Me.NumericUpDown_Monitor_ScanMinutes)
        Me.GroupBox_Monitor.Location = New System.Drawing.Point(283, 175)
        Me.GroupBox_Monitor.Name = "GroupBox_Monitor"
        Me.GroupBox_Monitor.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox_Monitor.Size = New System.Drawing.Size(412, 104)
        Me.GroupBox_Monitor.TabIndex = 3
        Me.GroupBox_Monitor.TabStop = False
        Me.GroupBox_Monitor.Text = "Monitor"
        '
        'Button_Monitor_BrowsePath
        '
        Me.Button_Monitor_BrowsePath.Enabled = False
        Me.Button_Monitor_BrowsePath.Location = New System.Drawing.Point(353, 69)
        Me.Button_Monitor_BrowsePath.Name = "Button_Monitor_BrowsePath"
        Me.Button_Monitor_BrowsePath.Size = New System.Drawing.Size(34, 23)
        Me.Button_Monitor_BrowsePath.TabIndex = 20
        Me.Button_Monitor_BrowsePath.Text = "B"
        Me.ToolTip1.SetToolTip(Me.Button_Monitor_BrowsePath, "Browse for folder location")
        Me.Button_Monitor_BrowsePath.UseVisualStyleBackColor = True
        '
        'TextBox_Monitor_Path
        '
        Me.TextBox_Monitor_Path.Enabled = False
        Me.TextBox_Monitor_Path.ForeColor = System.Drawing.Color.Black
        Me.TextBox_Monitor_Path.Location = New System.Drawing.Point(8, 71)
        Me.TextBox_Monitor_Path.Name = "TextBox_Monitor_Path"
        Me.TextBox_Monitor_Path.Size = New System.Drawing.Size(327, 20)
        Me.TextBox_Monitor_Path.TabIndex = 19
        '
        'CheckBox_Monitor_SearchPath
        '
        Me.CheckBox_Monitor_SearchPath.AutoSize = True
        Me.CheckBox_Monitor_SearchPath.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Monitor_SearchPath.Location = New System.Drawing.Point(8, 43)
        Me.CheckBox_Monitor_SearchPath.Name = "CheckBox_Monitor_SearchPath"
        Me.CheckBox_Monitor_SearchPath.Size = New System.Drawing.Size(192, 17)
        Me.CheckBox_Monitor_SearchPath.TabIndex = 18
        Me.CheckBox_Monitor_SearchPath.TabStop = False
        Me.CheckBox_Monitor_SearchPath.Text = "Search for files in this path every :"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Monitor_SearchPath, "Check this box if you want to search for files in the selected folder each xx min" & _
                "utes and add it to the queue list.")
        Me.CheckBox_Monitor_SearchPath.UseVisualStyleBackColor = False
        '
        'Label_Monitor_SearchMinutes
        '
        Me.Label_Monitor_SearchMinutes.AutoSize = True
        Me.Label_Monitor_SearchMinutes.Location = New System.Drawing.Point(346, 47)
        Me.Label_Monitor_SearchMinutes.Name = "Label_Monitor_SearchMinutes"
        Me.Label_Monitor_SearchMinutes.Size = New System.Drawing.Size(44, 13)
        Me.Label_Monitor_SearchMinutes.TabIndex = 17
        Me.Label_Monitor_SearchMinutes.Text = "Minutes"
        '
        'NumericUpDown_Monitor_PathMinutes
        '
        Me.NumericUpDown_Monitor_PathMinutes.BackColor = System.Drawing.Color.White
        Me.NumericUpDown_Monitor_PathMinutes.Enabled = False
        Me.NumericUpDown_Monitor_PathMinutes.ForeColor = System.Drawing.Color.Maroon
        Me.NumericUpDown_Monitor_PathMinutes.Location = New System.Drawing.Point(288, 43)
        Me.NumericUpDown_Monitor_PathMinutes.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.NumericUpDown_Monitor_PathMinutes.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown_Monitor_PathMinutes.Name = "NumericUpDown_Monitor_PathMinutes"
        Me.NumericUpDown_Monitor_PathMinutes.Size = New System.Drawing.Size(47, 20)
        Me.NumericUpDown_Monitor_PathMinutes.TabIndex = 16
        Me.NumericUpDown_Monitor_PathMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown_Monitor_PathMinutes.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CheckBox_Monitor_PushStart
        '
        Me.CheckBox_Monitor_PushStart.AutoSize = True
        Me.CheckBox_Monitor_PushStart.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Monitor_PushStart.Location = New System.Drawing.Point(8, 23)
        Me.CheckBox_Monitor_PushStart.Name = "CheckBox_Monitor_PushStart"
        Me.CheckBox_Monitor_PushStart.Size = New System.Drawing.Size(186, 17)
        Me.CheckBox_Monitor_PushStart.TabIndex = 15
        Me.CheckBox_Monitor_PushStart.TabStop = False
        Me.CheckBox_Monitor_PushStart.Text = "Push start button to scan every :"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Monitor_PushStart, "Check this box if you want to auto verify files in the queue list each xx minutes"& _
                "")
        Me.CheckBox_Monitor_PushStart.UseVisualStyleBackColor = False
        '
        'Label_Monitor_PushMinutes
        '
        Me.Label_Monitor_PushMinutes.AutoSize = True
        Me.Label_Monitor_PushMinutes.Location = New System.Drawing.Point(346, 23)
        Me.Label_Monitor_PushMinutes.Name = "Label_Monitor_PushMinutes"
        Me.Label_Monitor_PushMinutes.Size = New System.Drawing.Size(44, 13)
        Me.Label_Monitor_PushMinutes.TabIndex = 2
        Me.Label_Monitor_PushMinutes.Text = "Minutes"
        '
        'NumericUpDown_Monitor_ScanMinutes
        '
        Me.NumericUpDown_Monitor_ScanMinutes.BackColor = System.Drawing.Color.White
        Me.NumericUpDown_Monitor_ScanMinutes.Enabled = False
        Me.NumericUpDown_Monitor_ScanMinutes.ForeColor = System.Drawing.Color.Maroon
        Me.NumericUpDown_Monitor_ScanMinutes.Location = New System.Drawing.Point(288, 20)
        Me.NumericUpDown_Monitor_ScanMinutes.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.NumericUpDown_Monitor_ScanMinutes.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown_Monitor_ScanMinutes.Name = "NumericUpDown_Monitor_ScanMinutes"
        Me.NumericUpDown_Monitor_ScanMinutes.Size = New System.Drawing.Size(47, 20)
        Me.NumericUpDown_Monitor_ScanMinutes.TabIndex = 1
        Me.NumericUpDown_Monitor_ScanMinutes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NumericUpDown_Monitor_ScanMinutes.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox_Delete
        '
        Me.GroupBox_Delete.Controls.Add(Me.CheckBox_Delete_AdditionalFiles)
        Me.GroupBox_Delete.Controls.Add(Me.CheckBox_Delete_ForceUnwantedExtensions)
        Me.GroupBox_Delete.Controls.Add(Me.CheckBox_Delete_ZIPFiles)
        Me.GroupBox_Delete.Controls.Add(Me.CheckBox_Delete_AllFilesAfterUnRAR)
        Me.GroupBox_Delete.Controls.Add(Me.CheckBox_Delete_Permanently)
        Me.GroupBox_Delete.Controls.Add(Me.CheckBox_Delete_UnwantedExtensions)
        Me.GroupBox_Delete.Controls.Add(Me.CheckBox_Delete_RARArchives)
        Me.GroupBox_Delete.Controls.Add(Me.CheckBox_Delete_SplitedFiles)
        Me.GroupBox_Delete.Controls.Add(Me.CheckBox_Delete_PAR2VolFiles)
        Me.GroupBox_Delete.Controls.Add(Me.CheckBox_Delete_PAR2Files)
        Me.GroupBox_Delete.Controls.Add(Me.TextBox_Delete_UnwantedExtensions)
        Me.GroupBox_Delete.Location = New System.Drawing.Point(283, 11)
        Me.GroupBox_Delete.Name = "GroupBox_Delete"
        Me.GroupBox_Delete.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox_Delete.Size = New System.Drawing.Size(412, 158)
        Me.GroupBox_Delete.TabIndex = 0
        Me.GroupBox_Delete.TabStop = False
        Me.GroupBox_Delete.Text = "Delete"
        '
        'CheckBox_Delete_AdditionalFiles
        '
        Me.CheckBox_Delete_AdditionalFiles.AutoSize = True
        Me.CheckBox_Delete_AdditionalFiles.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Delete_AdditionalFiles.Location = New System.Drawing.Point(174, 61)
        Me.CheckBox_Delete_AdditionalFiles.Name = "CheckBox_Delete_AdditionalFiles"
        Me.CheckBox_Delete_AdditionalFiles.Size = New System.Drawing.Size(95, 17)
        Me.CheckBox_Delete_AdditionalFiles.TabIndex = 18
        Me.CheckBox_Delete_AdditionalFiles.TabStop = False
        Me.CheckBox_Delete_AdditionalFiles.Text = "Additional files"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Delete_AdditionalFiles, "Check this box to delete the additonal files" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "when using extra verification level")
        Me.CheckBox_Delete_AdditionalFiles.UseVisualStyleBackColor = False
        '
        'CheckBox_Delete_ForceUnwantedExtensions
        '
        Me.CheckBox_Delete_ForceUnwantedExtensions.AutoSize = True
        Me.CheckBox_Delete_ForceUnwantedExtensions.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Delete_ForceUnwantedExtensions.Enabled = False
        Me.CheckBox_Delete_ForceUnwantedExtensions.Location = New System.Drawing.Point(174, 101)
        Me.CheckBox_Delete_ForceUnwantedExtensions.Name = "CheckBox_Delete_ForceUnwantedExtensions"
        Me.CheckBox_Delete_ForceUnwantedExtensions.Size = New System.Drawing.Size(201, 17)
        Me.CheckBox_Delete_ForceUnwantedExtensions.TabIndex = 17
        Me.CheckBox_Delete_ForceUnwantedExtensions.TabStop = False
        Me.CheckBox_Delete_ForceUnwantedExtensions.Text = "Force deleting Unwanted extensions"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Delete_ForceUnwantedExtensions, resources.GetString("CheckBox_Delete_ForceUnwantedExtensions.ToolTip"))
        Me.CheckBox_Delete_ForceUnwantedExtensions.UseVisualStyleBackColor = False
        '
        'CheckBox_Delete_ZIPFiles
        '
        Me.CheckBox_Delete_ZIPFiles.AutoSize = True
        Me.CheckBox_Delete_ZIPFiles.Location = New System.Drawing.Point(174, 21)
        Me.CheckBox_Delete_ZIPFiles.Name = "CheckBox_Delete_ZIPFiles"
        Me.CheckBox_Delete_ZIPFiles.Size = New System.Drawing.Size(85, 17)
        Me.CheckBox_Delete_ZIPFiles.TabIndex = 16
        Me.CheckBox_Delete_ZIPFiles.Text = "ZIP archives"
        Me.CheckBox_Delete_ZIPFiles.UseVisualStyleBackColor = True
        '
        'CheckBox_Delete_AllFilesAfterUnRAR
        '
        Me.CheckBox_Delete_AllFilesAfterUnRAR.AutoSize = True
        Me.CheckBox_Delete_AllFilesAfterUnRAR.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Delete_AllFilesAfterUnRAR.Location = New System.Drawing.Point(174, 41)
        Me.CheckBox_Delete_AllFilesAfterUnRAR.Name = "CheckBox_Delete_AllFilesAfterUnRAR"
        Me.CheckBox_Delete_AllFilesAfterUnRAR.Size = New System.Drawing.Size(137, 17)
        Me.CheckBox_Delete_AllFilesAfterUnRAR.TabIndex = 15
        Me.CheckBox_Delete_AllFilesAfterUnRAR.TabStop = False
        Me.CheckBox_Delete_AllFilesAfterUnRAR.Text = "ALL files after UnRared"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Delete_AllFilesAfterUnRAR, "Check this box to delete all files after extracting RAR archives." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Include ( par2, par2 volumes, rar arhives, unwanted files )")
        Me.CheckBox_Delete_AllFilesAfterUnRAR.UseVisualStyleBackColor = False
        '
        'CheckBox_Delete_Permanently
        '
        Me.CheckBox_Delete_Permanently.AutoSize = True
        Me.CheckBox_Delete_Permanently.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Delete_Permanently.Location = New System.Drawing.Point(174, 81)
        Me.CheckBox_Delete_Permanently.Name = "CheckBox_Delete_Permanently"
        Me.CheckBox_Delete_Permanently.Size = New System.Drawing.Size(169, 17)
        Me.CheckBox_Delete_Permanently.TabIndex = 14
        Me.CheckBox_Delete_Permanently.TabStop = False
        Me.CheckBox_Delete_Permanently.Text = "Don't send files to Recycle Bin"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Delete_Permanently, "Check this box to delete files permanently.")
        Me.CheckBox_Delete_Permanently.UseVisualStyleBackColor = False
        '
        'CheckBox_Delete_UnwantedExtensions
        '
        Me.CheckBox_Delete_UnwantedExtensions.AutoSize = True
        Me.CheckBox_Delete_UnwantedExtensions.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Delete_UnwantedExtensions.Location = New System.Drawing.Point(8, 101)
        Me.CheckBox_Delete_UnwantedExtensions.Name = "CheckBox_Delete_UnwantedExtensions"
        Me.CheckBox_Delete_UnwantedExtensions.Size = New System.Drawing.Size(154, 17)
        Me.CheckBox_Delete_UnwantedExtensions.TabIndex = 13
        Me.CheckBox_Delete_UnwantedExtensions.TabStop = False
        Me.CheckBox_Delete_UnwantedExtensions.Text = "Unwanted files extension :"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Delete_UnwantedExtensions, "Check this box to delete unwanted files extension" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Files extension seperated with ASCII char" & _
                "acter vertical bar ( | )")
        Me.CheckBox_Delete_UnwantedExtensions.UseVisualStyleBackColor = False
        '
        'CheckBox_Delete_RARArchives
        '
        Me.CheckBox_Delete_RARArchives.AutoSize = True
        Me.CheckBox_Delete_RARArchives.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Delete_RARArchives.Location = New System.Drawing.Point(8, 81)
        Me.CheckBox_Delete_RARArchives.Name = "CheckBox_Delete_RARArchives"
        Me.CheckBox_Delete_RARArchives.Size = New System.Drawing.Size(90, 17)
        Me.CheckBox_Delete_RARArchives.TabIndex = 12
        Me.CheckBox_Delete_RARArchives.TabStop = False
        Me.CheckBox_Delete_RARArchives.Text = "RAR archives"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Delete_RARArchives, "Check this box to delete RAR archive files after extracting it.")
        Me.CheckBox_Delete_RARArchives.UseVisualStyleBackColor = False
        '
        'CheckBox_Delete_SplitedFiles
        '
        Me.CheckBox_Delete_SplitedFiles.AutoSize = True
        Me.CheckBox_Delete_SplitedFiles.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Delete_SplitedFiles.Location = New System.Drawing.Point(8, 61)
        Me.CheckBox_Delete_SplitedFiles.Name = "CheckBox_Delete_SplitedFiles"
        Me.CheckBox_Delete_SplitedFiles.Size = New System.Drawing.Size(80, 17)
        Me.CheckBox_Delete_SplitedFiles.TabIndex = 11
        Me.CheckBox_Delete_SplitedFiles.TabStop = False
        Me.CheckBox_Delete_SplitedFiles.Text = "Splited files"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Delete_SplitedFiles, "Check this box to delete splitted files after joining it.")
        Me.CheckBox_Delete_SplitedFiles.UseVisualStyleBackColor = False
        '
        'CheckBox_Delete_PAR2VolFiles
        '
        Me.CheckBox_Delete_PAR2VolFiles.AutoSize = True
        Me.CheckBox_Delete_PAR2VolFiles.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Delete_PAR2VolFiles.Location = New System.Drawing.Point(8, 41)
        Me.CheckBox_Delete_PAR2VolFiles.Name = "CheckBox_Delete_PAR2VolFiles"
        Me.CheckBox_Delete_PAR2VolFiles.Size = New System.Drawing.Size(111, 17)
        Me.CheckBox_Delete_PAR2VolFiles.TabIndex = 10
        Me.CheckBox_Delete_PAR2VolFiles.TabStop = False
        Me.CheckBox_Delete_PAR2VolFiles.Text = "PAR2 volume files"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Delete_PAR2VolFiles, "Check this box to delete PAR2 volume files.")
        Me.CheckBox_Delete_PAR2VolFiles.UseVisualStyleBackColor = False
        '
        'CheckBox_Delete_PAR2Files
        '
        Me.CheckBox_Delete_PAR2Files.AutoSize = True
        Me.CheckBox_Delete_PAR2Files.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_Delete_PAR2Files.Location = New System.Drawing.Point(8, 21)
        Me.CheckBox_Delete_PAR2Files.Name = "CheckBox_Delete_PAR2Files"
        Me.CheckBox_Delete_PAR2Files.Size = New System.Drawing.Size(74, 17)
        Me.CheckBox_Delete_PAR2Files.TabIndex = 9
        Me.CheckBox_Delete_PAR2Files.TabStop = False
        Me.CheckBox_Delete_PAR2Files.Text = "PAR2 files"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Delete_PAR2Files, "Check this box to delete all PAR2 files.")
        Me.CheckBox_Delete_PAR2Files.UseVisualStyleBackColor = False
        '
        'TextBox_Delete_UnwantedExtensions
        '
        Me.TextBox_Delete_UnwantedExtensions.Enabled = False
        Me.TextBox_Delete_UnwantedExtensions.ForeColor = System.Drawing.Color.Black
        Me.TextBox_Delete_UnwantedExtensions.Location = New System.Drawing.Point(8, 124)
        Me.TextBox_Delete_UnwantedExtensions.Name = "TextBox_Delete_UnwantedExtensions"
        Me.TextBox_Delete_UnwantedExtensions.Size = New System.Drawing.Size(369, 20)
        Me.TextBox_Delete_UnwantedExtensions.TabIndex = 2
        '
        'GroupBox_GUI
        '
        Me.GroupBox_GUI.Controls.Add(Me.CheckBox_IncludeFilesInSubFolders)
        Me.GroupBox_GUI.Controls.Add(Me.CheckBox_GUI_Use2Process)
        Me.GroupBox_GUI.Controls.Add(Me.CheckBox_GUI_SnapToScreenBorder)
        Me.GroupBox_GUI.Controls.Add(Me.Button_UseRecommendedSettings)
        Me.GroupBox_GUI.Controls.Add(Me.CheckBox_GUI_DragDropSFVMD5)
        Me.GroupBox_GUI.Controls.Add(Me.CheckBox_GUI_DragDropSubs)
        Me.GroupBox_GUI.Controls.Add(Me.CheckBox_GUI_StoreHashInAppData)
        Me.GroupBox_GUI.Controls.Add(Me.CheckBox_GUI_FlashPlayBeepSound)
        Me.GroupBox_GUI.Controls.Add(Me.CheckBox_GUI_RememberSizeLocation)
        Me.GroupBox_GUI.Controls.Add(Me.CheckBox_GUI_CollapseDetails)
        Me.GroupBox_GUI.Controls.Add(Me.CheckBox_GUI_ShowOnTop)
        Me.GroupBox_GUI.Controls.Add(Me.CheckBox_GUI_ShowDoneDialog)
        Me.GroupBox_GUI.Controls.Add(Me.CheckBox_GUI_PushStart)
        Me.GroupBox_GUI.Controls.Add(Me.CheckBox_GUI_ExpandScrollDetails)
        Me.GroupBox_GUI.Controls.Add(Me.CheckBox_GUI_ShowDetails)
        Me.GroupBox_GUI.Controls.Add(Me.CheckBox_GUI_DragDropAll)
        Me.GroupBox_GUI.Location = New System.Drawing.Point(6, 11)
        Me.GroupBox_GUI.Name = "GroupBox_GUI"
        Me.GroupBox_GUI.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox_GUI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox_GUI.Size = New System.Drawing.Size(271, 337)
        Me.GroupBox_GUI.TabIndex = 1
        Me.GroupBox_GUI.TabStop = False
        Me.GroupBox_GUI.Text = "GUI"
        '
        'CheckBox_IncludeFilesInSubFolders
        '
        Me.CheckBox_IncludeFilesInSubFolders.AutoSize = True
        Me.CheckBox_IncludeFilesInSubFolders.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_IncludeFilesInSubFolders.Location = New System.Drawing.Point(8, 78)
        Me.CheckBox_IncludeFilesInSubFolders.Name = "CheckBox_IncludeFilesInSubFolders"
        Me.CheckBox_IncludeFilesInSubFolders.Size = New System.Drawing.Size(163, 17)
        Me.CheckBox_IncludeFilesInSubFolders.TabIndex = 21
        Me.CheckBox_IncludeFilesInSubFolders.TabStop = False
        Me.CheckBox_IncludeFilesInSubFolders.Text = "Include files in all SubFolders"
        Me.ToolTip1.SetToolTip(Me.CheckBox_IncludeFilesInSubFolders, "Check this box if you want to search for files in subfolders.")
        Me.CheckBox_IncludeFilesInSubFolders.UseVisualStyleBackColor = False
        '
        'CheckBox_GUI_Use2Process
        '
        Me.CheckBox_GUI_Use2Process.AutoSize = True
        Me.CheckBox_GUI_Use2Process.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_GUI_Use2Process.Checked = True
        Me.CheckBox_GUI_Use2Process.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_GUI_Use2Process.Location = New System.Drawing.Point(8, 287)
        Me.CheckBox_GUI_Use2Process.Name = "CheckBox_GUI_Use2Process"
        Me.CheckBox_GUI_Use2Process.Size = New System.Drawing.Size(197, 17)
        Me.CheckBox_GUI_Use2Process.TabIndex = 10
        Me.CheckBox_GUI_Use2Process.TabStop = False
        Me.CheckBox_GUI_Use2Process.Text = "Use 2 Process ( Verify then Repair )"
        Me.ToolTip1.SetToolTip(Me.CheckBox_GUI_Use2Process, resources.GetString("CheckBox_GUI_Use2Process.ToolTip"))
        Me.CheckBox_GUI_Use2Process.UseVisualStyleBackColor = False
        '
        'CheckBox_GUI_SnapToScreenBorder
        '
        Me.CheckBox_GUI_SnapToScreenBorder.AutoSize = True
        Me.CheckBox_GUI_SnapToScreenBorder.Location = New System.Drawing.Point(8, 211)
        Me.CheckBox_GUI_SnapToScreenBorder.Name = "CheckBox_GUI_SnapToScreenBorder"
        Me.CheckBox_GUI_SnapToScreenBorder.Size = New System.Drawing.Size(154, 17)
        Me.CheckBox_GUI_SnapToScreenBorder.TabIndex = 4
        Me.CheckBox_GUI_SnapToScreenBorder.Text = "Snap GUI to screen border"
        Me.ToolTip1.SetToolTip(Me.CheckBox_GUI_SnapToScreenBorder, "Check this box if you want to snap Par2MultiChecker GUI to your windows border.")
        Me.CheckBox_GUI_SnapToScreenBorder.UseVisualStyleBackColor = True
        '
        'Button_UseRecommendedSettings
        '
        Me.Button_UseRecommendedSettings.BackColor = System.Drawing.Color.Green
        Me.Button_UseRecommendedSettings.Location = New System.Drawing.Point(242, 20)
        Me.Button_UseRecommendedSettings.Name = "Button_UseRecommendedSettings"
        Me.Button_UseRecommendedSettings.Size = New System.Drawing.Size(19, 17)
        Me.Button_UseRecommendedSettings.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.Button_UseRecommendedSettings, "Use Recommended Settings")
        Me.Button_UseRecommendedSettings.UseVisualStyleBackColor = False
        '
        'CheckBox_GUI_DragDropSFVMD5
        '
        Me.CheckBox_GUI_DragDropSFVMD5.AutoSize = True
        Me.CheckBox_GUI_DragDropSFVMD5.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_GUI_DragDropSFVMD5.Checked = True
        Me.CheckBox_GUI_DragDropSFVMD5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_GUI_DragDropSFVMD5.Location = New System.Drawing.Point(8, 59)
        Me.CheckBox_GUI_DragDropSFVMD5.Name = "CheckBox_GUI_DragDropSFVMD5"
        Me.CheckBox_GUI_DragDropSFVMD5.Size = New System.Drawing.Size(167, 17)
        Me.CheckBox_GUI_DragDropSFVMD5.TabIndex = 16
        Me.CheckBox_GUI_DragDropSFVMD5.TabStop = False
        Me.CheckBox_GUI_DragDropSFVMD5.Text = "Drag and Drop SFV, MD5 files"
        Me.ToolTip1.SetToolTip(Me.CheckBox_GUI_DragDropSFVMD5, "Check this box if you want to add & verify sfv & md5 files in queue list.")
        Me.CheckBox_GUI_DragDropSFVMD5.UseVisualStyleBackColor = False
        '
        'CheckBox_GUI_DragDropSubs
        '
        Me.CheckBox_GUI_DragDropSubs.AutoSize = True
        Me.CheckBox_GUI_DragDropSubs.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_GUI_DragDropSubs.Location = New System.Drawing.Point(8, 40)
        Me.CheckBox_GUI_DragDropSubs.Name = "CheckBox_GUI_DragDropSubs"
        Me.CheckBox_GUI_DragDropSubs.Size = New System.Drawing.Size(156, 17)
        Me.CheckBox_GUI_DragDropSubs.TabIndex = 15
        Me.CheckBox_GUI_DragDropSubs.TabStop = False
        Me.CheckBox_GUI_DragDropSubs.Text = "Drag and Drop subtitle files"
        Me.ToolTip1.SetToolTip(Me.CheckBox_GUI_DragDropSubs, "Check this box if you want to add & verify sub files in queue list.")
        Me.CheckBox_GUI_DragDropSubs.UseVisualStyleBackColor = False
        '
        'CheckBox_GUI_StoreHashInAppData
        '
        Me.CheckBox_GUI_StoreHashInAppData.AutoSize = True
        Me.CheckBox_GUI_StoreHashInAppData.Checked = True
        Me.CheckBox_GUI_StoreHashInAppData.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_GUI_StoreHashInAppData.Location = New System.Drawing.Point(8, 268)
        Me.CheckBox_GUI_StoreHashInAppData.Name = "CheckBox_GUI_StoreHashInAppData"
        Me.CheckBox_GUI_StoreHashInAppData.Size = New System.Drawing.Size(178, 17)
        Me.CheckBox_GUI_StoreHashInAppData.TabIndex = 14
        Me.CheckBox_GUI_StoreHashInAppData.TabStop = False
        Me.CheckBox_GUI_StoreHashInAppData.Text = "Store hash files in %AppData%"
        Me.ToolTip1.SetToolTip(Me.CheckBox_GUI_StoreHashInAppData, "Check this box to store hash files in %AppData% instead of Par2MultiChecker insta" & _
                "llation folder.")
        Me.CheckBox_GUI_StoreHashInAppData.UseVisualStyleBackColor = True
        '
        'CheckBox_GUI_FlashPlayBeepSound
        '
        Me.CheckBox_GUI_FlashPlayBeepSound.AutoSize = True
        Me.CheckBox_GUI_FlashPlayBeepSound.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_GUI_FlashPlayBeepSound.Checked = True
        Me.CheckBox_GUI_FlashPlayBeepSound.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_GUI_FlashPlayBeepSound.Location = New System.Drawing.Point(8, 230)
        Me.CheckBox_GUI_FlashPlayBeepSound.Name = "CheckBox_GUI_FlashPlayBeepSound"
        Me.CheckBox_GUI_FlashPlayBeepSound.Size = New System.Drawing.Size(182, 17)
        Me.CheckBox_GUI_FlashPlayBeepSound.TabIndex = 13
        Me.CheckBox_GUI_FlashPlayBeepSound.TabStop = False
        Me.CheckBox_GUI_FlashPlayBeepSound.Text = "Flash Taskbar / Beep when done"
        Me.ToolTip1.SetToolTip(Me.CheckBox_GUI_FlashPlayBeepSound, "Check this box if you want to flash Par2MultiChecker taskbar and also play beep s" & _
                "ound when the operation is done.")
        Me.CheckBox_GUI_FlashPlayBeepSound.UseVisualStyleBackColor = False
        '
        'CheckBox_GUI_RememberSizeLocation
        '
        Me.CheckBox_GUI_RememberSizeLocation.AutoSize = True
        Me.CheckBox_GUI_RememberSizeLocation.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_GUI_RememberSizeLocation.Location = New System.Drawing.Point(8, 192)
        Me.CheckBox_GUI_RememberSizeLocation.Name = "CheckBox_GUI_RememberSizeLocation"
        Me.CheckBox_GUI_RememberSizeLocation.Size = New System.Drawing.Size(180, 17)
        Me.CheckBox_GUI_RememberSizeLocation.TabIndex = 12
        Me.CheckBox_GUI_RememberSizeLocation.TabStop = False
        Me.CheckBox_GUI_RememberSizeLocation.Text = "Remember GUI ( size / location )"
        Me.ToolTip1.SetToolTip(Me.CheckBox_GUI_RememberSizeLocation, "Check this box if you want to use the last Par2MultiChecker location and size whe" & _
                "n run.")
        Me.CheckBox_GUI_RememberSizeLocation.UseVisualStyleBackColor = False
        '
        'CheckBox_GUI_CollapseDetails
        '
        Me.CheckBox_GUI_CollapseDetails.AutoSize = True
        Me.CheckBox_GUI_CollapseDetails.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_GUI_CollapseDetails.Checked = True
        Me.CheckBox_GUI_CollapseDetails.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_GUI_CollapseDetails.Location = New System.Drawing.Point(8, 135)
        Me.CheckBox_GUI_CollapseDetails.Name = "CheckBox_GUI_CollapseDetails"
        Me.CheckBox_GUI_CollapseDetails.Size = New System.Drawing.Size(170, 17)
        Me.CheckBox_GUI_CollapseDetails.TabIndex = 11
        Me.CheckBox_GUI_CollapseDetails.TabStop = False
        Me.CheckBox_GUI_CollapseDetails.Text = "Collapse details after each file"
        Me.ToolTip1.SetToolTip(Me.CheckBox_GUI_CollapseDetails, "Check this box to auto collasp each file details after checking it.")
        Me.CheckBox_GUI_CollapseDetails.UseVisualStyleBackColor = False
        '
        'CheckBox_GUI_ShowOnTop
        '
        Me.CheckBox_GUI_ShowOnTop.AutoSize = True
        Me.CheckBox_GUI_ShowOnTop.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_GUI_ShowOnTop.Location = New System.Drawing.Point(8, 173)
        Me.CheckBox_GUI_ShowOnTop.Name = "CheckBox_GUI_ShowOnTop"
        Me.CheckBox_GUI_ShowOnTop.Size = New System.Drawing.Size(155, 17)
        Me.CheckBox_GUI_ShowOnTop.TabIndex = 10
        Me.CheckBox_GUI_ShowOnTop.TabStop = False
        Me.CheckBox_GUI_ShowOnTop.Text = "Show GUI on top of screen"
        Me.ToolTip1.SetToolTip(Me.CheckBox_GUI_ShowOnTop, "Check this box if you want Par2MultiChecker top of other applications screen.")
        Me.CheckBox_GUI_ShowOnTop.UseVisualStyleBackColor = False
        '
        'CheckBox_GUI_ShowDoneDialog
        '
        Me.CheckBox_GUI_ShowDoneDialog.AutoSize = True
        Me.CheckBox_GUI_ShowDoneDialog.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_GUI_ShowDoneDialog.Location = New System.Drawing.Point(8, 249)
        Me.CheckBox_GUI_ShowDoneDialog.Name = "CheckBox_GUI_ShowDoneDialog"
        Me.CheckBox_GUI_ShowDoneDialog.Size = New System.Drawing.Size(166, 17)
        Me.CheckBox_GUI_ShowDoneDialog.TabIndex = 9
        Me.CheckBox_GUI_ShowDoneDialog.TabStop = False
        Me.CheckBox_GUI_ShowDoneDialog.Text = "Show done dialog when done"
        Me.ToolTip1.SetToolTip(Me.CheckBox_GUI_ShowDoneDialog, "Check this box to show done dialog after the operation is done.")
        Me.CheckBox_GUI_ShowDoneDialog.UseVisualStyleBackColor = False
        '
        'CheckBox_GUI_PushStart
        '
        Me.CheckBox_GUI_PushStart.AutoSize = True
        Me.CheckBox_GUI_PushStart.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_GUI_PushStart.Checked = True
        Me.CheckBox_GUI_PushStart.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_GUI_PushStart.Location = New System.Drawing.Point(8, 154)
        Me.CheckBox_GUI_PushStart.Name = "CheckBox_GUI_PushStart"
        Me.CheckBox_GUI_PushStart.Size = New System.Drawing.Size(158, 17)
        Me.CheckBox_GUI_PushStart.TabIndex = 8
        Me.CheckBox_GUI_PushStart.TabStop = False
        Me.CheckBox_GUI_PushStart.Text = "Push start button when run"
        Me.ToolTip1.SetToolTip(Me.CheckBox_GUI_PushStart, "Check this box to auto start verifying files when run")
        Me.CheckBox_GUI_PushStart.UseVisualStyleBackColor = False
        '
        'CheckBox_GUI_ExpandScrollDetails
        '
        Me.CheckBox_GUI_ExpandScrollDetails.AutoSize = True
        Me.CheckBox_GUI_ExpandScrollDetails.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_GUI_ExpandScrollDetails.Checked = True
        Me.CheckBox_GUI_ExpandScrollDetails.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_GUI_ExpandScrollDetails.Location = New System.Drawing.Point(8, 116)
        Me.CheckBox_GUI_ExpandScrollDetails.Name = "CheckBox_GUI_ExpandScrollDetails"
        Me.CheckBox_GUI_ExpandScrollDetails.Size = New System.Drawing.Size(144, 17)
        Me.CheckBox_GUI_ExpandScrollDetails.TabIndex = 7
        Me.CheckBox_GUI_ExpandScrollDetails.TabStop = False
        Me.CheckBox_GUI_ExpandScrollDetails.Text = "Expand and scroll details"
        Me.ToolTip1.SetToolTip(Me.CheckBox_GUI_ExpandScrollDetails, "Check this box to auto expand and scroll details in the details panel.")
        Me.CheckBox_GUI_ExpandScrollDetails.UseVisualStyleBackColor = False
        '
        'CheckBox_GUI_ShowDetails
        '
        Me.CheckBox_GUI_ShowDetails.AutoSize = True
        Me.CheckBox_GUI_ShowDetails.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_GUI_ShowDetails.Checked = True
        Me.CheckBox_GUI_ShowDetails.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_GUI_ShowDetails.Location = New System.Drawing.Point(8, 97)
        Me.CheckBox_GUI_ShowDetails.Name = "CheckBox_GUI_ShowDetails"
        Me.CheckBox_GUI_ShowDetails.Size = New System.Drawing.Size(134, 17)
        Me.CheckBox_GUI_ShowDetails.TabIndex = 6
        Me.CheckBox_GUI_ShowDetails.TabStop = False
        Me.CheckBox_GUI_ShowDetails.Text = "Show details when run"
        Me.ToolTip1.SetToolTip(Me.CheckBox_GUI_ShowDetails, "Check this box to always show details panel when run.")
        Me.CheckBox_GUI_ShowDetails.UseVisualStyleBackColor = False
        '
        'CheckBox_GUI_DragDropAll
        '
        Me.CheckBox_GUI_DragDropAll.AutoSize = True
        Me.CheckBox_GUI_DragDropAll.BackColor = System.Drawing.Color.Transparent
        Me.CheckBox_GUI_DragDropAll.Location = New System.Drawing.Point(8, 21)
        Me.CheckBox_GUI_DragDropAll.Name = "CheckBox_GUI_DragDropAll"
        Me.CheckBox_GUI_DragDropAll.Size = New System.Drawing.Size(131, 17)
        Me.CheckBox_GUI_DragDropAll.TabIndex = 5
        Me.CheckBox_GUI_DragDropAll.TabStop = False
        Me.CheckBox_GUI_DragDropAll.Text = "Drag and Drop all files"
        Me.ToolTip1.SetToolTip(Me.CheckBox_GUI_DragDropAll, "Check this box to allow drag and drop all supported files." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Supported files (" & _
                " PAR2, SFV, MD5 ) that's include all files in the folder ( volumes, samples, sub" & _
                "s, etc... )")
        Me.CheckBox_GUI_DragDropAll.UseVisualStyleBackColor = False
        '
        'TabPage_RARExtractionSettings
        '
        Me.TabPage_RARExtractionSettings.Controls.Add(Me.GroupBox_RARExtraction_RARPasswords)
        Me.TabPage_RARExtractionSettings.Controls.Add(Me.GroupBox_SmartExtractions)
        Me.TabPage_RARExtractionSettings.Controls.Add(Me.GroupBox_RenameExtractedFiles)
        Me.TabPage_RARExtractionSettings.Controls.Add(Me.GroupBox_AppendSettings)
        Me.TabPage_RARExtractionSettings.Controls.Add(Me.GroupBox_RARExtractionSettings)
        Me.TabPage_RARExtractionSettings.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_RARExtractionSettings.Name = "TabPage_RARExtractionSettings"
        Me.TabPage_RARExtractionSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_RARExtractionSettings.Size = New System.Drawing.Size(701, 366)
        Me.TabPage_RARExtractionSettings.TabIndex = 1
        Me.TabPage_RARExtractionSettings.Text = "RAR Extraction Settings"
        Me.TabPage_RARExtractionSettings.UseVisualStyleBackColor = True
        '
        'GroupBox_RARExtraction_RARPasswords
        '
        Me.GroupBox_RARExtraction_RARPasswords.Controls.Add(Me.TextBox_RARExtraction_RARPasswords)
        Me.GroupBox_RARExtraction_RARPasswords.Location = New System.Drawing.Point(203, 272)
        Me.GroupBox_RARExtraction_RARPasswords.Name = "GroupBox_RARExtraction_RARPasswords"
        Me.GroupBox_RARExtraction_RARPasswords.Size = New System.Drawing.Size(483, 49)
        Me.GroupBox_RARExtraction_RARPasswords.TabIndex = 15
        Me.GroupBox_RARExtraction_RARPasswords.TabStop = False
        Me.GroupBox_RARExtraction_RARPasswords.Text = "Passwords List ( Separate each pass text with vertical bar '|' )"
        '
        'TextBox_RARExtraction_RARPasswords
        '
        Me.TextBox_RARExtraction_RARPasswords.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_RARExtraction_RARPasswords.ForeColor = System.Drawing.Color.Black
        Me.TextBox_RARExtraction_RARPasswords.Location = New System.Drawing.Point(8, 18)
        Me.TextBox_RARExtraction_RARPasswords.Name = "TextBox_RARExtraction_RARPasswords"
        Me.TextBox_RARExtraction_RARPasswords.Size = New System.Drawing.Size(455, 20)
        Me.TextBox_RARExtraction_RARPasswords.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.TextBox_RARExtraction_RARPasswords, "Allow to extract passworded archives using one of these passwords" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.TextBox_RARExtraction_RARPasswords.WordWrap = False
        '
        'GroupBox_SmartExtractions
        '
        Me.GroupBox_SmartExtractions.Controls.Add(Me.CheckBox_RARExtraction_EnableSmartExtractions)
        Me.GroupBox_SmartExtractions.Location = New System.Drawing.Point(6, 272)
        Me.GroupBox_SmartExtractions.Name = "GroupBox_SmartExtractions"
        Me.GroupBox_SmartExtractions.Size = New System.Drawing.Size(191, 49)
        Me.GroupBox_SmartExtractions.TabIndex = 14
        Me.GroupBox_SmartExtractions.TabStop = False
        Me.GroupBox_SmartExtractions.Text = "Smart Extraction"
        '
        'CheckBox_RARExtraction_EnableSmartExtractions
        '
        Me.CheckBox_RARExtraction_EnableSmartExtractions.AutoSize = True
        Me.CheckBox_RARExtraction_EnableSmartExtractions.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_RARExtraction_EnableSmartExtractions.ForeColor = System.Drawing.Color.Black
        Me.CheckBox_RARExtraction_EnableSmartExtractions.Location = New System.Drawing.Point(9, 20)
        Me.CheckBox_RARExtraction_EnableSmartExtractions.Name = "CheckBox_RARExtraction_EnableSmartExtractions"
        Me.CheckBox_RARExtraction_EnableSmartExtractions.Size = New System.Drawing.Size(168, 17)
        Me.CheckBox_RARExtraction_EnableSmartExtractions.TabIndex = 13
        Me.CheckBox_RARExtraction_EnableSmartExtractions.Text = "Enable Smart Extractions"
        Me.ToolTip1.SetToolTip(Me.CheckBox_RARExtraction_EnableSmartExtractions, "Allow to extract RAR archives even if there is more blocks needed" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OR even if there is missing files (that do" & _
                "esn't contains RAR archives).")
        Me.CheckBox_RARExtraction_EnableSmartExtractions.UseVisualStyleBackColor = False
        '
        'GroupBox_RenameExtractedFiles
        '
        Me.GroupBox_RenameExtractedFiles.Controls.Add(Me.TextBox_RARExtraction_UnwantedCharacters)
        Me.GroupBox_RenameExtractedFiles.Controls.Add(Me.CheckBox_RARExtraction_RenameExtractedFiles)
        Me.GroupBox_RenameExtractedFiles.Location = New System.Drawing.Point(203, 171)
        Me.GroupBox_RenameExtractedFiles.Name = "GroupBox_RenameExtractedFiles"
        Me.GroupBox_RenameExtractedFiles.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox_RenameExtractedFiles.Size = New System.Drawing.Size(483, 95)
        Me.GroupBox_RenameExtractedFiles.TabIndex = 12
        Me.GroupBox_RenameExtractedFiles.TabStop = False
        Me.GroupBox_RenameExtractedFiles.Text = "Rename Settings"
        '
        'TextBox_RARExtraction_UnwantedCharacters
        '
        Me.TextBox_RARExtraction_UnwantedCharacters.Enabled = False
        Me.TextBox_RARExtraction_UnwantedCharacters.ForeColor = System.Drawing.Color.Black
        Me.TextBox_RARExtraction_UnwantedCharacters.Location = New System.Drawing.Point(8, 43)
        Me.TextBox_RARExtraction_UnwantedCharacters.Name = "TextBox_RARExtraction_UnwantedCharacters"
        Me.TextBox_RARExtraction_UnwantedCharacters.Size = New System.Drawing.Size(455, 20)
        Me.TextBox_RARExtraction_UnwantedCharacters.TabIndex = 12
        Me.TextBox_RARExtraction_UnwantedCharacters.WordWrap = False
        '
        'CheckBox_RARExtraction_RenameExtractedFiles
        '
        Me.CheckBox_RARExtraction_RenameExtractedFiles.AutoSize = True
        Me.CheckBox_RARExtraction_RenameExtractedFiles.Location = New System.Drawing.Point(8, 21)
        Me.CheckBox_RARExtraction_RenameExtractedFiles.Name = "CheckBox_RARExtraction_RenameExtractedFiles"
        Me.CheckBox_RARExtraction_RenameExtractedFiles.Size = New System.Drawing.Size(318, 17)
        Me.CheckBox_RARExtraction_RenameExtractedFiles.TabIndex = 11
        Me.CheckBox_RARExtraction_RenameExtractedFiles.Text = "Rename extracted files ( by removing unwanted characters )"
        Me.ToolTip1.SetToolTip(Me.CheckBox_RARExtraction_RenameExtractedFiles, "Check this box if you want to remove unwanted characters from the extracted files" & _
                "." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Characters seperated with ASCII character vertical bar ( | )")
        Me.CheckBox_RARExtraction_RenameExtractedFiles.UseVisualStyleBackColor = True
        '
        'GroupBox_AppendSettings
        '
        Me.GroupBox_AppendSettings.Controls.Add(Me.CheckBox_RARExtraction_JustAsIs)
        Me.GroupBox_AppendSettings.Controls.Add(Me.CheckBox_RARExtraction_AppendAchiveName)
        Me.GroupBox_AppendSettings.Controls.Add(Me.CheckBox_RARExtraction_AppendFolderName)
        Me.GroupBox_AppendSettings.Location = New System.Drawing.Point(6, 171)
        Me.GroupBox_AppendSettings.Name = "GroupBox_AppendSettings"
        Me.GroupBox_AppendSettings.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox_AppendSettings.Size = New System.Drawing.Size(191, 95)
        Me.GroupBox_AppendSettings.TabIndex = 1
        Me.GroupBox_AppendSettings.TabStop = False
        Me.GroupBox_AppendSettings.Text = "Append Settings"
        '
        'CheckBox_RARExtraction_JustAsIs
        '
        Me.CheckBox_RARExtraction_JustAsIs.AutoSize = True
        Me.CheckBox_RARExtraction_JustAsIs.Checked = True
        Me.CheckBox_RARExtraction_JustAsIs.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox_RARExtraction_JustAsIs.Location = New System.Drawing.Point(8, 57)
        Me.CheckBox_RARExtraction_JustAsIs.Name = "CheckBox_RARExtraction_JustAsIs"
        Me.CheckBox_RARExtraction_JustAsIs.Size = New System.Drawing.Size(117, 17)
        Me.CheckBox_RARExtraction_JustAsIs.TabIndex = 10
        Me.CheckBox_RARExtraction_JustAsIs.TabStop = False
        Me.CheckBox_RARExtraction_JustAsIs.Text = "Just extract it as is"
        Me.ToolTip1.SetToolTip(Me.CheckBox_RARExtraction_JustAsIs, "Check this box if you want to extract RAR archives as is.")
        Me.CheckBox_RARExtraction_JustAsIs.UseVisualStyleBackColor = True
        '
        'CheckBox_RARExtraction_AppendAchiveName
        '
        Me.CheckBox_RARExtraction_AppendAchiveName.AutoSize = True
        Me.CheckBox_RARExtraction_AppendAchiveName.Location = New System.Drawing.Point(8, 39)
        Me.CheckBox_RARExtraction_AppendAchiveName.Name = "CheckBox_RARExtraction_AppendAchiveName"
        Me.CheckBox_RARExtraction_AppendAchiveName.Size = New System.Drawing.Size(130, 17)
        Me.CheckBox_RARExtraction_AppendAchiveName.TabIndex = 9
        Me.CheckBox_RARExtraction_AppendAchiveName.TabStop = False
        Me.CheckBox_RARExtraction_AppendAchiveName.Text = "Append archive name"
        Me.ToolTip1.SetToolTip(Me.CheckBox_RARExtraction_AppendAchiveName, "Check this box if you want to append RAR archive file name.")
        Me.CheckBox_RARExtraction_AppendAchiveName.UseVisualStyleBackColor = True
        '
        'CheckBox_RARExtraction_AppendFolderName
        '
        Me.CheckBox_RARExtraction_AppendFolderName.AutoSize = True
        Me.CheckBox_RARExtraction_AppendFolderName.Location = New System.Drawing.Point(8, 21)
        Me.CheckBox_RARExtraction_AppendFolderName.Name = "CheckBox_RARExtraction_AppendFolderName"
        Me.CheckBox_RARExtraction_AppendFolderName.Size = New System.Drawing.Size(123, 17)
        Me.CheckBox_RARExtraction_AppendFolderName.TabIndex = 8
        Me.CheckBox_RARExtraction_AppendFolderName.TabStop = False
        Me.CheckBox_RARExtraction_AppendFolderName.Text = "Append folder name"
        Me.ToolTip1.SetToolTip(Me.CheckBox_RARExtraction_AppendFolderName, "Check this box if you want to append RAR archives folder name.")
        Me.CheckBox_RARExtraction_AppendFolderName.UseVisualStyleBackColor = True
        '
        'GroupBox_RARExtractionSettings
        '
        Me.GroupBox_RARExtractionSettings.Controls.Add(Me.CheckBox_RARExtraction_AnotherPath)
        Me.GroupBox_RARExtractionSettings.Controls.Add(Me.CheckBox_RARExtraction_SamePath)
        Me.GroupBox_RARExtractionSettings.Controls.Add(Me.CheckBox_RARExtraction_AutoExtract)
        Me.GroupBox_RARExtractionSettings.Controls.Add(Me.Button_BrowseRARExtractionPath)
        Me.GroupBox_RARExtractionSettings.Controls.Add(Me.TextBox_RARExtraction_Path)
        Me.GroupBox_RARExtractionSettings.Controls.Add(Me.TextBox_RARExtraction_Contains)
        Me.GroupBox_RARExtractionSettings.Location = New System.Drawing.Point(6, 11)
        Me.GroupBox_RARExtractionSettings.Name = "GroupBox_RARExtractionSettings"
        Me.GroupBox_RARExtractionSettings.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox_RARExtractionSettings.Size = New System.Drawing.Size(680, 154)
        Me.GroupBox_RARExtractionSettings.TabIndex = 0
        Me.GroupBox_RARExtractionSettings.TabStop = False
        Me.GroupBox_RARExtractionSettings.Text = "RAR Extraction Settings"
        '
        'CheckBox_RARExtraction_AnotherPath
        '
        Me.CheckBox_RARExtraction_AnotherPath.AutoSize = True
        Me.CheckBox_RARExtraction_AnotherPath.Location = New System.Drawing.Point(8, 89)
        Me.CheckBox_RARExtraction_AnotherPath.Name = "CheckBox_RARExtraction_AnotherPath"
        Me.CheckBox_RARExtraction_AnotherPath.Size = New System.Drawing.Size(147, 17)
        Me.CheckBox_RARExtraction_AnotherPath.TabIndex = 7
        Me.CheckBox_RARExtraction_AnotherPath.TabStop = False
        Me.CheckBox_RARExtraction_AnotherPath.Text = "Extract to another path :"
        Me.ToolTip1.SetToolTip(Me.CheckBox_RARExtraction_AnotherPath, "Check this box if you want to extract RAR archives to another location.")
        Me.CheckBox_RARExtraction_AnotherPath.UseVisualStyleBackColor = True
        '
        'CheckBox_RARExtraction_SamePath
        '
        Me.CheckBox_RARExtraction_SamePath.AutoSize = True
        Me.CheckBox_RARExtraction_SamePath.Location = New System.Drawing.Point(8, 70)
        Me.CheckBox_RARExtraction_SamePath.Name = "CheckBox_RARExtraction_SamePath"
        Me.CheckBox_RARExtraction_SamePath.Size = New System.Drawing.Size(177, 17)
        Me.CheckBox_RARExtraction_SamePath.TabIndex = 6
        Me.CheckBox_RARExtraction_SamePath.TabStop = False
        Me.CheckBox_RARExtraction_SamePath.Text = "Extract to the same folder path"
        Me.ToolTip1.SetToolTip(Me.CheckBox_RARExtraction_SamePath, "Check this box if you want to extract RAR archives to the same path as the origin" & _
                "al RAR achives.")
        Me.CheckBox_RARExtraction_SamePath.UseVisualStyleBackColor = True
        '
        'CheckBox_RARExtraction_AutoExtract
        '
        Me.CheckBox_RARExtraction_AutoExtract.AutoSize = True
        Me.CheckBox_RARExtraction_AutoExtract.Location = New System.Drawing.Point(8, 21)
        Me.CheckBox_RARExtraction_AutoExtract.Name = "CheckBox_RARExtraction_AutoExtract"
        Me.CheckBox_RARExtraction_AutoExtract.Size = New System.Drawing.Size(414, 17)
        Me.CheckBox_RARExtraction_AutoExtract.TabIndex = 5
        Me.CheckBox_RARExtraction_AutoExtract.TabStop = False
        Me.CheckBox_RARExtraction_AutoExtract.Text = "Auto Extract if folder name contains : ( Separate each string with vertical bar '|" & _
            "' )"
        Me.ToolTip1.SetToolTip(Me.CheckBox_RARExtraction_AutoExtract, "Check this box if you want to auto extract RAR archive if folder's name has one o" & _
                "f these words." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Words seperated with ASCII character vertical bar ( | )")
        Me.CheckBox_RARExtraction_AutoExtract.UseVisualStyleBackColor = True
        '
        'Button_BrowseRARExtractionPath
        '
        Me.Button_BrowseRARExtractionPath.Enabled = False
        Me.Button_BrowseRARExtractionPath.Location = New System.Drawing.Point(627, 110)
        Me.Button_BrowseRARExtractionPath.Name = "Button_BrowseRARExtractionPath"
        Me.Button_BrowseRARExtractionPath.Size = New System.Drawing.Size(33, 23)
        Me.Button_BrowseRARExtractionPath.TabIndex = 3
        Me.Button_BrowseRARExtractionPath.Text = "B"
        Me.ToolTip1.SetToolTip(Me.Button_BrowseRARExtractionPath, "Browse for folder location")
        Me.Button_BrowseRARExtractionPath.UseVisualStyleBackColor = True
        '
        'TextBox_RARExtraction_Path
        '
        Me.TextBox_RARExtraction_Path.Enabled = False
        Me.TextBox_RARExtraction_Path.ForeColor = System.Drawing.Color.Black
        Me.TextBox_RARExtraction_Path.Location = New System.Drawing.Point(8, 112)
        Me.TextBox_RARExtraction_Path.Name = "TextBox_RARExtraction_Path"
        Me.TextBox_RARExtraction_Path.Size = New System.Drawing.Size(602, 20)
        Me.TextBox_RARExtraction_Path.TabIndex = 2
        '
        'TextBox_RARExtraction_Contains
        '
        Me.TextBox_RARExtraction_Contains.Enabled = False
        Me.TextBox_RARExtraction_Contains.ForeColor = System.Drawing.Color.Black
        Me.TextBox_RARExtraction_Contains.Location = New System.Drawing.Point(8, 43)
        Me.TextBox_RARExtraction_Contains.Name = "TextBox_RARExtraction_Contains"
        Me.TextBox_RARExtraction_Contains.Size = New System.Drawing.Size(652, 20)
        Me.TextBox_RARExtraction_Contains.TabIndex = 1
        '
        'TabPage_ZIPExtractionSettings
        '
        Me.TabPage_ZIPExtractionSettings.Controls.Add(Me.GroupBox_Zip_PasswordList)
        Me.TabPage_ZIPExtractionSettings.Controls.Add(Me.GroupBox_Zip_SmartUnZip)
        Me.TabPage_ZIPExtractionSettings.Controls.Add(Me.GroupBox_Zip_AppendSettings)
        Me.TabPage_ZIPExtractionSettings.Controls.Add(Me.GroupBox_Zip_Settings)
        Me.TabPage_ZIPExtractionSettings.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_ZIPExtractionSettings.Name = "TabPage_ZIPExtractionSettings"
        Me.TabPage_ZIPExtractionSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_ZIPExtractionSettings.Size = New System.Drawing.Size(701, 366)
        Me.TabPage_ZIPExtractionSettings.TabIndex = 5
        Me.TabPage_ZIPExtractionSettings.Text = "ZIP Extraction Settings"
        Me.TabPage_ZIPExtractionSettings.UseVisualStyleBackColor = True
        '
        'GroupBox_Zip_PasswordList
        '
        Me.GroupBox_Zip_PasswordList.Controls.Add(Me.TextBox_Zip_PasswordList)
        Me.GroupBox_Zip_PasswordList.Location = New System.Drawing.Point(196, 249)
        Me.GroupBox_Zip_PasswordList.Name = "GroupBox_Zip_PasswordList"
        Me.GroupBox_Zip_PasswordList.Size = New System.Drawing.Size(490, 49)
        Me.GroupBox_Zip_PasswordList.TabIndex = 19
        Me.GroupBox_Zip_PasswordList.TabStop = False
        Me.GroupBox_Zip_PasswordList.Text = "Passwords List ( Separate each pass text with vertical bar '|' )"
        '
        'TextBox_Zip_PasswordList
        '
        Me.TextBox_Zip_PasswordList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox_Zip_PasswordList.ForeColor = System.Drawing.Color.Black
        Me.TextBox_Zip_PasswordList.Location = New System.Drawing.Point(8, 18)
        Me.TextBox_Zip_PasswordList.Name = "TextBox_Zip_PasswordList"
        Me.TextBox_Zip_PasswordList.Size = New System.Drawing.Size(463, 20)
        Me.TextBox_Zip_PasswordList.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.TextBox_Zip_PasswordList, "Allow to extract passworded archives using one of these passwords" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        Me.TextBox_Zip_PasswordList.WordWrap = False
        '
        'GroupBox_Zip_SmartUnZip
        '
        Me.GroupBox_Zip_SmartUnZip.Controls.Add(Me.CheckBox_Zip_SmartUnzip)
        Me.GroupBox_Zip_SmartUnZip.Location = New System.Drawing.Point(6, 249)
        Me.GroupBox_Zip_SmartUnZip.Name = "GroupBox_Zip_SmartUnZip"
        Me.GroupBox_Zip_SmartUnZip.Size = New System.Drawing.Size(184, 49)
        Me.GroupBox_Zip_SmartUnZip.TabIndex = 18
        Me.GroupBox_Zip_SmartUnZip.TabStop = False
        Me.GroupBox_Zip_SmartUnZip.Text = "Smart Extraction"
        '
        'CheckBox_Zip_SmartUnzip
        '
        Me.CheckBox_Zip_SmartUnzip.AutoSize = True
        Me.CheckBox_Zip_SmartUnzip.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox_Zip_SmartUnzip.ForeColor = System.Drawing.Color.Black
        Me.CheckBox_Zip_SmartUnzip.Location = New System.Drawing.Point(9, 20)
        Me.CheckBox_Zip_SmartUnzip.Name = "CheckBox_Zip_SmartUnzip"
        Me.CheckBox_Zip_SmartUnzip.Size = New System.Drawing.Size(168, 17)
        Me.CheckBox_Zip_SmartUnzip.TabIndex = 13
        Me.CheckBox_Zip_SmartUnzip.Text = "Enable Smart Extractions"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Zip_SmartUnzip, "Allow to extract ZIP archives even if there is more blocks needed" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "OR even if there is missing fil" & _
                "es (that doesn't contains ZIP archives).")
        Me.CheckBox_Zip_SmartUnzip.UseVisualStyleBackColor = False
        '
        'GroupBox_Zip_AppendSettings
        '
        Me.GroupBox_Zip_AppendSettings.Controls.Add(Me.RadioButton_Zip_AppendFolder)
        Me.GroupBox_Zip_AppendSettings.Controls.Add(Me.RadioButton_Zip_JustAsIs)
        Me.GroupBox_Zip_AppendSettings.Controls.Add(Me.RadioButton_Zip_AppendArchive)
        Me.GroupBox_Zip_AppendSettings.Location = New System.Drawing.Point(6, 148)
        Me.GroupBox_Zip_AppendSettings.Name = "GroupBox_Zip_AppendSettings"
        Me.GroupBox_Zip_AppendSettings.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox_Zip_AppendSettings.Size = New System.Drawing.Size(680, 95)
        Me.GroupBox_Zip_AppendSettings.TabIndex = 16
        Me.GroupBox_Zip_AppendSettings.TabStop = False
        Me.GroupBox_Zip_AppendSettings.Text = "Append Settings"
        '
        'RadioButton_Zip_AppendFolder
        '
        Me.RadioButton_Zip_AppendFolder.AutoSize = True
        Me.RadioButton_Zip_AppendFolder.Location = New System.Drawing.Point(8, 21)
        Me.RadioButton_Zip_AppendFolder.Name = "RadioButton_Zip_AppendFolder"
        Me.RadioButton_Zip_AppendFolder.Size = New System.Drawing.Size(122, 17)
        Me.RadioButton_Zip_AppendFolder.TabIndex = 13
        Me.RadioButton_Zip_AppendFolder.Text = "Append folder name"
        Me.ToolTip1.SetToolTip(Me.RadioButton_Zip_AppendFolder, "Append folder name that contains ZIP archives")
        Me.RadioButton_Zip_AppendFolder.UseVisualStyleBackColor = True
        '
        'RadioButton_Zip_JustAsIs
        '
        Me.RadioButton_Zip_JustAsIs.AutoSize = True
        Me.RadioButton_Zip_JustAsIs.Checked = True
        Me.RadioButton_Zip_JustAsIs.Location = New System.Drawing.Point(8, 67)
        Me.RadioButton_Zip_JustAsIs.Name = "RadioButton_Zip_JustAsIs"
        Me.RadioButton_Zip_JustAsIs.Size = New System.Drawing.Size(116, 17)
        Me.RadioButton_Zip_JustAsIs.TabIndex = 12
        Me.RadioButton_Zip_JustAsIs.TabStop = True
        Me.RadioButton_Zip_JustAsIs.Text = "Just extract it as is"
        Me.ToolTip1.SetToolTip(Me.RadioButton_Zip_JustAsIs, "Don't append, Extract archives as is")
        Me.RadioButton_Zip_JustAsIs.UseVisualStyleBackColor = True
        '
        'RadioButton_Zip_AppendArchive
        '
        Me.RadioButton_Zip_AppendArchive.AutoSize = True
        Me.RadioButton_Zip_AppendArchive.Location = New System.Drawing.Point(8, 44)
        Me.RadioButton_Zip_AppendArchive.Name = "RadioButton_Zip_AppendArchive"
        Me.RadioButton_Zip_AppendArchive.Size = New System.Drawing.Size(129, 17)
        Me.RadioButton_Zip_AppendArchive.TabIndex = 11
        Me.RadioButton_Zip_AppendArchive.Text = "Append archive name"
        Me.ToolTip1.SetToolTip(Me.RadioButton_Zip_AppendArchive, "Append archive name")
        Me.RadioButton_Zip_AppendArchive.UseVisualStyleBackColor = True
        '
        'GroupBox_Zip_Settings
        '
        Me.GroupBox_Zip_Settings.Controls.Add(Me.RadioButton_Zip_None)
        Me.GroupBox_Zip_Settings.Controls.Add(Me.RadioButton_Zip_UnzipToAnotherPath)
        Me.GroupBox_Zip_Settings.Controls.Add(Me.RadioButton_Zip_UnzipToSamePath)
        Me.GroupBox_Zip_Settings.Controls.Add(Me.Button_Zip_UnzipPathBrowser)
        Me.GroupBox_Zip_Settings.Controls.Add(Me.TextBox_Zip_UnzipPath)
        Me.GroupBox_Zip_Settings.Location = New System.Drawing.Point(6, 11)
        Me.GroupBox_Zip_Settings.Name = "GroupBox_Zip_Settings"
        Me.GroupBox_Zip_Settings.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox_Zip_Settings.Size = New System.Drawing.Size(680, 131)
        Me.GroupBox_Zip_Settings.TabIndex = 15
        Me.GroupBox_Zip_Settings.TabStop = False
        Me.GroupBox_Zip_Settings.Text = "ZIP Extraction Settings"
        '
        'RadioButton_Zip_None
        '
        Me.RadioButton_Zip_None.AutoSize = True
        Me.RadioButton_Zip_None.Checked = True
        Me.RadioButton_Zip_None.Location = New System.Drawing.Point(8, 21)
        Me.RadioButton_Zip_None.Name = "RadioButton_Zip_None"
        Me.RadioButton_Zip_None.Size = New System.Drawing.Size(50, 17)
        Me.RadioButton_Zip_None.TabIndex = 10
        Me.RadioButton_Zip_None.TabStop = True
        Me.RadioButton_Zip_None.Text = "None"
        Me.ToolTip1.SetToolTip(Me.RadioButton_Zip_None, "Don't extract ZIP archives")
        Me.RadioButton_Zip_None.UseVisualStyleBackColor = True
        '
        'RadioButton_Zip_UnzipToAnotherPath
        '
        Me.RadioButton_Zip_UnzipToAnotherPath.AutoSize = True
        Me.RadioButton_Zip_UnzipToAnotherPath.Location = New System.Drawing.Point(8, 67)
        Me.RadioButton_Zip_UnzipToAnotherPath.Name = "RadioButton_Zip_UnzipToAnotherPath"
        Me.RadioButton_Zip_UnzipToAnotherPath.Size = New System.Drawing.Size(139, 17)
        Me.RadioButton_Zip_UnzipToAnotherPath.TabIndex = 9
        Me.RadioButton_Zip_UnzipToAnotherPath.Text = "Extract to another path"
        Me.ToolTip1.SetToolTip(Me.RadioButton_Zip_UnzipToAnotherPath, "Extract ZIP archives to another folder path")
        Me.RadioButton_Zip_UnzipToAnotherPath.UseVisualStyleBackColor = True
        '
        'RadioButton_Zip_UnzipToSamePath
        '
        Me.RadioButton_Zip_UnzipToSamePath.AutoSize = True
        Me.RadioButton_Zip_UnzipToSamePath.Location = New System.Drawing.Point(8, 44)
        Me.RadioButton_Zip_UnzipToSamePath.Name = "RadioButton_Zip_UnzipToSamePath"
        Me.RadioButton_Zip_UnzipToSamePath.Size = New System.Drawing.Size(176, 17)
        Me.RadioButton_Zip_UnzipToSamePath.TabIndex = 8
        Me.RadioButton_Zip_UnzipToSamePath.Text = "Extract to the same folder path"
        Me.ToolTip1.SetToolTip(Me.RadioButton_Zip_UnzipToSamePath, "Extract ZIP archives to same folder path")
        Me.RadioButton_Zip_UnzipToSamePath.UseVisualStyleBackColor = True
        '
        'Button_Zip_UnzipPathBrowser
        '
        Me.Button_Zip_UnzipPathBrowser.Enabled = False
        Me.Button_Zip_UnzipPathBrowser.Location = New System.Drawing.Point(628, 92)
        Me.Button_Zip_UnzipPathBrowser.Name = "Button_Zip_UnzipPathBrowser"
        Me.Button_Zip_UnzipPathBrowser.Size = New System.Drawing.Size(33, 23)
        Me.Button_Zip_UnzipPathBrowser.TabIndex = 3
        Me.Button_Zip_UnzipPathBrowser.Text = "B"
        Me.ToolTip1.SetToolTip(Me.Button_Zip_UnzipPathBrowser, "Browse for folder location")
        Me.Button_Zip_UnzipPathBrowser.UseVisualStyleBackColor = True
        '
        'TextBox_Zip_UnzipPath
        '
        Me.TextBox_Zip_UnzipPath.Enabled = False
        Me.TextBox_Zip_UnzipPath.ForeColor = System.Drawing.Color.Black
        Me.TextBox_Zip_UnzipPath.Location = New System.Drawing.Point(8, 94)
        Me.TextBox_Zip_UnzipPath.Name = "TextBox_Zip_UnzipPath"
        Me.TextBox_Zip_UnzipPath.Size = New System.Drawing.Size(602, 20)
        Me.TextBox_Zip_UnzipPath.TabIndex = 2
        '
        'TabPage_Join
        '
        Me.TabPage_Join.Controls.Add(Me.GroupBox_Join_OverwriteRename)
        Me.TabPage_Join.Controls.Add(Me.GroupBox_Join)
        Me.TabPage_Join.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Join.Name = "TabPage_Join"
        Me.TabPage_Join.Size = New System.Drawing.Size(701, 366)
        Me.TabPage_Join.TabIndex = 6
        Me.TabPage_Join.Text = "Join Settings"
        Me.TabPage_Join.UseVisualStyleBackColor = True
        '
        'GroupBox_Join_OverwriteRename
        '
        Me.GroupBox_Join_OverwriteRename.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox_Join_OverwriteRename.Controls.Add(Me.RadioButton_Join_OverwriteRename_Overwrite)
        Me.GroupBox_Join_OverwriteRename.Controls.Add(Me.RadioButton_Join_OverwriteRename_Rename)
        Me.GroupBox_Join_OverwriteRename.Controls.Add(Me.RadioButton_Join_OverwriteRename_Skip)
        Me.GroupBox_Join_OverwriteRename.Location = New System.Drawing.Point(6, 167)
        Me.GroupBox_Join_OverwriteRename.Name = "GroupBox_Join_OverwriteRename"
        Me.GroupBox_Join_OverwriteRename.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox_Join_OverwriteRename.Size = New System.Drawing.Size(675, 90)
        Me.GroupBox_Join_OverwriteRename.TabIndex = 1
        Me.GroupBox_Join_OverwriteRename.TabStop = False
        Me.GroupBox_Join_OverwriteRename.Text = "When file already exists"
        '
        'RadioButton_Join_OverwriteRename_Overwrite
        '
        Me.RadioButton_Join_OverwriteRename_Overwrite.AutoSize = True
        Me.RadioButton_Join_OverwriteRename_Overwrite.Location = New System.Drawing.Point(8, 59)
        Me.RadioButton_Join_OverwriteRename_Overwrite.Name = "RadioButton_Join_OverwriteRename_Overwrite"
        Me.RadioButton_Join_OverwriteRename_Overwrite.Size = New System.Drawing.Size(149, 17)
        Me.RadioButton_Join_OverwriteRename_Overwrite.TabIndex = 5
        Me.RadioButton_Join_OverwriteRename_Overwrite.Text = "Overwrite the existing file"
        Me.RadioButton_Join_OverwriteRename_Overwrite.UseVisualStyleBackColor = True
        '
        'RadioButton_Join_OverwriteRename_Rename
        '
        Me.RadioButton_Join_OverwriteRename_Rename.AutoSize = True
        Me.RadioButton_Join_OverwriteRename_Rename.Location = New System.Drawing.Point(8, 40)
        Me.RadioButton_Join_OverwriteRename_Rename.Name = "RadioButton_Join_OverwriteRename_Rename"
        Me.RadioButton_Join_OverwriteRename_Rename.Size = New System.Drawing.Size(132, 17)
        Me.RadioButton_Join_OverwriteRename_Rename.TabIndex = 4
        Me.RadioButton_Join_OverwriteRename_Rename.Text = "Rename the joined file"
        Me.RadioButton_Join_OverwriteRename_Rename.UseVisualStyleBackColor = True
        '
        'RadioButton_Join_OverwriteRename_Skip
        '
        Me.RadioButton_Join_OverwriteRename_Skip.AutoSize = True
        Me.RadioButton_Join_OverwriteRename_Skip.Checked = True
        Me.RadioButton_Join_OverwriteRename_Skip.Location = New System.Drawing.Point(8, 21)
        Me.RadioButton_Join_OverwriteRename_Skip.Name = "RadioButton_Join_OverwriteRename_Skip"
        Me.RadioButton_Join_OverwriteRename_Skip.Size = New System.Drawing.Size(64, 17)
        Me.RadioButton_Join_OverwriteRename_Skip.TabIndex = 3
        Me.RadioButton_Join_OverwriteRename_Skip.TabStop = True
        Me.RadioButton_Join_OverwriteRename_Skip.Text = "Skip join"
        Me.RadioButton_Join_OverwriteRename_Skip.UseVisualStyleBackColor = True
        '
        'GroupBox_Join
        '
        Me.GroupBox_Join.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox_Join.Controls.Add(Me.Button_Join_PathBrowse)
        Me.GroupBox_Join.Controls.Add(Me.CheckBox_Join_Path)
        Me.GroupBox_Join.Controls.Add(Me.TextBox_Join_Path)
        Me.GroupBox_Join.Controls.Add(Me.CheckBox_Join_All)
        Me.GroupBox_Join.Controls.Add(Me.CheckBox_Join_Auto)
        Me.GroupBox_Join.Controls.Add(Me.TextBox_Join_Contains)
        Me.GroupBox_Join.Location = New System.Drawing.Point(6, 11)
        Me.GroupBox_Join.Name = "GroupBox_Join"
        Me.GroupBox_Join.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox_Join.Size = New System.Drawing.Size(675, 150)
        Me.GroupBox_Join.TabIndex = 0
        Me.GroupBox_Join.TabStop = False
        Me.GroupBox_Join.Text = "Join Settings"
        '
        'Button_Join_PathBrowse
        '
        Me.Button_Join_PathBrowse.Enabled = False
        Me.Button_Join_PathBrowse.Location = New System.Drawing.Point(627, 110)
        Me.Button_Join_PathBrowse.Name = "Button_Join_PathBrowse"
        Me.Button_Join_PathBrowse.Size = New System.Drawing.Size(33, 23)
        Me.Button_Join_PathBrowse.TabIndex = 11
        Me.Button_Join_PathBrowse.Text = "B"
        Me.ToolTip1.SetToolTip(Me.Button_Join_PathBrowse, "Browse for folder location")
        Me.Button_Join_PathBrowse.UseVisualStyleBackColor = True
        '
        'CheckBox_Join_Path
        '
        Me.CheckBox_Join_Path.AutoSize = True
        Me.CheckBox_Join_Path.Location = New System.Drawing.Point(8, 89)
        Me.CheckBox_Join_Path.Name = "CheckBox_Join_Path"
        Me.CheckBox_Join_Path.Size = New System.Drawing.Size(197, 17)
        Me.CheckBox_Join_Path.TabIndex = 10
        Me.CheckBox_Join_Path.Text = "Join all split-ed files to another path"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Join_Path, "Check this box if you want to join files to another location.")
        Me.CheckBox_Join_Path.UseVisualStyleBackColor = True
        '
        'TextBox_Join_Path
        '
        Me.TextBox_Join_Path.Enabled = False
        Me.TextBox_Join_Path.ForeColor = System.Drawing.Color.Black
        Me.TextBox_Join_Path.Location = New System.Drawing.Point(8, 112)
        Me.TextBox_Join_Path.Name = "TextBox_Join_Path"
        Me.TextBox_Join_Path.Size = New System.Drawing.Size(602, 20)
        Me.TextBox_Join_Path.TabIndex = 9
        '
        'CheckBox_Join_All
        '
        Me.CheckBox_Join_All.AutoSize = True
        Me.CheckBox_Join_All.Location = New System.Drawing.Point(8, 70)
        Me.CheckBox_Join_All.Name = "CheckBox_Join_All"
        Me.CheckBox_Join_All.Size = New System.Drawing.Size(153, 17)
        Me.CheckBox_Join_All.TabIndex = 8
        Me.CheckBox_Join_All.Text = "Always join all split-ed files"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Join_All, "Check this box if you want to auto join all files.")
        Me.CheckBox_Join_All.UseVisualStyleBackColor = True
        '
        'CheckBox_Join_Auto
        '
        Me.CheckBox_Join_Auto.AutoSize = True
        Me.CheckBox_Join_Auto.Location = New System.Drawing.Point(8, 21)
        Me.CheckBox_Join_Auto.Name = "CheckBox_Join_Auto"
        Me.CheckBox_Join_Auto.Size = New System.Drawing.Size(455, 17)
        Me.CheckBox_Join_Auto.TabIndex = 7
        Me.CheckBox_Join_Auto.TabStop = False
        Me.CheckBox_Join_Auto.Text = "Auto join split-ed files if it's filename contains : ( Separate each string with v" & _
            "ertical bar '|' )"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Join_Auto, "Check this box if you want to auto join files if it's name has one of these words" & _
                ".")
        Me.CheckBox_Join_Auto.UseVisualStyleBackColor = True
        '
        'TextBox_Join_Contains
        '
        Me.TextBox_Join_Contains.Enabled = False
        Me.TextBox_Join_Contains.ForeColor = System.Drawing.Color.Black
        Me.TextBox_Join_Contains.Location = New System.Drawing.Point(8, 43)
        Me.TextBox_Join_Contains.Name = "TextBox_Join_Contains"
        Me.TextBox_Join_Contains.Size = New System.Drawing.Size(652, 20)
        Me.TextBox_Join_Contains.TabIndex = 6
        '
        'TabPage_FolderSettings
        '
        Me.TabPage_FolderSettings.Controls.Add(Me.GroupBox_FolderRenameSettings)
        Me.TabPage_FolderSettings.Controls.Add(Me.GroupBox_FolderMoveSettings)
        Me.TabPage_FolderSettings.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_FolderSettings.Name = "TabPage_FolderSettings"
        Me.TabPage_FolderSettings.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_FolderSettings.Size = New System.Drawing.Size(701, 366)
        Me.TabPage_FolderSettings.TabIndex = 2
        Me.TabPage_FolderSettings.Text = "Folder Settings"
        Me.TabPage_FolderSettings.UseVisualStyleBackColor = True
        '
        'GroupBox_FolderRenameSettings
        '
        Me.GroupBox_FolderRenameSettings.Controls.Add(Me.CheckBox_Folder_RenameAndAddSizeDupe)
        Me.GroupBox_FolderRenameSettings.Controls.Add(Me.CheckBox_FolderSettings_FixGroupNames)
        Me.GroupBox_FolderRenameSettings.Controls.Add(Me.CheckBox_FolderSettings_UnwantedCharacters)
        Me.GroupBox_FolderRenameSettings.Controls.Add(Me.CheckBox_FolderSettings_RenameAddSize)
        Me.GroupBox_FolderRenameSettings.Controls.Add(Me.Button_FolderSettings_RemoveGroup)
        Me.GroupBox_FolderRenameSettings.Controls.Add(Me.Button_FolderSettings_AddGroup)
        Me.GroupBox_FolderRenameSettings.Controls.Add(Me.ComboBox_FolderSettings_FixGroupNames)
        Me.GroupBox_FolderRenameSettings.Controls.Add(Me.TextBox_FolderSettings_UnwantedCharacters)
        Me.GroupBox_FolderRenameSettings.Location = New System.Drawing.Point(6, 117)
        Me.GroupBox_FolderRenameSettings.Name = "GroupBox_FolderRenameSettings"
        Me.GroupBox_FolderRenameSettings.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox_FolderRenameSettings.Size = New System.Drawing.Size(680, 178)
        Me.GroupBox_FolderRenameSettings.TabIndex = 1
        Me.GroupBox_FolderRenameSettings.TabStop = False
        Me.GroupBox_FolderRenameSettings.Text = "Folder Rename Settings"
        '
        'CheckBox_Folder_RenameAndAddSizeDupe
        '
        Me.CheckBox_Folder_RenameAndAddSizeDupe.AutoSize = True
        Me.CheckBox_Folder_RenameAndAddSizeDupe.Enabled = False
        Me.CheckBox_Folder_RenameAndAddSizeDupe.Location = New System.Drawing.Point(8, 145)
        Me.CheckBox_Folder_RenameAndAddSizeDupe.Name = "CheckBox_Folder_RenameAndAddSizeDupe"
        Me.CheckBox_Folder_RenameAndAddSizeDupe.Size = New System.Drawing.Size(483, 17)
        Me.CheckBox_Folder_RenameAndAddSizeDupe.TabIndex = 12
        Me.CheckBox_Folder_RenameAndAddSizeDupe.TabStop = False
        Me.CheckBox_Folder_RenameAndAddSizeDupe.Text = "Rename completed folders that contains more than one verification" & Global.Microsoft.VisualBasic.ChrW(160) & "files in the en" & _
            "d of operation"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Folder_RenameAndAddSizeDupe, resources.GetString("CheckBox_Folder_RenameAndAddSizeDupe.ToolTip"))
        Me.CheckBox_Folder_RenameAndAddSizeDupe.UseVisualStyleBackColor = True
        Me.CheckBox_Folder_RenameAndAddSizeDupe.Visible = False
        '
        'CheckBox_FolderSettings_FixGroupNames
        '
        Me.CheckBox_FolderSettings_FixGroupNames.AutoSize = True
        Me.CheckBox_FolderSettings_FixGroupNames.Enabled = False
        Me.CheckBox_FolderSettings_FixGroupNames.Location = New System.Drawing.Point(8, 93)
        Me.CheckBox_FolderSettings_FixGroupNames.Name = "CheckBox_FolderSettings_FixGroupNames"
        Me.CheckBox_FolderSettings_FixGroupNames.Size = New System.Drawing.Size(246, 17)
        Me.CheckBox_FolderSettings_FixGroupNames.TabIndex = 11
        Me.CheckBox_FolderSettings_FixGroupNames.TabStop = False
        Me.CheckBox_FolderSettings_FixGroupNames.Text = "Also fix Group names when renaming folders :"
        Me.ToolTip1.SetToolTip(Me.CheckBox_FolderSettings_FixGroupNames, "Check this box if you want to fix group names (TEAM names) when renaming folders." & _
                "")
        Me.CheckBox_FolderSettings_FixGroupNames.UseVisualStyleBackColor = True
        '
        'CheckBox_FolderSettings_UnwantedCharacters
        '
        Me.CheckBox_FolderSettings_UnwantedCharacters.AutoSize = True
        Me.CheckBox_FolderSettings_UnwantedCharacters.Enabled = False
        Me.CheckBox_FolderSettings_UnwantedCharacters.Location = New System.Drawing.Point(8, 40)
        Me.CheckBox_FolderSettings_UnwantedCharacters.Name = "CheckBox_FolderSettings_UnwantedCharacters"
        Me.CheckBox_FolderSettings_UnwantedCharacters.Size = New System.Drawing.Size(495, 17)
        Me.CheckBox_FolderSettings_UnwantedCharacters.TabIndex = 10
        Me.CheckBox_FolderSettings_UnwantedCharacters.TabStop = False
        Me.CheckBox_FolderSettings_UnwantedCharacters.Text = "Also remove unwanted characters from folders name : ( Separate each string with ve" & _
            "rtical bar '|' )"
        Me.ToolTip1.SetToolTip(Me.CheckBox_FolderSettings_UnwantedCharacters, "Check this box if you want to remove unwanted characters from folder name." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Characters seperated w" & _
                "ith ASCII character vertical bar ( | )")
        Me.CheckBox_FolderSettings_UnwantedCharacters.UseVisualStyleBackColor = True
        '
        'CheckBox_FolderSettings_RenameAddSize
        '
        Me.CheckBox_FolderSettings_RenameAddSize.AutoSize = True
        Me.CheckBox_FolderSettings_RenameAddSize.Location = New System.Drawing.Point(8, 21)
        Me.CheckBox_FolderSettings_RenameAddSize.Name = "CheckBox_FolderSettings_RenameAddSize"
        Me.CheckBox_FolderSettings_RenameAddSize.Size = New System.Drawing.Size(260, 17)
        Me.CheckBox_FolderSettings_RenameAddSize.TabIndex = 9
        Me.CheckBox_FolderSettings_RenameAddSize.TabStop = False
        Me.CheckBox_FolderSettings_RenameAddSize.Text = "Rename and add folder size to completed folders"
        Me.ToolTip1.SetToolTip(Me.CheckBox_FolderSettings_RenameAddSize, "Check this box if you want to rename completed folders and also add it's size.")
        Me.CheckBox_FolderSettings_RenameAddSize.UseVisualStyleBackColor = True
        '
        'Button_FolderSettings_RemoveGroup
        '
        Me.Button_FolderSettings_RemoveGroup.Location = New System.Drawing.Point(556, 113)
        Me.Button_FolderSettings_RemoveGroup.Name = "Button_FolderSettings_RemoveGroup"
        Me.Button_FolderSettings_RemoveGroup.Size = New System.Drawing.Size(103, 23)
        Me.Button_FolderSettings_RemoveGroup.TabIndex = 8
        Me.Button_FolderSettings_RemoveGroup.Text = "Remove Group"
        Me.Button_FolderSettings_RemoveGroup.UseVisualStyleBackColor = True
        '
        'Button_FolderSettings_AddGroup
        '
        Me.Button_FolderSettings_AddGroup.Location = New System.Drawing.Point(418, 114)
        Me.Button_FolderSettings_AddGroup.Name = "Button_FolderSettings_AddGroup"
        Me.Button_FolderSettings_AddGroup.Size = New System.Drawing.Size(132, 23)
        Me.Button_FolderSettings_AddGroup.TabIndex = 7
        Me.Button_FolderSettings_AddGroup.Text = "Add Group to the list"
        Me.Button_FolderSettings_AddGroup.UseVisualStyleBackColor = True
        '
        'ComboBox_FolderSettings_FixGroupNames
        '
        Me.ComboBox_FolderSettings_FixGroupNames.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.ComboBox_FolderSettings_FixGroupNames.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ComboBox_FolderSettings_FixGroupNames.BackColor = System.Drawing.SystemColors.Window
        Me.ComboBox_FolderSettings_FixGroupNames.DropDownHeight = 70
        Me.ComboBox_FolderSettings_FixGroupNames.DropDownWidth = 246
        Me.ComboBox_FolderSettings_FixGroupNames.ForeColor = System.Drawing.Color.Black
        Me.ComboBox_FolderSettings_FixGroupNames.FormattingEnabled = True
        Me.ComboBox_FolderSettings_FixGroupNames.IntegralHeight = False
        Me.ComboBox_FolderSettings_FixGroupNames.ItemHeight = 13
        Me.ComboBox_FolderSettings_FixGroupNames.Location = New System.Drawing.Point(8, 115)
        Me.ComboBox_FolderSettings_FixGroupNames.Name = "ComboBox_FolderSettings_FixGroupNames"
        Me.ComboBox_FolderSettings_FixGroupNames.Size = New System.Drawing.Size(404, 21)
        Me.ComboBox_FolderSettings_FixGroupNames.Sorted = True
        Me.ComboBox_FolderSettings_FixGroupNames.TabIndex = 6
        '
        'TextBox_FolderSettings_UnwantedCharacters
        '
        Me.TextBox_FolderSettings_UnwantedCharacters.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_FolderSettings_UnwantedCharacters.Enabled = False
        Me.TextBox_FolderSettings_UnwantedCharacters.ForeColor = System.Drawing.Color.Black
        Me.TextBox_FolderSettings_UnwantedCharacters.Location = New System.Drawing.Point(8, 63)
        Me.TextBox_FolderSettings_UnwantedCharacters.Name = "TextBox_FolderSettings_UnwantedCharacters"
        Me.TextBox_FolderSettings_UnwantedCharacters.Size = New System.Drawing.Size(651, 20)
        Me.TextBox_FolderSettings_UnwantedCharacters.TabIndex = 4
        Me.TextBox_FolderSettings_UnwantedCharacters.WordWrap = False
        '
        'GroupBox_FolderMoveSettings
        '
        Me.GroupBox_FolderMoveSettings.Controls.Add(Me.CheckBox_Folder_MoveDupe)
        Me.GroupBox_FolderMoveSettings.Controls.Add(Me.CheckBox_FolderSettings_Move)
        Me.GroupBox_FolderMoveSettings.Controls.Add(Me.Button_FolderSettings_BrowsePath)
        Me.GroupBox_FolderMoveSettings.Controls.Add(Me.TextBox_FolderSettings_MovePath)
        Me.GroupBox_FolderMoveSettings.Location = New System.Drawing.Point(6, 11)
        Me.GroupBox_FolderMoveSettings.Name = "GroupBox_FolderMoveSettings"
        Me.GroupBox_FolderMoveSettings.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox_FolderMoveSettings.Size = New System.Drawing.Size(680, 100)
        Me.GroupBox_FolderMoveSettings.TabIndex = 0
        Me.GroupBox_FolderMoveSettings.TabStop = False
        Me.GroupBox_FolderMoveSettings.Text = "Folder Move Settings"
        '
        'CheckBox_Folder_MoveDupe
        '
        Me.CheckBox_Folder_MoveDupe.AutoSize = True
        Me.CheckBox_Folder_MoveDupe.Enabled = False
        Me.CheckBox_Folder_MoveDupe.Location = New System.Drawing.Point(8, 71)
        Me.CheckBox_Folder_MoveDupe.Name = "CheckBox_Folder_MoveDupe"
        Me.CheckBox_Folder_MoveDupe.Size = New System.Drawing.Size(489, 17)
        Me.CheckBox_Folder_MoveDupe.TabIndex = 8
        Me.CheckBox_Folder_MoveDupe.TabStop = False
        Me.CheckBox_Folder_MoveDupe.Text = "Move completed folders that contains more than one verification" & Global.Microsoft.VisualBasic.ChrW(160) & "files in the end " & _
            "of the operation"
        Me.ToolTip1.SetToolTip(Me.CheckBox_Folder_MoveDupe, resources.GetString("CheckBox_Folder_MoveDupe.ToolTip"))
        Me.CheckBox_Folder_MoveDupe.UseVisualStyleBackColor = True
        Me.CheckBox_Folder_MoveDupe.Visible = False
        '
        'CheckBox_FolderSettings_Move
        '
        Me.CheckBox_FolderSettings_Move.AutoSize = True
        Me.CheckBox_FolderSettings_Move.Location = New System.Drawing.Point(8, 21)
        Me.CheckBox_FolderSettings_Move.Name = "CheckBox_FolderSettings_Move"
        Me.CheckBox_FolderSettings_Move.Size = New System.Drawing.Size(160, 17)
        Me.CheckBox_FolderSettings_Move.TabIndex = 7
        Me.CheckBox_FolderSettings_Move.TabStop = False
        Me.CheckBox_FolderSettings_Move.Text = "Move completed folders to :"
        Me.ToolTip1.SetToolTip(Me.CheckBox_FolderSettings_Move, "Check this box if you want to move the completed folders to another location.")
        Me.CheckBox_FolderSettings_Move.UseVisualStyleBackColor = True
        '
        'Button_FolderSettings_BrowsePath
        '
        Me.Button_FolderSettings_BrowsePath.Enabled = False
        Me.Button_FolderSettings_BrowsePath.Location = New System.Drawing.Point(626, 40)
        Me.Button_FolderSettings_BrowsePath.Name = "Button_FolderSettings_BrowsePath"
        Me.Button_FolderSettings_BrowsePath.Size = New System.Drawing.Size(33, 23)
        Me.Button_FolderSettings_BrowsePath.TabIndex = 4
        Me.Button_FolderSettings_BrowsePath.Text = "B"
        Me.ToolTip1.SetToolTip(Me.Button_FolderSettings_BrowsePath, "Browse for folder location")
        Me.Button_FolderSettings_BrowsePath.UseVisualStyleBackColor = True
        '
        'TextBox_FolderSettings_MovePath
        '
        Me.TextBox_FolderSettings_MovePath.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_FolderSettings_MovePath.Enabled = False
        Me.TextBox_FolderSettings_MovePath.ForeColor = System.Drawing.Color.Black
        Me.TextBox_FolderSettings_MovePath.Location = New System.Drawing.Point(8, 42)
        Me.TextBox_FolderSettings_MovePath.Name = "TextBox_FolderSettings_MovePath"
        Me.TextBox_FolderSettings_MovePath.Size = New System.Drawing.Size(612, 20)
        Me.TextBox_FolderSettings_MovePath.TabIndex = 3
        '
        'TabPage_Misc
        '
        Me.TabPage_Misc.AutoScroll = True
        Me.TabPage_Misc.Controls.Add(Me.GroupBox_ShellExtensions)
        Me.TabPage_Misc.Controls.Add(Me.Label_MustAdmin)
        Me.TabPage_Misc.Controls.Add(Me.GroupBox_Updates)
        Me.TabPage_Misc.Controls.Add(Me.GroupBox_AssociateFiles)
        Me.TabPage_Misc.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Misc.Name = "TabPage_Misc"
        Me.TabPage_Misc.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Misc.Size = New System.Drawing.Size(701, 366)
        Me.TabPage_Misc.TabIndex = 3
        Me.TabPage_Misc.Text = "Misc"
        Me.TabPage_Misc.UseVisualStyleBackColor = True
        '
        'GroupBox_ShellExtensions
        '
        Me.GroupBox_ShellExtensions.Controls.Add(Me.Button_UnRegisterShell)
        Me.GroupBox_ShellExtensions.Controls.Add(Me.Button_RegisterShell)
        Me.GroupBox_ShellExtensions.Location = New System.Drawing.Point(351, 90)
        Me.GroupBox_ShellExtensions.Name = "GroupBox_ShellExtensions"
        Me.GroupBox_ShellExtensions.Size = New System.Drawing.Size(237, 71)
        Me.GroupBox_ShellExtensions.TabIndex = 18
        Me.GroupBox_ShellExtensions.TabStop = False
        Me.GroupBox_ShellExtensions.Text = "Shell Extensions"
        '
        'Button_UnRegisterShell
        '
        Me.Button_UnRegisterShell.Location = New System.Drawing.Point(122, 28)
        Me.Button_UnRegisterShell.Name = "Button_UnRegisterShell"
        Me.Button_UnRegisterShell.Size = New System.Drawing.Size(107, 23)
        Me.Button_UnRegisterShell.TabIndex = 1
        Me.Button_UnRegisterShell.Text = "Unregister"
        Me.Button_UnRegisterShell.UseVisualStyleBackColor = True
        '
        'Button_RegisterShell
        '
        Me.Button_RegisterShell.Location = New System.Drawing.Point(9, 28)
        Me.Button_RegisterShell.Name = "Button_RegisterShell"
        Me.Button_RegisterShell.Size = New System.Drawing.Size(107, 23)
        Me.Button_RegisterShell.TabIndex = 0
        Me.Button_RegisterShell.Text = "Register"
        Me.Button_RegisterShell.UseVisualStyleBackColor = True
        '
        'Label_MustAdmin
        '
        Me.Label_MustAdmin.AutoSize = True
        Me.Label_MustAdmin.ForeColor = System.Drawing.Color.Red
        Me.Label_MustAdmin.Location = New System.Drawing.Point(218, 60)
        Me.Label_MustAdmin.Name = "Label_MustAdmin"
        Me.Label_MustAdmin.Size = New System.Drawing.Size(263, 13)
        Me.Label_MustAdmin.TabIndex = 17
        Me.Label_MustAdmin.Text = "Must Running As Admin for Windows Vista and Above"
        Me.Label_MustAdmin.Visible = False
        '
        'GroupBox_Updates
        '
        Me.GroupBox_Updates.AutoSize = True
        Me.GroupBox_Updates.Controls.Add(Me.CheckBox_Updates_Automatically)
        Me.GroupBox_Updates.Controls.Add(Me.Button_CheckForUpdates)
        Me.GroupBox_Updates.Location = New System.Drawing.Point(108, 167)
        Me.GroupBox_Updates.Name = "GroupBox_Updates"
        Me.GroupBox_Updates.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox_Updates.Size = New System.Drawing.Size(480, 102)
        Me.GroupBox_Updates.TabIndex = 6
        Me.GroupBox_Updates.TabStop = False
        Me.GroupBox_Updates.Text = "Updates"
        '
        'CheckBox_Updates_Automatically
        '
        Me.CheckBox_Updates_Automatically.AutoSize = True
        Me.CheckBox_Updates_Automatically.Location = New System.Drawing.Point(10, 64)
        Me.CheckBox_Updates_Automatically.Name = "CheckBox_Updates_Automatically"
        Me.CheckBox_Updates_Automatically.Size = New System.Drawing.Size(257, 17)
        Me.CheckBox_Updates_Automatically.TabIndex = 19
        Me.CheckBox_Updates_Automatically.Text = "Automatically check for new updates when start"
        Me.CheckBox_Updates_Automatically.UseVisualStyleBackColor = True
        '
        'Button_CheckForUpdates
        '
        Me.Button_CheckForUpdates.Location = New System.Drawing.Point(9, 26)
        Me.Button_CheckForUpdates.Name = "Button_CheckForUpdates"
        Me.Button_CheckForUpdates.Size = New System.Drawing.Size(463, 23)
        Me.Button_CheckForUpdates.TabIndex = 3
        Me.Button_CheckForUpdates.Text = "Check for updates"
        Me.Button_CheckForUpdates.UseVisualStyleBackColor = True
        '
        'GroupBox_AssociateFiles
        '
        Me.GroupBox_AssociateFiles.AutoSize = True
        Me.GroupBox_AssociateFiles.Controls.Add(Me.Button_AssociateNo)
        Me.GroupBox_AssociateFiles.Controls.Add(Me.Button_AssociateYes)
        Me.GroupBox_AssociateFiles.Location = New System.Drawing.Point(108, 90)
        Me.GroupBox_AssociateFiles.Name = "GroupBox_AssociateFiles"
        Me.GroupBox_AssociateFiles.Padding = New System.Windows.Forms.Padding(5)
        Me.GroupBox_AssociateFiles.Size = New System.Drawing.Size(237, 71)
        Me.GroupBox_AssociateFiles.TabIndex = 5
        Me.GroupBox_AssociateFiles.TabStop = False
        Me.GroupBox_AssociateFiles.Text = "Associate PAR2, SFV, MD5 files ?"
        '
        'Button_AssociateNo
        '
        Me.Button_AssociateNo.Enabled = False
        Me.Button_AssociateNo.Location = New System.Drawing.Point(122, 27)
        Me.Button_AssociateNo.Name = "Button_AssociateNo"
        Me.Button_AssociateNo.Size = New System.Drawing.Size(107, 23)
        Me.Button_AssociateNo.TabIndex = 1
        Me.Button_AssociateNo.Text = "No"
        Me.Button_AssociateNo.UseVisualStyleBackColor = True
        '
        'Button_AssociateYes
        '
        Me.Button_AssociateYes.Location = New System.Drawing.Point(9, 27)
        Me.Button_AssociateYes.Name = "Button_AssociateYes"
        Me.Button_AssociateYes.Size = New System.Drawing.Size(107, 23)
        Me.Button_AssociateYes.TabIndex = 0
        Me.Button_AssociateYes.Text = "Yes"
        Me.Button_AssociateYes.UseVisualStyleBackColor = True
        '
        'TabPage_Logger
        '
        Me.TabPage_Logger.Controls.Add(Me.ListBox1)
        Me.TabPage_Logger.Controls.Add(Me.Button_SaveLog)
        Me.TabPage_Logger.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_Logger.Name = "TabPage_Logger"
        Me.TabPage_Logger.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_Logger.Size = New System.Drawing.Size(701, 366)
        Me.TabPage_Logger.TabIndex = 4
        Me.TabPage_Logger.Text = "Logger"
        Me.TabPage_Logger.UseVisualStyleBackColor = True
        '
        'ListBox1
        '
        Me.ListBox1.BackColor = System.Drawing.Color.White
        Me.ListBox1.FormattingEnabled = True
        Me.ListBox1.Location = New System.Drawing.Point(9, 12)
        Me.ListBox1.Name = "ListBox1"
        Me.ListBox1.ScrollAlwaysVisible = True
        Me.ListBox1.SelectionMode = System.Windows.Forms.SelectionMode.None
        Me.ListBox1.Size = New System.Drawing.Size(682, 303)
        Me.ListBox1.TabIndex = 31
        Me.ListBox1.TabStop = False
        Me.ListBox1.UseTabStops = False
        '
        'Button_SaveLog
        '
        Me.Button_SaveLog.Location = New System.Drawing.Point(9, 328)
        Me.Button_SaveLog.Name = "Button_SaveLog"
        Me.Button_SaveLog.Size = New System.Drawing.Size(682, 23)
        Me.Button_SaveLog.TabIndex = 30
        Me.Button_SaveLog.Text = "Save log"
        Me.Button_SaveLog.UseVisualStyleBackColor = True
        '
        'Button_OK
        '
        Me.Button_OK.Location = New System.Drawing.Point(644, 413)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(75, 23)
        Me.Button_OK.TabIndex = 2
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Label_Errors
        '
        Me.Label_Errors.AutoEllipsis = True
        Me.Label_Errors.ForeColor = System.Drawing.Color.Red
        Me.Label_Errors.Location = New System.Drawing.Point(12, 415)
        Me.Label_Errors.MaximumSize = New System.Drawing.Size(620, 21)
        Me.Label_Errors.MinimumSize = New System.Drawing.Size(620, 21)
        Me.Label_Errors.Name = "Label_Errors"
        Me.Label_Errors.Size = New System.Drawing.Size(620, 21)
        Me.Label_Errors.TabIndex = 3
        Me.Label_Errors.Text = "..."
        Me.Label_Errors.Visible = False
        '
        'BackgroundWorker_Updates
        '
        Me.BackgroundWorker_Updates.WorkerReportsProgress = True
        Me.BackgroundWorker_Updates.WorkerSupportsCancellation = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 50000
        Me.ToolTip1.InitialDelay = 500
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ReshowDelay = 100
        Me.ToolTip1.ShowAlways = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'SettingsDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(733, 446)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label_Errors)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.TabControl1)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SettingsDialog"
        Me.Padding = New System.Windows.Forms.Padding(10, 10, 10, 0)
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Settings"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage_Main.ResumeLayout(False)
        Me.GroupBox_PAR2Operation.ResumeLayout(False)
        Me.GroupBox_PAR2VerificationLevel.ResumeLayout(False)
        Me.GroupBox_Monitor.ResumeLayout(False)
        Me.GroupBox_Monitor.PerformLayout()
        CType(Me.NumericUpDown_Monitor_PathMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_Monitor_ScanMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_Delete.ResumeLayout(False)
        Me.GroupBox_Delete.PerformLayout()
        Me.GroupBox_GUI.ResumeLayout(False)
        Me.GroupBox_GUI.PerformLayout()
        Me.TabPage_RARExtractionSettings.ResumeLayout(False)
        Me.GroupBox_RARExtraction_RARPasswords.ResumeLayout(False)
        Me.GroupBox_RARExtraction_RARPasswords.PerformLayout()
        Me.GroupBox_SmartExtractions.ResumeLayout(False)
        Me.GroupBox_SmartExtractions.PerformLayout()
        Me.GroupBox_RenameExtractedFiles.ResumeLayout(False)
        Me.GroupBox_RenameExtractedFiles.PerformLayout()
        Me.GroupBox_AppendSettings.ResumeLayout(False)
        Me.GroupBox_AppendSettings.PerformLayout()
        Me.GroupBox_RARExtractionSettings.ResumeLayout(False)
        Me.GroupBox_RARExtractionSettings.PerformLayout()
        Me.TabPage_ZIPExtractionSettings.ResumeLayout(False)
        Me.GroupBox_Zip_PasswordList.ResumeLayout(False)
        Me.GroupBox_Zip_PasswordList.PerformLayout()
        Me.GroupBox_Zip_SmartUnZip.ResumeLayout(False)
        Me.GroupBox_Zip_SmartUnZip.PerformLayout()
        Me.GroupBox_Zip_AppendSettings.ResumeLayout(False)
        Me.GroupBox_Zip_AppendSettings.PerformLayout()
        Me.GroupBox_Zip_Settings.ResumeLayout(False)
        Me.GroupBox_Zip_Settings.PerformLayout()
        Me.TabPage_Join.ResumeLayout(False)
        Me.GroupBox_Join_OverwriteRename.ResumeLayout(False)
        Me.GroupBox_Join_OverwriteRename.PerformLayout()
        Me.GroupBox_Join.ResumeLayout(False)
        Me.GroupBox_Join.PerformLayout()
        Me.TabPage_FolderSettings.ResumeLayout(False)
        Me.GroupBox_FolderRenameSettings.ResumeLayout(False)
        Me.GroupBox_FolderRenameSettings.PerformLayout()
        Me.GroupBox_FolderMoveSettings.ResumeLayout(False)
        Me.GroupBox_FolderMoveSettings.PerformLayout()
        Me.TabPage_Misc.ResumeLayout(False)
        Me.TabPage_Misc.PerformLayout()
        Me.GroupBox_ShellExtensions.ResumeLayout(False)
        Me.GroupBox_Updates.ResumeLayout(False)
        Me.GroupBox_Updates.PerformLayout()
        Me.GroupBox_AssociateFiles.ResumeLayout(False)
        Me.TabPage_Logger.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
