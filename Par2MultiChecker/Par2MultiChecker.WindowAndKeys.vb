' Handles the main form's window behaviour and keyboard shortcuts: closing, resizing, hiding to
' the tray, reordering items, and adding files or folders to the check list. On close, the form
' can cancel a running worker, deletes temp files and writes its location, size, state and
' first-column width to the INI settings file; ResizeEnd writes the same keys during use. Ctrl+F
' and Ctrl+D clear the staging lists, put the chosen paths into ListBoxDropped and call
' DragDropFiles. With subfolders enabled, Ctrl+D instead seeds SubFoldersListBox and starts
' BackgroundWorker_SubFolders, whose DoWork collects files through ProcessDirectory and
' ProcessFile before invoking DragDropFiles on the form thread. A nested structure holds shared
' join options.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Security.Cryptography
Imports Par2MultiChecker.WinTaskbar.Controls

Partial Public Class Par2MultiChecker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each step below sits in its own Try, so a failure in the dialog, temp cleanup or INI writes
    ''' does not stop the later steps from running.
    ''' </summary>
    Private Sub Par2MultiChecker_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim qResult As Microsoft.VisualBasic.MsgBoxResult

        'Stop Operation When User Press Close While Repair Or Rename
        Try
            ' Or (not OrElse) reads both IsBusy flags. Closing is cancelled by default and allowed
            ' again only when the user answers OK.
            If Par2BackgroundWorker.IsBusy = True Or Par2BackgroundWorkerDragDrop.IsBusy = True Then

                e.Cancel = True

                qResult = MsgBox("Cannot close Par2MultiChecker while the operation is active." & vbCrLf & vbCrLf & "So do you want to cancel & close Par2MultiChecker?", MsgBoxStyle.OkCancel + MsgBoxStyle.MsgBoxSetForeground, "Confirmation")

                If qResult = MsgBoxResult.Ok Then
                    ' MainShowDone is cleared before the cancel button is clicked in code, and
                    ' e.Cancel is reset only afterwards so the close then goes ahead.
                    MainShowDone = False
                    ToolButton_Cancel.PerformClick()
                    e.Cancel = False
                End If

            End If
        Catch ex As Exception

        End Try

        'Delete Tmp Files
        Try
            DeleteTmpFiles()
        Catch ex As Exception
        End Try

        'Save MainSettings
        Try
            ' Location and size are stored only in the normal state, so a maximized window keeps
            ' the last normal bounds already in the INI file; a minimized window stores nothing
            ' here.
            If Me.WindowState = FormWindowState.Normal Then
                INIClass.INIWrite_Ansi(StoreSettingsPath, "MainSettings", "Location", Me.Location.ToString)
                INIClass.INIWrite_Ansi(StoreSettingsPath, "MainSettings", "Size", Me.Size.ToString)
                INIClass.INIWrite_Ansi(StoreSettingsPath, "MainSettings", "WindowState", WindowState.ToString)
                INIClass.INIWrite_Ansi(StoreSettingsPath, "MainSettings", "ColumnsSize", Par2ListView.Columns(0).Width)
            ElseIf Me.WindowState = FormWindowState.Maximized Then
                INIClass.INIWrite_Ansi(StoreSettingsPath, "MainSettings", "WindowState", WindowState.ToString)
                INIClass.INIWrite_Ansi(StoreSettingsPath, "MainSettings", "ColumnsSize", Par2ListView.Columns(0).Width)
            End If
        Catch ex As Exception
        End Try

        'Save Logger Text
        Try
            Dim LoggerFile, LoggerTxt, LoggerTxt2, LoggerTxt3, Par2MultiCheckerSettingsPath As String
            Dim j As Integer
            LoggerTxt = ""
            For j = 0 To ListBoxLogger.Items.Count - 1
                LoggerTxt = LoggerTxt & ListBoxLogger.Items(j).ToString & vbNewLine
            Next j

            LoggerTxt2 = ConvertStringToHex(LoggerTxt.ToString, Encoding.Default)
            LoggerTxt3 = ConvertStringToHex(LoggerTxt2, Encoding.Default)
            LoggerFile = ConvertStringToHex(LoggerTxt3, Encoding.Default)

            Par2MultiCheckerSettingsPath = StoreSettingsPath

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' With On Error Resume Next, each statement fails on its own: if Par2ItemsNumber is out of
    ''' range for the list or tree, the scroll calls are skipped and the column widths are still
    ''' set.
    ''' </summary>
    Private Sub Par2MultiChecker_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        On Error Resume Next

        Par2ListView.Items(Par2ItemsNumber).EnsureVisible()
        ' Scrolls to the last child of the tree node at index Par2ItemsNumber; a node with no
        ' children gives index -1, which throws and is skipped by the error handler.
        Par2TreeView.Nodes(Par2ItemsNumber).Nodes(Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Count - 1).EnsureVisible()

        'Par2ListView Resize
        Par2ListView.Columns(0).Width = Me.Width - 280
        ' A ListView column width of -2 tells WinForms to auto-size the column to its header text.
        Par2ListView.Columns(1).Width = -2
    End Sub

    ''' <summary>
    ''' ResizeEnd fires once after the user finishes moving or sizing, so the settings are written
    ''' once per drag instead of on every Resize event.
    ''' </summary>
    Private Sub Par2MultiChecker_ResizeEnd(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ResizeEnd

        On Error Resume Next

        ' The empty branch makes a minimized window skip saving, so minimized coordinates never
        ' overwrite the stored bounds; the column widths are set in every state.
        If Me.WindowState = FormWindowState.Minimized Then
        Else
            INIClass.INIWrite_Ansi(StoreSettingsPath, "MainSettings", "Location", Me.Location.ToString)
            INIClass.INIWrite_Ansi(StoreSettingsPath, "MainSettings", "Size", Me.Size.ToString)
            INIClass.INIWrite_Ansi(StoreSettingsPath, "MainSettings", "WindowState", WindowState.ToString)
            INIClass.INIWrite_Ansi(StoreSettingsPath, "MainSettings", "ColumnsSize", Par2ListView.Columns(0).Width)
        End If

        Par2ListView.Columns(0).Width = Me.Width - 280
        Par2ListView.Columns(1).Width = -2

    End Sub

    Private Sub ContextMenu_ShowFolderFileName_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenu_ShowFolderFileName.Click

        On Error Resume Next

        ' Invoke runs ShowFolderFileNames on the list view's thread before the new checked state
        ' is stored, using the menu item's own Name as the INI key.
        Par2ListView.Invoke(New MethodInvoker(AddressOf ShowFolderFileNames))

        INIClass.INIWrite_Ansi(StoreSettingsPath, "MainSettings", ContextMenu_ShowFolderFileName.Name, ContextMenu_ShowFolderFileName.Checked)

    End Sub

    ''' <summary>
    ''' Switches each list item's text between "Folder\File" and plain "File", built from the full
    ''' path in sub-item 2. Tree node i is renamed along with list item i only when their texts
    ''' match, so list items and top-level tree nodes are assumed to share the same index.
    ''' </summary>
    Public Function ShowFolderFileNames()

        On Error Resume Next

        Par2TreeView.BeginUpdate()

        If ContextMenu_ShowFolderFileName.Checked = True Then
            Par2ListView.Columns(0).Text = "Folder & File Name"
            Dim i As Integer

            For i = 0 To Par2ListView.Items.Count - 1

                Dim FilePath, FolderPath, File, Folder As String

                FilePath = Par2ListView.Items(i).SubItems(2).Text
                File = Path.GetFileName(FilePath)
                FolderPath = Path.GetDirectoryName(FilePath)

                ' Only the last folder name is kept: "D:\Movies\a.par2" gives "Movies" and the
                ' text "Movies\a.par2". For a root path, DirectoryInfo.Name is "C:\", and the
                ' Replace turns it into "C:", so the text becomes "C:\a.par2" without a doubled
                ' backslash.
                Folder = New DirectoryInfo(FolderPath).Name.Replace("\", "")

                ' The texts are compared before the list item is renamed; if the tree node already
                ' differs, only the list item changes on the next line.
                If Par2ListView.Items(i).Text = Par2TreeView.Nodes(i).Text Then
                    Par2TreeView.Nodes(i).Text = Folder & "\" & File
                    Par2ListView.Items(i).Text = Folder & "\" & File
                End If
                Par2ListView.Items(i).Text = Folder & "\" & File
            Next i

        Else
            Par2ListView.Columns(0).Text = "File Name"
            Dim j As Integer

            For j = 0 To Par2ListView.Items.Count - 1

                Dim FilePath, FolderPath, File, Folder As String

                FilePath = Par2ListView.Items(j).SubItems(2).Text
                File = Path.GetFileName(FilePath)
                FolderPath = Path.GetDirectoryName(FilePath)

                Folder = New DirectoryInfo(FolderPath).Name.Replace("\", "")

                If Par2ListView.Items(j).Text = Par2TreeView.Nodes(j).Text Then
                    ' Removes every occurrence of "Folder\" from the text, e.g. "Movies\a.par2"
                    ' becomes "a.par2"; text without the prefix is left unchanged.
                    Par2TreeView.Nodes(j).Text = Par2TreeView.Nodes(j).Text.Replace(Folder & "\", "")
                    Par2ListView.Items(j).Text = Par2ListView.Items(j).Text.Replace(Folder & "\", "")
                End If
                Par2ListView.Items(j).Text = Par2ListView.Items(j).Text.Replace(Folder & "\", "")
            Next j

        End If

        ' Because errors resume at the next statement, EndUpdate is still reached after a failing
        ' item, keeping it paired with BeginUpdate.
        Par2TreeView.EndUpdate()

    End Function

    ''' <summary>
    ''' Catches WM_WINDOWPOSCHANGING before the base handler and, when SnapToDesktopScreen is on,
    ''' hands the form and the message's LParam to SnapToDesktopBorder.Snap. Every message is still
    ''' passed to MyBase.WndProc afterwards.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)

        Select Case m.Msg
            Case SnapToDesktopBorder.WM_WINDOWPOSCHANGING
                If SnapToDesktopScreen = True Then
                    SnapToDesktopBorder.Snap(Me, m.LParam, 0)
                End If
        End Select

        MyBase.WndProc(m)

    End Sub

    ''' <summary>
    ''' Hides the form and shows the tray icon; clicking the icon (NotifyIcon1_MouseClick) shows the
    ''' form again and hides the icon. The balloon timeout is in milliseconds and is kept within the
    ''' system's own limits.
    ''' </summary>
    Private Sub ToolButton_Hide_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ToolButton_Hide.Click

        'Hide Par2MultiChecker
        Me.Hide()

        'In Windows Notution Area Systemtray
        NotifyIcon1.Visible = True
        NotifyIcon1.ShowBalloonTip(10, "Par2MultiChecker", "Click to Restore Par2MultiChecker", System.Windows.Forms.ToolTipIcon.Info)

    End Sub

    ''' <summary>
    ''' After the form is shown again, the taskbar progress state is reapplied: Paused only when
    ''' ExtractionsPaused is set and eDataIsAborted is not, Normal in every other case.
    ''' </summary>
    Private Sub NotifyIcon1_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon1.MouseClick

        Me.Show()
        NotifyIcon1.Visible = False

        Try
            SetProgressBarTask(Me.Handle, ThumbnailProgressState.Normal)

            If eDataIsAborted Then
                SetProgressBarTask(Me.Handle, ThumbnailProgressState.Normal)

            ElseIf ExtractionsPaused Then
                SetProgressBarTask(Me.Handle, ThumbnailProgressState.Paused)

            Else
                SetProgressBarTask(Me.Handle, ThumbnailProgressState.Normal)

            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The tray tooltip is rebuilt on each hover, so it reflects the current worker state rather
    ''' than the state at the time of hiding.
    ''' </summary>
    Private Sub NotifyIcon1_MouseMove(sender As Object, e As MouseEventArgs) Handles NotifyIcon1.MouseMove

        If Par2BackgroundWorker.IsBusy = True And ExtractionsPaused = False Then
            ' The progress label loses " :" and gets the percent appended, e.g. "Checking :" and
            ' "45%" give a second line reading "Checking - 45%".
            NotifyIcon1.Text = "Par2MultiChecker" & ControlChars.NewLine & Label_Progress.Text.Replace(" :", "") & " - " & Label_Percent.Text

        ElseIf Par2BackgroundWorker.IsBusy = True And ExtractionsPaused = True Then
            NotifyIcon1.Text = "Par2MultiChecker" & ControlChars.NewLine & "Paused"

        Else
            NotifyIcon1.Text = "Par2MultiChecker"

        End If

    End Sub

    ''' <summary>
    ''' Reordering is allowed only while Par2BackgroundWorker is idle and something is selected.
    ''' Sorting is turned off first, so the ListView does not re-sort moved items back into place.
    ''' </summary>
    Private Sub ContextMenuItem_Up_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenuItem_Up.Click

        'move up
        'Move Items Up Or Donw In Listview1 ContextMenu
        On Error Resume Next

        If Par2BackgroundWorker.IsBusy = False Then
            If Me.Par2ListView.SelectedItems.Count > 0 Then
                Par2ListView.Sorting = SortOrder.None
                MoveItemsInListView(Me.Par2ListView, True)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Same guard as moving up; False passes the downward direction to MoveItemsInListView.
    ''' </summary>
    Private Sub ContextMenuItem_Down_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenuItem_Down.Click
        'move down
        'Move Items Up Or Donw In Listview1 ContextMenu
        On Error Resume Next

        If Par2BackgroundWorker.IsBusy = False Then
            If Me.Par2ListView.SelectedItems.Count > 0 Then

                Par2ListView.Sorting = SortOrder.None
                MoveItemsInListView(Me.Par2ListView, False)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Handles form-wide shortcuts before the focused control sees them. Each branch then falls
    ''' through to MyBase.ProcessCmdKey, so the key also goes on to normal processing. Plain H, P
    ''' and Delete match only when no modifier is held.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean

        On Error Resume Next

        If keyData = (Keys.Control Or Keys.A) Then

            Dim i As Integer

            ' Ctrl+A selects every item by setting Selected on each one.
            For i = 0 To Me.Par2ListView.Items.Count - 1
                Me.Par2ListView.Items(i).Selected = True
            Next i

        ElseIf keyData = (Keys.H) Then

            'Hide Par2MultiChecker
            Me.Hide()
            NotifyIcon1.Visible = True
            NotifyIcon1.ShowBalloonTip(10, "Par2MultiChecker", "Click to Restore Par2MultiChecker", System.Windows.Forms.ToolTipIcon.Info)

        ElseIf keyData = Keys.P Then

            ' P only works when the pause/resume button is enabled, so it has no effect when
            ' nothing is running.
            If ToolButton_PauseResume.Enabled Then ToolButton_PauseResume.PerformClick()

            'CTRL+Up
        ElseIf keyData = (Keys.Control Or Keys.Up) Then

            'move up
            'Move Items Up Or Donw In Listview1 ContextMenu
            If Par2BackgroundWorker.IsBusy = False Then
                If Me.Par2ListView.SelectedItems.Count > 0 Then
                    Par2ListView.Sorting = SortOrder.None
                    MoveItemsInListView(Me.Par2ListView, True)
                End If

            End If

            'CTRL+Down
        ElseIf keyData = (Keys.Control Or Keys.Down) Then

            'move down
            'Move Items Up Or Donw In Listview1 ContextMenu
            If Par2BackgroundWorker.IsBusy = False Then
                If Me.Par2ListView.SelectedItems.Count > 0 Then
                    Par2ListView.Sorting = SortOrder.None
                    MoveItemsInListView(Me.Par2ListView, False)
                End If

            End If

            'Del
        ElseIf keyData = Keys.Delete AndAlso Me.Par2ListView.SelectedItems.Count > 0 Then

            'Remove
            If Me.Par2ListView.SelectedItems(0).SubItems(1).Text.Contains("Checking") Or Me.Par2ListView.SelectedItems(0).SubItems(1).Text.Contains("Extracting Files...") Or Me.Par2ListView.SelectedItems(0).SubItems(1).Text.Contains("Repairing") Then
                ' Only the first selected item's status decides. While it is being checked,
                ' extracted or repaired, removal is disabled and FindDuplicatesFolders runs;
                ' otherwise removal is enabled and performed through the menu item's click
                ' handler.
                ContextMenuItem_RemoveFromList.Enabled = False
                If ToolButton_PauseResume.Text <> "Resume" Then
                    ' Skip stays disabled while paused, which is detected by the pause button
                    ' reading "Resume".
                    ContextMenuItem_SkipCurrentFile.Enabled = True
                End If
                FindDuplicatesFolders()
            Else
                ContextMenuItem_RemoveFromList.Enabled = True
                ContextMenuItem_SkipCurrentFile.Enabled = False
                ContextMenuItem_RemoveFromList.PerformClick()
            End If

            ' Once the list is empty, the title and labels go back to their startup texts.
            If Me.Par2ListView.Items.Count = 0 Then
                Me.Text = Me.MeText
                Me.Label_Status.Text = "( CTRL+F to add Files - CTRL+D to add files from Directory )"
                Me.Label_Scanning.Text = "..."
            End If

            'Esc
        ElseIf keyData = Keys.Escape Then

            'CancelAsync() based on the internal background worker loop
            Me.BackgroundWorker_SubFolders.CancelAsync()

            'CTRL+F
        ElseIf keyData = (Keys.Control Or Keys.F) Then

            ' Adding is refused while the subfolder scan or the drag-drop worker runs, because
            ' this branch clears ListBoxDropped, which the scan fills.
            If Not BackgroundWorker_SubFolders.IsBusy And Not Par2BackgroundWorkerDragDrop.IsBusy Then

                ' Without IsUnlimitedItems, the dialog opens only while Par2ItemsNumber is below 3
                ' and AnotherScan is False; otherwise the key does nothing and shows no message.
                If Par2MultiChecker.IsUnlimitedItems = False Then
                    If Par2ItemsNumber < 3 Then
                        If AnotherScan = False Then
                            'Add Par2 , SFV , MD5 Files
                            Dim AddFileDialog As New OpenFileDialog
                            With AddFileDialog
                                .Multiselect = True
                                .RestoreDirectory = True
                                .CheckFileExists = True
                                .Filter = "Supported Files|*.PAR2;*.par2;*.SFV;*.sfv;*.MD5;*.md5|PAR2 Files (*.PAR2)|*.PAR2;*.par2|SFV Files (*.SFV)|*.SFV;*.sfv|MD5 Files (*.MD5)|*.MD5;*.md5"

                                If .ShowDialog = Windows.Forms.DialogResult.OK Then

                                    ' All three staging lists are cleared so DragDropFiles sees
                                    ' only this selection; each chosen file is then queued in
                                    ' ListBoxDropped.
                                    SubFoldersListBox.Items.Clear()
                                    ListBoxDropped.Items.Clear()
                                    ListBoxPar2Draged.Items.Clear()

                                    For Each fileName In AddFileDialog.FileNames
                                        ListBoxDropped.Items.Add(fileName)
                                    Next

                                    DragDropFiles()
                                End If
                            End With
                        End If
                    End If

                Else

                    'Add Par2 , SFV , MD5 Files
                    Dim AddFileDialog As New OpenFileDialog
                    With AddFileDialog
                        .Multiselect = True
                        .RestoreDirectory = True
                        .CheckFileExists = True
                        .Filter = "Supported Files|*.PAR2;*.par2;*.SFV;*.sfv;*.MD5;*.md5|PAR2 Files (*.PAR2)|*.PAR2;*.par2|SFV Files (*.SFV)|*.SFV;*.sfv|MD5 Files (*.MD5)|*.MD5;*.md5"

                        If .ShowDialog = Windows.Forms.DialogResult.OK Then

                            SubFoldersListBox.Items.Clear()
                            ListBoxDropped.Items.Clear()
                            ListBoxPar2Draged.Items.Clear()

                            For Each fileName In AddFileDialog.FileNames
                                ListBoxDropped.Items.Add(fileName)
                            Next
                            DragDropFiles()

                        End If
                    End With

                End If

            Else

                MsgBox("Please wait for the current operation to complete!", MsgBoxStyle.MsgBoxSetForeground, "Confirmation")

            End If

            'CTRL+D
        ElseIf keyData = (Keys.Control Or Keys.D) Then

            ' Same busy check and item limit as Ctrl+F, but a folder is chosen instead of files.
            If Not BackgroundWorker_SubFolders.IsBusy And Not Par2BackgroundWorkerDragDrop.IsBusy Then

                If Par2MultiChecker.IsUnlimitedItems = False Then

                    If Par2ItemsNumber < 3 Then
                        If AnotherScan = False Then
                            Dim AddFolderDialog As New FolderBrowserDialog
                            With AddFolderDialog
                                ' Description that displays above the dialog box control. 
                                .ShowNewFolderButton = False
                                .Description = "Select the Folder that Contains Files:" & ControlChars.NewLine & "Enable Subfolders Checkbox to Search for Files in Subfolders."
                                ' Show the dialog, and if the user clicks OK, load
                                ' the selected folder into the ListBoxDropped directory listing
                                If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                                    SubFoldersListBox.Items.Clear()
                                    ListBoxDropped.Items.Clear()
                                    ListBoxPar2Draged.Items.Clear()

                                    ' Without subfolders, the folder path itself is given to
                                    ' DragDropFiles. With subfolders, it seeds SubFoldersListBox,
                                    ' and the background scan collects matching files before
                                    ' DragDropFiles runs.
                                    If Me.IncludeSubFolders = False Then
                                        ListBoxDropped.Items.Add(.SelectedPath)
                                        DragDropFiles()
                                    Else
                                        SubFoldersListBox.Items.Add(.SelectedPath)
                                        'Check SubDirectories For Files
                                        BackgroundWorker_SubFolders.RunWorkerAsync()
                                    End If
                                Else
                                End If
                            End With
                        End If
                    End If

                Else

                    Dim AddFolderDialog As New FolderBrowserDialog
                    With AddFolderDialog
                        ' Description that displays above the dialog box control. 
                        .ShowNewFolderButton = False
                        .Description = "Select the Folder that Contains Supported Files:" & ControlChars.NewLine & "Enable Subfolders Checkbox to Search for Supported Files in Subfolders."
                        ' Show the dialog, and if the user clicks OK, load
                        ' the selected folder into the ListBoxDropped directory listing
                        If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                            SubFoldersListBox.Items.Clear()
                            ListBoxDropped.Items.Clear()
                            ListBoxPar2Draged.Items.Clear()

                            If Me.IncludeSubFolders = False Then
                                ListBoxDropped.Items.Add(.SelectedPath)
                                DragDropFiles()
                            Else
                                SubFoldersListBox.Items.Add(.SelectedPath)
                                'Check SubDirectories For Files
                                BackgroundWorker_SubFolders.RunWorkerAsync()
                            End If

                        Else
                        End If
                    End With

                End If

            Else

                MsgBox("Please wait for the current operation to complete!", MsgBoxStyle.MsgBoxSetForeground, "Confirmation")

            End If

        End If

        Return MyBase.ProcessCmdKey(msg, keyData)

    End Function

    ''' <summary>
    ''' Applies the same column sizing as Resize when AutoSize changes.
    ''' </summary>
    Private Sub Par2MultiChecker_AutoSizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.AutoSizeChanged

        'Par2ListView Resize
        Par2ListView.Columns(0).Width = Me.Width - 280
        Par2ListView.Columns(1).Width = -2

    End Sub

    ''' <summary>
    ''' Runs on a worker thread, so label text and the final DragDropFiles call go through
    ''' Me.Invoke. Each entry of SubFoldersListBox is either a file, added straight to
    ''' ListBoxDropped, or a directory searched recursively by ProcessDirectory. Errors resume at
    ''' the next statement.
    ''' </summary>
    Private Sub BackgroundWorker_SubFolders_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorker_SubFolders.DoWork

        On Error Resume Next

        ' The form's controls and the add step are handed to the form's thread through Invoke.
        Dim SetText As New Action(Of Control, String)(Sub(c, text) c.Text = text)
        Me.Invoke(SetText, Label_Status, "Searching for files in Subfolders... ( Press Esc to Cancel )")

        'This event handler is where the time-consuming work is done.

        Dim path As String

        ' Drop each directory in the DropBox.Items List
        Dim SubFoldersItems As System.Collections.IEnumerator = SubFoldersListBox.Items.GetEnumerator
        Do While SubFoldersItems.MoveNext
            path = CType(SubFoldersItems.Current, String)

            If My.Computer.FileSystem.FileExists(path) = True Then
                ListBoxDropped.Items.Add(path)
            ElseIf My.Computer.FileSystem.DirectoryExists(path) = True Then
                ' Cancellation, requested by Esc, is checked before each directory; leaving here
                ' skips the DragDropFiles step entirely.
                If Me.BackgroundWorker_SubFolders.CancellationPending = True Then

                    Exit Sub
                Else
                    ProcessDirectory(path)
                End If
            End If

        Loop

        ' The enumerator is disposed only if it implements IDisposable, mirroring what For Each
        ' would do.
        If TypeOf SubFoldersItems Is IDisposable Then
            TryCast(SubFoldersItems, IDisposable).Dispose()
        End If

        ' Also catches a cancel that arrived during the last directory's recursion, so files found
        ' before Esc are not added.
        If Me.BackgroundWorker_SubFolders.CancellationPending = True Then

            Exit Sub

        Else

            Me.Invoke(SetText, Label_Status, "Adding supported files...")

            Me.Invoke(New MethodInvoker(AddressOf DragDropFiles))

        End If

    End Sub

    ''' <summary>
    ''' Runs on the form's thread after DoWork ends, whether it finished or was cancelled; the
    ''' message appears only when the list is still empty.
    ''' </summary>
    Private Sub BackgroundWorker_SubFolders_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker_SubFolders.RunWorkerCompleted

        If Me.Par2ListView.Items.Count = 0 Then
            Label_Status.Text = "Nothing Found!"
        End If

    End Sub

    'CheckSubFolders
    Public Sub ProcessDirectory(ByVal targetDirectory As String)

        'Process the list of files found in the directory.
        Dim fileEntries As String() = Directory.GetFiles(targetDirectory)
        ' Files in the current directory are handled before recursing. An error listing a
        ' directory goes up to the caller's Try, which skips that subtree. A cancel stops each
        ' level's loop after its current subdirectory returns, e.g. Esc inside A\B ends B's loop,
        ' then A's, then the root's.
        Dim fileName As String
        For Each fileName In fileEntries
            ProcessFile(fileName)
        Next

        'Recurse into subdirectories of this directory.
        Dim subdirectoryEntries As String() = Directory.GetDirectories(targetDirectory)
        Dim subdirectory As String
        For Each subdirectory In subdirectoryEntries
            Try
                ProcessDirectory(subdirectory)
                If Me.BackgroundWorker_SubFolders.CancellationPending = True Then

                    Exit For

                End If
            Catch ex As Exception
            End Try
        Next subdirectory

    End Sub

    'CheckSubFolders
    Public Sub ProcessFile(ByVal path As String)

        'Do the processing for each file
        If System.IO.Path.GetExtension(path).ToLower = ".par2" Or System.IO.Path.GetExtension(path).ToLower = ".sfv" Or System.IO.Path.GetExtension(path).ToLower = ".md5" Then

            ' Only files whose lower-cased extension is .par2, .sfv or .md5 get here, so
            ' "Movie.PAR2" is added but "Movie.par2.bak" is not.
            Me.ListBoxDropped.Items.Add(path)

        End If

    End Sub

    ''' <summary>
    ''' All fields are Shared, so one set of join options exists for the whole process, whatever
    ''' instances are created. SameLocation starts as True and both strings as empty.
    ''' </summary>
    Public Structure JoinSplitedFiles
        Public Shared JoinType As JoinSetting
        Public Shared JoinOverwrite As JoinMethod
        Public Shared SameLocation As Boolean = True
        Public Shared AnotherLocationPath As String = String.Empty
        Public Shared AutoContains As String = String.Empty

        ''' <summary>
        ''' With no initializer, JoinOverwrite starts at its zero member, Skip, and JoinType at
        ''' None.
        ''' </summary>
        Public Enum JoinMethod As Integer
            Skip = 0
            Rename = 1
            Overwrite = 2
        End Enum

        Public Enum JoinSetting As Integer
            None = 0
            Auto = 1
            Always = 2
        End Enum
    End Structure

    Public Delegate Sub InvokeDelegate()

End Class
