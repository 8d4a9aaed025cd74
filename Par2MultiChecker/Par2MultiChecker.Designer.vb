Partial Class Par2MultiChecker
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Par2MultiChecker))
        Me.Par2ListView = New System.Windows.Forms.ListView()
        Me.QueueList = New System.Windows.Forms.ColumnHeader()
        Me.Results = New System.Windows.Forms.ColumnHeader()
        Me.Par2ImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.ContextMenuQueueList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuItem_SearchForFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItem_Binsearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItem_NZBIndex = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItem_NZBClub = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItem_NZBSearch = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItem_MysterBin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItem_BrowseLocation = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuItem_SkipCurrentFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuItem_RemoveFromList = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuItem_DeleteHash = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuItem_SortFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItem_SortAZ = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItem_SortZA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItem_MoveSelectedFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItem_Up = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuItem_Down = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenu_ShowFolderFileName = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuItem_ClearAllResults = New System.Windows.Forms.ToolStripMenuItem()
        Me.Par2BackgroundWorker = New System.ComponentModel.BackgroundWorker()
        Me.Par2BackgroundWorkerDragDrop = New System.ComponentModel.BackgroundWorker()
        Me.Par2GroupBoxResults = New System.Windows.Forms.GroupBox()
        Me.TextBox_Results = New System.Windows.Forms.TextBox()
        Me.Par2TreeView = New System.Windows.Forms.TreeView()
        Me.ContextMenuDetails = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExpandAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CollapsAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolMenu = New System.Windows.Forms.ToolStrip()
        Me.ToolButton_Start = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton_Cancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton_PauseResume = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolButton_Clear = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton_DeleteHash = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolButton_Settings = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolButton_Donate = New System.Windows.Forms.ToolStripButton()
        Me.ToolButton_About = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolButton_Details = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolButton_Hide = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.Label_Status = New System.Windows.Forms.Label()
        Me.NotifyIcon1 = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.BackgroundWorker_SubFolders = New System.ComponentModel.BackgroundWorker()
        Me.Label_Percent = New System.Windows.Forms.Label()
        Me.Label_Progress = New System.Windows.Forms.Label()
        Me.ProgressBar_Progress = New System.Windows.Forms.ProgressBar()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label_Scanning = New System.Windows.Forms.Label()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.BackgroundWorker_Updates = New System.ComponentModel.BackgroundWorker()
        Me.ContextMenuQueueList.SuspendLayout()
        Me.Par2GroupBoxResults.SuspendLayout()
        Me.ContextMenuDetails.SuspendLayout()
        Me.ToolMenu.SuspendLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Par2ListView
        '
        Me.Par2ListView.AllowDrop = True
        Me.Par2ListView.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Par2ListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.QueueList, Me.Results})
        Me.Par2ListView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Par2ListView.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par2ListView.ForeColor = System.Drawing.Color.Black
        Me.Par2ListView.FullRowSelect = True
        Me.Par2ListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.Par2ListView.HideSelection = False
        Me.Par2ListView.LabelWrap = False
        Me.Par2ListView.Location = New System.Drawing.Point(0, 0)
        Me.Par2ListView.Name = "Par2ListView"
        Me.Par2ListView.Size = New System.Drawing.Size(694, 203)
        Me.Par2ListView.SmallImageList = Me.Par2ImageList
        Me.Par2ListView.TabIndex = 1
        Me.Par2ListView.UseCompatibleStateImageBehavior = False
        Me.Par2ListView.View = System.Windows.Forms.View.Details
        '
        'QueueList
        '
        Me.QueueList.Text = "Folder & File Name"
        Me.QueueList.Width = 484
        '
        'Results
        '
        Me.Results.Text = "Results"
        Me.Results.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.Results.Width = 177
        '
        'Par2ImageList
        '
        Me.Par2ImageList.ImageStream = CType(resources.GetObject("Par2ImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Par2ImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.Par2ImageList.Images.SetKeyName(0, "Par2MultiChecker_0_Recovery.png")
        Me.Par2ImageList.Images.SetKeyName(1, "Par2MultiChecker_0_RecoveryGreen.png")
        Me.Par2ImageList.Images.SetKeyName(2, "Par2MultiChecker_0_RecoveryOrange.png")
        Me.Par2ImageList.Images.SetKeyName(3, "Par2MultiChecker_0_RecoveryRed.png")
        Me.Par2ImageList.Images.SetKeyName(4, "Par2MultiChecker_1_Green.png")
        Me.Par2ImageList.Images.SetKeyName(5, "Par2MultiChecker_1_Orange.png")
        Me.Par2ImageList.Images.SetKeyName(6, "Par2MultiChecker_1_Red.png")
        Me.Par2ImageList.Images.SetKeyName(7, "Par2MultiChecker_2_Info.png")
        Me.Par2ImageList.Images.SetKeyName(8, "Par2MultiChecker_2_Seperator.png")
        Me.Par2ImageList.Images.SetKeyName(9, "Par2MultiChecker_2_UnRar.png")
        Me.Par2ImageList.Images.SetKeyName(10, "Par2MultiChecker_3_MovingFolder.png")
        Me.Par2ImageList.Images.SetKeyName(11, "Par2MultiChecker_3_Repairing.png")
        Me.Par2ImageList.Images.SetKeyName(12, "Par2MultiChecker_4_OK.png")
        Me.Par2ImageList.Images.SetKeyName(13, "Par2MultiChecker_5_BAD.png")
        Me.Par2ImageList.Images.SetKeyName(14, "Par2MultiChecker_5_Cancel.png")
        Me.Par2ImageList.Images.SetKeyName(15, "Par2MultiChecker_5_Tick.png")
        Me.Par2ImageList.Images.SetKeyName(16, "Par2MultiChecker_6_FolderExclamation.png")
        Me.Par2ImageList.Images.SetKeyName(17, "Par2MultiChecker_6_FolderRenaming.png")
        Me.Par2ImageList.Images.SetKeyName(18, "Par2MultiChecker_6_Recycle.png")
        Me.Par2ImageList.Images.SetKeyName(19, "Par2MultiChecker_7_Green.png")
        Me.Par2ImageList.Images.SetKeyName(20, "Par2MultiChecker_7_Orange.png")
        Me.Par2ImageList.Images.SetKeyName(21, "Par2MultiChecker_7_Red.png")
        Me.Par2ImageList.Images.SetKeyName(22, "Par2MultiChecker_8_Deleting.png")
        Me.Par2ImageList.Images.SetKeyName(23, "Par2MultiChecker_9_Recycle.png")
        Me.Par2ImageList.Images.SetKeyName(24, "Par2MultiChecker_10_ForwardPurple.png")
        Me.Par2ImageList.Images.SetKeyName(25, "Par2MultiChecker_11_ForwardBlue.png")
        Me.Par2ImageList.Images.SetKeyName(26, "Par2MultiChecker_12_PausedPurple.png")
        Me.Par2ImageList.Images.SetKeyName(27, "Par2MultiChecker_13_Checked.png")
        Me.Par2ImageList.Images.SetKeyName(28, "Par2MultiChecker_14_Skip.png")
        Me.Par2ImageList.Images.SetKeyName(29, "Par2MultiChecker_15_Archives.png")
        '
        'ContextMenuQueueList
        '
        Me.ContextMenuQueueList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuItem_SearchForFiles, Me.ContextMenuItem_BrowseLocation, Me.ToolStripSeparator1, Me.ContextMenuItem_SkipCurrentFile, Me.ToolStripSeparator2, Me.ContextMenuItem_RemoveFromList, Me.ToolStripSeparator8, Me.ContextMenuItem_DeleteHash, Me.ToolStripSeparator12, Me.ContextMenuItem_SortFiles, Me.ContextMenuItem_MoveSelectedFiles, Me.ToolStripSeparator9, Me.ContextMenu_ShowFolderFileName, Me.ToolStripSeparator11, Me.ContextMenuItem_ClearAllResults})
        Me.ContextMenuQueueList.Name = "Par2ContextMenuStrip"
        Me.ContextMenuQueueList.Size = New System.Drawing.Size(235, 238)
        '
        'ContextMenuItem_SearchForFiles
        '
        Me.ContextMenuItem_SearchForFiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuItem_Binsearch, Me.ContextMenuItem_NZBIndex, Me.ContextMenuItem_NZBClub, Me.ContextMenuItem_NZBSearch, Me.ContextMenuItem_MysterBin})
        Me.ContextMenuItem_SearchForFiles.Image = CType(resources.GetObject("ContextMenuItem_SearchForFiles.Image"), System.Drawing.Image)
        Me.ContextMenuItem_SearchForFiles.Name = "ContextMenuItem_SearchForFiles"
        Me.ContextMenuItem_SearchForFiles.Size = New System.Drawing.Size(234, 22)
        Me.ContextMenuItem_SearchForFiles.Text = "Search for selected file in:"
        '
        'ContextMenuItem_Binsearch
        '
        Me.ContextMenuItem_Binsearch.Image = My.Resources.Resources.binsearch
        Me.ContextMenuItem_Binsearch.Name = "ContextMenuItem_Binsearch"
        Me.ContextMenuItem_Binsearch.Size = New System.Drawing.Size(154, 22)
        Me.ContextMenuItem_Binsearch.Text = "Binsearch.info"
        '
        'ContextMenuItem_NZBIndex
        '
        Me.ContextMenuItem_NZBIndex.Image = My.Resources.Resources.nzbindex
        Me.ContextMenuItem_NZBIndex.Name = "ContextMenuItem_NZBIndex"
        Me.ContextMenuItem_NZBIndex.Size = New System.Drawing.Size(154, 22)
        Me.ContextMenuItem_NZBIndex.Text = "NZBIndex.nl"
        '
        'ContextMenuItem_NZBClub
        '
        Me.ContextMenuItem_NZBClub.Image = My.Resources.Resources.nzbclub
        Me.ContextMenuItem_NZBClub.Name = "ContextMenuItem_NZBClub"
        Me.ContextMenuItem_NZBClub.Size = New System.Drawing.Size(154, 22)
        Me.ContextMenuItem_NZBClub.Text = "NZBClub.com"
        '
        'ContextMenuItem_NZBSearch
        '
        Me.ContextMenuItem_NZBSearch.Image = My.Resources.Resources.nzbsearch
        Me.ContextMenuItem_NZBSearch.Name = "ContextMenuItem_NZBSearch"
        Me.ContextMenuItem_NZBSearch.Size = New System.Drawing.Size(154, 22)
        Me.ContextMenuItem_NZBSearch.Text = "NZBSearch.net"
        '
        'ContextMenuItem_MysterBin
        '
        Me.ContextMenuItem_MysterBin.Image = My.Resources.Resources.mysterbin
        Me.ContextMenuItem_MysterBin.Name = "ContextMenuItem_MysterBin"
        Me.ContextMenuItem_MysterBin.Size = New System.Drawing.Size(154, 22)
        Me.ContextMenuItem_MysterBin.Text = "MysterBin.com"
        Me.ContextMenuItem_MysterBin.Visible = False
        '
        'ContextMenuItem_BrowseLocation
        '
        Me.ContextMenuItem_BrowseLocation.Image = My.Resources.Resources.browse
        Me.ContextMenuItem_BrowseLocation.Name = "ContextMenuItem_BrowseLocation"
        Me.ContextMenuItem_BrowseLocation.Size = New System.Drawing.Size(234, 22)
        Me.ContextMenuItem_BrowseLocation.Text = "Browse location"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(231, 6)
        '
        'ContextMenuItem_SkipCurrentFile
        '
        Me.ContextMenuItem_SkipCurrentFile.Image = My.Resources.Resources.Skip1
        Me.ContextMenuItem_SkipCurrentFile.Name = "ContextMenuItem_SkipCurrentFile"
        Me.ContextMenuItem_SkipCurrentFile.Size = New System.Drawing.Size(234, 22)
        Me.ContextMenuItem_SkipCurrentFile.Text = "Skip current file"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(231, 6)
        '
        'ContextMenuItem_RemoveFromList
        '
        Me.ContextMenuItem_RemoveFromList.Image = My.Resources.Resources.RemoveFile
        Me.ContextMenuItem_RemoveFromList.Name = "ContextMenuItem_RemoveFromList"
        Me.ContextMenuItem_RemoveFromList.Size = New System.Drawing.Size(234, 22)
        Me.ContextMenuItem_RemoveFromList.Text = "Remove from list"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(231, 6)
        '
        'ContextMenuItem_DeleteHash
        '
        Me.ContextMenuItem_DeleteHash.Image = My.Resources.Resources.del
        Me.ContextMenuItem_DeleteHash.Name = "ContextMenuItem_DeleteHash"
        Me.ContextMenuItem_DeleteHash.Size = New System.Drawing.Size(234, 22)
        Me.ContextMenuItem_DeleteHash.Text = "Delete hash from selected file"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(231, 6)
        '
        'ContextMenuItem_SortFiles
        '
        Me.ContextMenuItem_SortFiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuItem_SortAZ, Me.ContextMenuItem_SortZA})
        Me.ContextMenuItem_SortFiles.Image = My.Resources.Resources.sort
        Me.ContextMenuItem_SortFiles.Name = "ContextMenuItem_SortFiles"
        Me.ContextMenuItem_SortFiles.Size = New System.Drawing.Size(234, 22)
        Me.ContextMenuItem_SortFiles.Text = "Sort files by:"
        '
        'ContextMenuItem_SortAZ
        '
        Me.ContextMenuItem_SortAZ.Image = My.Resources.Resources.ascending
        Me.ContextMenuItem_SortAZ.Name = "ContextMenuItem_SortAZ"
        Me.ContextMenuItem_SortAZ.Size = New System.Drawing.Size(94, 22)
        Me.ContextMenuItem_SortAZ.Text = "A-Z"
        '
        'ContextMenuItem_SortZA
        '
        Me.ContextMenuItem_SortZA.Image = CType(resources.GetObject("ContextMenuItem_SortZA.Image"), System.Drawing.Image)
        Me.ContextMenuItem_SortZA.Name = "ContextMenuItem_SortZA"
        Me.ContextMenuItem_SortZA.Size = New System.Drawing.Size(94, 22)
        Me.ContextMenuItem_SortZA.Text = "Z-A"
        '
        'ContextMenuItem_MoveSelectedFiles
        '
        Me.ContextMenuItem_MoveSelectedFiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuItem_Up, Me.ContextMenuItem_Down})
        Me.ContextMenuItem_MoveSelectedFiles.Image = My.Resources.Resources.MoveUpDown
        Me.ContextMenuItem_MoveSelectedFiles.Name = "ContextMenuItem_MoveSelectedFiles"
        Me.ContextMenuItem_MoveSelectedFiles.Size = New System.Drawing.Size(234, 22)
        Me.ContextMenuItem_MoveSelectedFiles.Text = "Move selected files:"
        '
        'ContextMenuItem_Up
        '
        Me.ContextMenuItem_Up.Image = CType(resources.GetObject("ContextMenuItem_Up.Image"), System.Drawing.Image)
        Me.ContextMenuItem_Up.Name = "ContextMenuItem_Up"
        Me.ContextMenuItem_Up.Size = New System.Drawing.Size(180, 22)
        Me.ContextMenuItem_Up.Text = "Up ( Ctrl+Up )"
        '
        'ContextMenuItem_Down
        '
        Me.ContextMenuItem_Down.Image = My.Resources.Resources.MoveDown
        Me.ContextMenuItem_Down.Name = "ContextMenuItem_Down"
        Me.ContextMenuItem_Down.Size = New System.Drawing.Size(180, 22)
        Me.ContextMenuItem_Down.Text = "Down ( Ctrl+Down )"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(231, 6)
        '
        'ContextMenu_ShowFolderFileName
        '
        Me.ContextMenu_ShowFolderFileName.CheckOnClick = True
        Me.ContextMenu_ShowFolderFileName.Name = "ContextMenu_ShowFolderFileName"
        Me.ContextMenu_ShowFolderFileName.Size = New System.Drawing.Size(234, 22)
        Me.ContextMenu_ShowFolderFileName.Text = "Show folders \ files name"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(231, 6)
        '
        'ContextMenuItem_ClearAllResults
        '
        Me.ContextMenuItem_ClearAllResults.Image = My.Resources.Resources.arrow_circle_315_left
        Me.ContextMenuItem_ClearAllResults.Name = "ContextMenuItem_ClearAllResults"
        Me.ContextMenuItem_ClearAllResults.Size = New System.Drawing.Size(234, 22)
        Me.ContextMenuItem_ClearAllResults.Text = "Clear all files status and results"
        '
        'Par2BackgroundWorker
        '
        Me.Par2BackgroundWorker.WorkerReportsProgress = True
        Me.Par2BackgroundWorker.WorkerSupportsCancellation = True
        '
        'Par2BackgroundWorkerDragDrop
        '
        Me.Par2BackgroundWorkerDragDrop.WorkerReportsProgress = True
        Me.Par2BackgroundWorkerDragDrop.WorkerSupportsCancellation = True
        '
        'Par2GroupBoxResults
        '
        Me.Par2GroupBoxResults.Controls.Add(Me.TextBox_Results)
        Me.Par2GroupBoxResults.Location = New System.Drawing.Point(83, 469)
        Me.Par2GroupBoxResults.Name = "Par2GroupBoxResults"
        Me.Par2GroupBoxResults.Size = New System.Drawing.Size(544, 12)
        Me.Par2GroupBoxResults.TabIndex = 15
        Me.Par2GroupBoxResults.TabStop = False
        Me.Par2GroupBoxResults.UseCompatibleTextRendering = True
        Me.Par2GroupBoxResults.Visible = False
        '
        'TextBox_Results
        '
        Me.TextBox_Results.BackColor = System.Drawing.Color.White
        Me.TextBox_Results.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_Results.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox_Results.Enabled = False
        Me.TextBox_Results.ForeColor = System.Drawing.Color.DeepSkyBlue
        Me.TextBox_Results.Location = New System.Drawing.Point(3, 17)
        Me.TextBox_Results.Multiline = True
        Me.TextBox_Results.Name = "TextBox_Results"
        Me.TextBox_Results.ShortcutsEnabled = False
        Me.TextBox_Results.Size = New System.Drawing.Size(538, 0)
        Me.TextBox_Results.TabIndex = 0
        Me.TextBox_Results.Text = "..."
        Me.TextBox_Results.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Par2TreeView
        '
        Me.Par2TreeView.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Par2TreeView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Par2TreeView.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Par2TreeView.ForeColor = System.Drawing.Color.Black
        Me.Par2TreeView.FullRowSelect = True
        Me.Par2TreeView.ImageIndex = 0
        Me.Par2TreeView.ImageList = Me.Par2ImageList
        Me.Par2TreeView.Location = New System.Drawing.Point(0, 0)
        Me.Par2TreeView.Name = "Par2TreeView"
        Me.Par2TreeView.SelectedImageIndex = 0
        Me.Par2TreeView.ShowLines = False
        Me.Par2TreeView.ShowNodeToolTips = True
        Me.Par2TreeView.ShowRootLines = False
        Me.Par2TreeView.Size = New System.Drawing.Size(694, 163)
        Me.Par2TreeView.TabIndex = 2
        '
        'ContextMenuDetails
        '
        Me.ContextMenuDetails.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExpandAllToolStripMenuItem, Me.CollapsAllToolStripMenuItem})
        Me.ContextMenuDetails.Name = "ContextMenuDetails"
        Me.ContextMenuDetails.Size = New System.Drawing.Size(135, 48)
        '
        'ExpandAllToolStripMenuItem
        '
        Me.ExpandAllToolStripMenuItem.Image = My.Resources.Resources.arrow_out
        Me.ExpandAllToolStripMenuItem.Name = "ExpandAllToolStripMenuItem"
        Me.ExpandAllToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.ExpandAllToolStripMenuItem.Text = "Expand all"
        '
        'CollapsAllToolStripMenuItem
        '
        Me.CollapsAllToolStripMenuItem.Image = My.Resources.Resources.arrow_in
        Me.CollapsAllToolStripMenuItem.Name = "CollapsAllToolStripMenuItem"
        Me.CollapsAllToolStripMenuItem.Size = New System.Drawing.Size(134, 22)
        Me.CollapsAllToolStripMenuItem.Text = "Collapse all"
        '
        'ToolMenu
        '
        Me.ToolMenu.AllowMerge = False
        Me.ToolMenu.BackColor = System.Drawing.Color.White
        Me.ToolMenu.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ToolMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolMenu.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolButton_Start, Me.ToolButton_Cancel, Me.ToolButton_PauseResume, Me.ToolStripSeparator5, Me.ToolButton_Clear, Me.ToolButton_DeleteHash, Me.ToolStripSeparator6, Me.ToolButton_Settings, Me.ToolStripSeparator7, Me.ToolButton_Donate, Me.ToolButton_About, Me.ToolStripSeparator3, Me.ToolButton_Details, Me.ToolStripSeparator4, Me.ToolButton_Hide, Me.ToolStripSeparator10})
        Me.ToolMenu.Location = New System.Drawing.Point(3, 3)
        Me.ToolMenu.Margin = New System.Windows.Forms.Padding(5)
        Me.ToolMenu.Name = "ToolMenu"
        Me.ToolMenu.Padding = New System.Windows.Forms.Padding(3, 5, 0, 5)
        Me.ToolMenu.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolMenu.Size = New System.Drawing.Size(34, 435)
        Me.ToolMenu.Stretch = True
        Me.ToolMenu.TabIndex = 3
        Me.ToolMenu.TabStop = True
        '
        'ToolButton_Start
        '
        Me.ToolButton_Start.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolButton_Start.Image = My.Resources.Resources.start
        Me.ToolButton_Start.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolButton_Start.Margin = New System.Windows.Forms.Padding(0, 1, 1, 2)
        Me.ToolButton_Start.Name = "ToolButton_Start"
        Me.ToolButton_Start.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolButton_Start.Size = New System.Drawing.Size(26, 30)
        Me.ToolButton_Start.Text = "Start"
        '
        'ToolButton_Cancel
        '
        Me.ToolButton_Cancel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolButton_Cancel.Enabled = False
        Me.ToolButton_Cancel.Image = My.Resources.Resources.stopme
        Me.ToolButton_Cancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolButton_Cancel.Margin = New System.Windows.Forms.Padding(0, 1, 1, 2)
        Me.ToolButton_Cancel.Name = "ToolButton_Cancel"
        Me.ToolButton_Cancel.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolButton_Cancel.Size = New System.Drawing.Size(26, 30)
        Me.ToolButton_Cancel.Text = "Cancel"
        '
        'ToolButton_PauseResume
        '
        Me.ToolButton_PauseResume.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolButton_PauseResume.Enabled = False
        Me.ToolButton_PauseResume.Image = My.Resources.Resources.pause
        Me.ToolButton_PauseResume.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolButton_PauseResume.Margin = New System.Windows.Forms.Padding(0, 1, 1, 2)
        Me.ToolButton_PauseResume.Name = "ToolButton_PauseResume"
        Me.ToolButton_PauseResume.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolButton_PauseResume.Size = New System.Drawing.Size(26, 30)
        Me.ToolButton_PauseResume.Text = "Pause"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(27, 6)
        '
        'ToolButton_Clear
        '
        Me.ToolButton_Clear.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolButton_Clear.Image = My.Resources.Resources.clear
        Me.ToolButton_Clear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolButton_Clear.Margin = New System.Windows.Forms.Padding(0, 1, 1, 2)
        Me.ToolButton_Clear.Name = "ToolButton_Clear"
        Me.ToolButton_Clear.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolButton_Clear.Size = New System.Drawing.Size(26, 30)
        Me.ToolButton_Clear.Text = "Clear"
        '
        'ToolButton_DeleteHash
        '
        Me.ToolButton_DeleteHash.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolButton_DeleteHash.Image = My.Resources.Resources.deletefolder
        Me.ToolButton_DeleteHash.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolButton_DeleteHash.Margin = New System.Windows.Forms.Padding(0, 1, 1, 2)
        Me.ToolButton_DeleteHash.Name = "ToolButton_DeleteHash"
        Me.ToolButton_DeleteHash.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolButton_DeleteHash.Size = New System.Drawing.Size(26, 30)
        Me.ToolButton_DeleteHash.Text = "Delete Hash"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(27, 6)
        '
        'ToolButton_Settings
        '
        Me.ToolButton_Settings.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolButton_Settings.Image = My.Resources.Resources.settings
        Me.ToolButton_Settings.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolButton_Settings.Margin = New System.Windows.Forms.Padding(0, 1, 1, 2)
        Me.ToolButton_Settings.Name = "ToolButton_Settings"
        Me.ToolButton_Settings.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolButton_Settings.Size = New System.Drawing.Size(26, 30)
        Me.ToolButton_Settings.Text = "Settings"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(27, 6)
        '
        'ToolButton_Donate
        '
        Me.ToolButton_Donate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolButton_Donate.Image = My.Resources.Resources.Unlock
        Me.ToolButton_Donate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolButton_Donate.Margin = New System.Windows.Forms.Padding(0, 1, 1, 2)
        Me.ToolButton_Donate.Name = "ToolButton_Donate"
        Me.ToolButton_Donate.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolButton_Donate.Size = New System.Drawing.Size(26, 30)
        Me.ToolButton_Donate.Text = "Unlock!"
        '
        'ToolButton_About
        '
        Me.ToolButton_About.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolButton_About.Image = My.Resources.Resources.Par2MultiChecker16x16
        Me.ToolButton_About.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolButton_About.Margin = New System.Windows.Forms.Padding(0, 1, 1, 2)
        Me.ToolButton_About.Name = "ToolButton_About"
        Me.ToolButton_About.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolButton_About.Size = New System.Drawing.Size(26, 30)
        Me.ToolButton_About.Text = "About"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(27, 6)
        '
        'ToolButton_Details
        '
        Me.ToolButton_Details.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolButton_Details.Image = My.Resources.Resources.show
        Me.ToolButton_Details.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolButton_Details.Margin = New System.Windows.Forms.Padding(0, 1, 1, 2)
        Me.ToolButton_Details.Name = "ToolButton_Details"
        Me.ToolButton_Details.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolButton_Details.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolButton_Details.Size = New System.Drawing.Size(26, 30)
        Me.ToolButton_Details.Text = "Show Details"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(27, 6)
        '
        'ToolButton_Hide
        '
        Me.ToolButton_Hide.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolButton_Hide.Image = My.Resources.Resources.arrow_315
        Me.ToolButton_Hide.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolButton_Hide.Margin = New System.Windows.Forms.Padding(0, 1, 1, 2)
        Me.ToolButton_Hide.Name = "ToolButton_Hide"
        Me.ToolButton_Hide.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolButton_Hide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolButton_Hide.Size = New System.Drawing.Size(26, 30)
        Me.ToolButton_Hide.Text = "Hide to Tray"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(27, 6)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(37, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Par2ListView)
        Me.SplitContainer1.Panel1MinSize = 0
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Par2TreeView)
        Me.SplitContainer1.Panel2MinSize = 0
        Me.SplitContainer1.Size = New System.Drawing.Size(694, 370)
        Me.SplitContainer1.SplitterDistance = 203
        Me.SplitContainer1.TabIndex = 0
        Me.SplitContainer1.TabStop = False
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 5000
        Me.ToolTip1.InitialDelay = 5000
        Me.ToolTip1.ReshowDelay = 100
        '
        'Button1
        '
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(7, 395)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(25, 22)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "!"
        Me.ToolTip1.SetToolTip(Me.Button1, "Log Dialog")
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        Me.ErrorProvider1.Icon = CType(resources.GetObject("ErrorProvider1.Icon"), System.Drawing.Icon)
        '
        'Label_Status
        '
        Me.Label_Status.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Status.AutoSize = True
        Me.Label_Status.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Status.Location = New System.Drawing.Point(3, 0)
        Me.Label_Status.Name = "Label_Status"
        Me.Label_Status.Padding = New System.Windows.Forms.Padding(0, 3, 0, 4)
        Me.Label_Status.Size = New System.Drawing.Size(673, 20)
        Me.Label_Status.TabIndex = 20
        Me.Label_Status.Text = "( CTRL+F to add Files - CTRL+D to add files from Directory )"
        Me.Label_Status.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NotifyIcon1
        '
        Me.NotifyIcon1.BalloonTipText = "Par2MultiChecker"
        Me.NotifyIcon1.BalloonTipTitle = "Par2MultiChecker"
        Me.NotifyIcon1.Icon = CType(resources.GetObject("NotifyIcon1.Icon"), System.Drawing.Icon)
        '
        'BackgroundWorker_SubFolders
        '
        Me.BackgroundWorker_SubFolders.WorkerReportsProgress = True
        Me.BackgroundWorker_SubFolders.WorkerSupportsCancellation = True
        '
        'Label_Percent
        '
        Me.Label_Percent.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Percent.AutoSize = True
        Me.Label_Percent.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Percent.Location = New System.Drawing.Point(547, 6)
        Me.Label_Percent.Name = "Label_Percent"
        Me.Label_Percent.Size = New System.Drawing.Size(144, 13)
        Me.Label_Percent.TabIndex = 18
        Me.Label_Percent.Text = "0%"
        Me.Label_Percent.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label_Progress
        '
        Me.Label_Progress.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Progress.AutoSize = True
        Me.Label_Progress.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Progress.Location = New System.Drawing.Point(3, 6)
        Me.Label_Progress.Name = "Label_Progress"
        Me.Label_Progress.Size = New System.Drawing.Size(142, 13)
        Me.Label_Progress.TabIndex = 19
        Me.Label_Progress.Text = "Progress ( 0 / 0 )"
        Me.Label_Progress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBar_Progress
        '
        Me.ProgressBar_Progress.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ProgressBar_Progress.Location = New System.Drawing.Point(151, 5)
        Me.ProgressBar_Progress.MarqueeAnimationSpeed = 25
        Me.ProgressBar_Progress.Name = "ProgressBar_Progress"
        Me.ProgressBar_Progress.Size = New System.Drawing.Size(390, 16)
        Me.ProgressBar_Progress.Step = 1
        Me.ProgressBar_Progress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar_Progress.TabIndex = 21
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.AutoSize = True
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 21.45874!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 57.08253!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 21.45874!))
        Me.TableLayoutPanel2.Controls.Add(Me.ProgressBar_Progress, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label_Percent, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label_Progress, 0, 0)
        Me.TableLayoutPanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel2.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(37, 392)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.Padding = New System.Windows.Forms.Padding(0, 2, 0, 2)
        Me.TableLayoutPanel2.RowCount = 1
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(694, 26)
        Me.TableLayoutPanel2.TabIndex = 22
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoSize = True
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.Label_Scanning, 0, 0)
        Me.TableLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(37, 373)
        Me.TableLayoutPanel1.MinimumSize = New System.Drawing.Size(694, 19)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(694, 19)
        Me.TableLayoutPanel1.TabIndex = 23
        '
        'Label_Scanning
        '
        Me.Label_Scanning.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label_Scanning.AutoSize = True
        Me.Label_Scanning.Font = New System.Drawing.Font("Segoe UI", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Scanning.Location = New System.Drawing.Point(3, 0)
        Me.Label_Scanning.Name = "Label_Scanning"
        Me.Label_Scanning.Padding = New System.Windows.Forms.Padding(0, 4, 20, 2)
        Me.Label_Scanning.Size = New System.Drawing.Size(688, 19)
        Me.Label_Scanning.TabIndex = 0
        Me.Label_Scanning.Text = "..."
        Me.Label_Scanning.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel3
        '
        Me.TableLayoutPanel3.AutoSize = True
        Me.TableLayoutPanel3.ColumnCount = 1
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Controls.Add(Me.Label_Status, 0, 0)
        Me.TableLayoutPanel3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.TableLayoutPanel3.Location = New System.Drawing.Point(37, 418)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.Padding = New System.Windows.Forms.Padding(0, 0, 15, 0)
        Me.TableLayoutPanel3.RowCount = 1
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel3.Size = New System.Drawing.Size(694, 20)
        Me.TableLayoutPanel3.TabIndex = 24
        '
        'BackgroundWorker_Updates
        '
        Me.BackgroundWorker_Updates.WorkerReportsProgress = True
        Me.BackgroundWorker_Updates.WorkerSupportsCancellation = True
        '
        'Par2MultiChecker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(734, 441)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.TableLayoutPanel2)
        Me.Controls.Add(Me.Par2GroupBoxResults)
        Me.Controls.Add(Me.TableLayoutPanel3)
        Me.Controls.Add(Me.ToolMenu)
        Me.Controls.Add(Me.Button1)
        Me.DoubleBuffered = True
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(750, 480)
        Me.Name = "Par2MultiChecker"
        Me.Padding = New System.Windows.Forms.Padding(3)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Par2MultiChecker - Ultimate Edition - Limited Version!"
        Me.ContextMenuQueueList.ResumeLayout(False)
        Me.Par2GroupBoxResults.ResumeLayout(False)
        Me.Par2GroupBoxResults.PerformLayout()
        Me.ContextMenuDetails.ResumeLayout(False)
        Me.ToolMenu.ResumeLayout(False)
        Me.ToolMenu.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.TableLayoutPanel3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
