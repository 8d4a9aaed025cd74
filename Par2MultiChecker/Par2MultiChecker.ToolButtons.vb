' Runs the form's toolbar buttons, keeps the queue ListView and the details TreeView in step, and
' finishes each background run. Each root tree node is paired with the list row at the same index,
' and Par2ItemsNumber is the index of the current item, whose tree node receives the detail lines.
' Start resets the Done_ counters, clears eDataIsAborted and launches Par2BackgroundWorker. Cancel
' sets eDataIsAborted, and the completion handler reads it to mark the remaining rows Cancelled
' before writing the summary from the counters. Pause/Resume uses its own button text as its
' state, either suspending the par2 process or only raising ExtractionsPaused.
' DeleteAdditionalFiles removes the listed extra files next to the current item and reports the
' count through Invoke.
Imports Par2MultiChecker.VistaThemes
Imports System.ComponentModel
Imports System.IO
Imports System.Media
Imports System.Threading
Imports Par2MultiChecker.WinTaskbar
Imports Par2MultiChecker.WinTaskbar.Controls

Partial Public Class Par2MultiChecker
    Inherits Form

#Region "Dividing Lines TreeView Jobs"
    ''' <summary>
    ''' Adds a 150-dash line as the newest child of the current item's tree node, closing that
    ''' item's block of detail lines; it is scrolled into view only when MainExpandScrollDetails is
    ''' set.
    ''' </summary>
    Friend Sub EndingLinesTreeView()
        Dim endingTreeNode As TreeNode
        endingTreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("--------------------------------------------------" & _
                                                                       "--------------------------------------------------" & _
                                                                       "--------------------------------------------------")
        endingTreeNode.ImageIndex = 8
        If MainExpandScrollDetails Then
            endingTreeNode.EnsureVisible()
        End If
    End Sub
#End Region
#Region "Par2TreeView Events"
    Private Sub Par2TreeView_BeforeSelect(sender As Object, e As TreeViewCancelEventArgs) Handles Par2TreeView.BeforeSelect
        ' Copying ImageIndex into SelectedImageIndex keeps a node's status icon unchanged when the
        ' node becomes selected.
        e.Node.SelectedImageIndex = e.Node.ImageIndex
    End Sub

    ''' <summary>
    ''' Handles right-clicks only: it selects the clicked node, syncs the list row and opens the
    ''' details menu. Any exception, such as a root node whose index has no list row, ends the
    ''' handler silently.
    ''' </summary>
    Private Sub Par2TreeView_MouseUp(sender As Object, e As MouseEventArgs) Handles Par2TreeView.MouseUp
        Dim selectedNode As TreeNode
        Try
            ' With MultiSelect off, selecting one row drops every other selected row, so only the
            ' paired row stays selected; MultiSelect is switched back on near the end.
            Par2ListView.MultiSelect = False
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim location As Point
                ' A click on empty space finds no node and leaves both selection and menu
                ' untouched.
                If Not Par2TreeView.GetNodeAt(e.X, e.Y) Is Nothing Then
                    location = New Point(e.X, e.Y)
                    selectedNode = Par2TreeView.GetNodeAt(location)
                    ' The list is only touched when the right-click moves the tree selection to a
                    ' different node.
                    If Par2TreeView.SelectedNode IsNot selectedNode Then
                        Par2TreeView.SelectedNode = selectedNode
                        ' Selects the list row at the node's index only when it is the same item.
                        ' The names are compared because tree and list are paired purely by
                        ' position. A detail line under a node is paired with no row.
                        If selectedNode.Parent Is Nothing Then
                            If Par2TreeView.SelectedNode.Text = Par2ListView.Items(selectedNode.Index).Text Then
                                Par2ListView.Items(selectedNode.Index).Selected = True
                            Else
                                Par2ListView.Items(selectedNode.Index).Selected = False
                            End If
                        End If
                    End If
                    ' The menu opens at the cursor for any node, including separator and detail
                    ' lines.
                    ContextMenuDetails.Show(Par2TreeView, e.Location.X, e.Location.Y)
                End If
            End If
            Par2ListView.MultiSelect = True
        Catch ex As Exception
        End Try
    End Sub
#End Region
#Region "Par2ListView Events"

    ''' <summary>
    ''' Moves the selected rows one place up or down. It runs only while the tree has no nodes,
    ''' because root nodes are paired with rows by index. Each row is cloned, removed and reinserted
    ''' next to its old place. The tree node at the same index is moved the same way inside its own
    ''' Try, so a missing node does not stop the list move.
    ''' </summary>
    Private Sub MoveItemsInListView(ByRef lvwListView As ListView, ByVal blnMoveUp As Boolean)
        If Par2TreeView.Nodes.Count = 0 Then
            Try
                Dim intBoundaryIndex As Integer
                Dim lstSelectedItems As New List(Of Integer)
                Dim lviSelectedItem As ListViewItem
                Dim lviItem As ListViewItem
                Dim trnNode As TreeNode

                ' The boundary is the last index for a downward move (4 when there are 5 rows) and
                ' 0 for an upward move.
                intBoundaryIndex = lvwListView.Items.Count - 1

                'If blnMoveUp is set to True then set intBoundaryIndex to 0 as we are moving the selected items UP.
                If blnMoveUp = True Then
                    intBoundaryIndex = 0
                End If

                ' If any selected row already sits on the boundary, nothing moves at all, which
                ' keeps the selected rows' spacing intact; the Finally still returns focus to the
                ' list.
                For Each lviSelectedItem In lvwListView.SelectedItems
                    'Add each selected item's index to the collection. 
                    lstSelectedItems.Add(lviSelectedItem.Index)

                    'If the intBoundaryIndex is equal to the index of one of the selected items then there is no point in moving any further.
                    If lviSelectedItem.Index = intBoundaryIndex Then
                        Exit Sub
                    End If
                Next

                ' Downward moves run from the bottom row up so a moved row never lands on a
                ' selected row not yet handled. Trace with rows A B C D E and B, C selected: C is
                ' removed and reinserted at 3 (A B D C E), then B is removed and reinserted at 2
                ' (A D B C E).
                If blnMoveUp = False Then
                    lstSelectedItems.Reverse()
                End If

                ' Upward moves run top-down. With rows 2 and 3 selected, row 2 is reinserted at 1,
                ' then row 3 at 2, so the row that was at 1 ends at 3.
                For Each intSelectedItem As Integer In lstSelectedItems
                    lviItem = CType(lvwListView.Items(intSelectedItem).Clone, ListViewItem)
                    trnNode = Nothing
                    Try
                        trnNode = CType(Par2TreeView.Nodes(intSelectedItem).Clone, TreeNode)
                    Catch ex As Exception
                    End Try

                    ' The original is removed before the clone is inserted, so the target index is
                    ' counted in the shortened list.
                    lvwListView.Items(intSelectedItem).Remove()

                    If blnMoveUp = True Then
                        lvwListView.Items.Insert(intSelectedItem - 1, lviItem)
                        Try
                            ' Inserting the clone at index-1 pushes the original node to index+1,
                            ' which is then removed.
                            Par2TreeView.Nodes.Insert(intSelectedItem - 1, trnNode)
                            Par2TreeView.Nodes.Item(intSelectedItem + 1).Remove()
                        Catch ex As Exception
                        End Try
                    Else
                        lvwListView.Items.Insert(intSelectedItem + 1, lviItem)
                        Try
                            Par2TreeView.Nodes.Insert(intSelectedItem + 1, trnNode)
                            Par2TreeView.Nodes.Item(intSelectedItem - 1).Remove()
                        Catch ex As Exception
                        End Try

                    End If

                    ' Selecting each clone keeps the moved rows selected, so the same rows can be
                    ' moved again at once.
                    lviItem.Selected = True
                Next

            Catch ex As Exception
                Trace.WriteLine("MoveItemsInListView() has thrown an exception: " & ex.Message)
            Finally
                ' Focus returns to the list on every path, including the boundary exit and
                ' exceptions, so the selection highlight stays visible.
                lvwListView.Focus()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the list selection into the tree and sets the row menu items. On Error Resume Next
    ''' lets failing statements pass, such as reading SelectedItems(0) when nothing is selected or
    ''' when the tree has fewer root nodes than the list has rows.
    ''' </summary>
    Private Sub Par2ListView_SelectedIndexChanged(sender As Object, e As EventArgs) Handles Par2ListView.SelectedIndexChanged
        On Error Resume Next
        If Par2ListView.SelectedItems.Count <= 1 Then
            Dim CurrentItem As Integer = Par2ListView.SelectedItems(0).Index
            ' A tree node is selected only when it carries the same name as the row at its index;
            ' HideSelection False keeps the highlight visible while the list has focus.
            If Par2ListView.SelectedItems(0).Text = Par2TreeView.Nodes(CurrentItem).Text Then
                Par2TreeView.SelectedNode = Par2TreeView.Nodes(CurrentItem)
                Par2TreeView.HideSelection = False
                Par2ListView.SelectedItems(0).EnsureVisible()
            Else
                Par2TreeView.SelectedNode = Nothing
                Par2TreeView.HideSelection = True
            End If

            If Not Par2ListView.SelectedItems(0).Selected Then
                Par2TreeView.SelectedNode = Nothing
            End If
        Else
            ' Several selected rows have no single tree node to match, so the tree selection is
            ' cleared.
            Par2TreeView.SelectedNode = Nothing
        End If

        ' Move, Up and Down are enabled while at least one row is selected and disabled on an
        ' empty selection.
        If Par2ListView.SelectedItems.Count > 0 Then
            ContextMenuItem_MoveSelectedFiles.Enabled = True
            ContextMenuItem_Up.Enabled = True
            ContextMenuItem_Down.Enabled = True
        Else
            ContextMenuItem_MoveSelectedFiles.Enabled = False
            ContextMenuItem_Up.Enabled = False
            ContextMenuItem_Down.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Double-click toggles the tree node paired with the clicked row; nothing happens when the
    ''' tree is empty or the names differ. Expanding also scrolls the node into view.
    ''' </summary>
    Private Sub Par2ListView_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Par2ListView.MouseDoubleClick
        On Error Resume Next
        If Par2TreeView.Nodes.Count > 0 Then
            Dim CurrentItem As Integer = Par2ListView.SelectedItems(0).Index
            If Par2ListView.SelectedItems(0).Text = Par2TreeView.Nodes(CurrentItem).Text Then
                Par2TreeView.SelectedNode = Par2TreeView.Nodes(CurrentItem)
                Par2TreeView.HideSelection = False
                If Par2TreeView.Nodes(CurrentItem).IsExpanded Then
                    Par2TreeView.Nodes(CurrentItem).Collapse()
                Else
                    Par2TreeView.Nodes(CurrentItem).Expand()
                    Par2TreeView.Nodes(CurrentItem).EnsureVisible()
                End If
            End If
        End If
    End Sub

#End Region
#Region "Par2BackgroundWorker"
    ''' <summary>
    ''' Runs on the UI thread once the worker ends, whether it finished or was cancelled. It first
    ''' unlocks the settings controls and hash button that stay locked during a run.
    ''' </summary>
    Private Sub Par2BackgroundWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles Par2BackgroundWorker.RunWorkerCompleted
        On Error Resume Next
        SettingsDialog.Button_UseRecommendedSettings.Enabled = True
        SettingsDialog.CheckBox_GUI_Use2Process.Enabled = True
        ToolButton_DeleteHash.Enabled = True
        SettingsDialog.ComboBox_VerificationLevel.Enabled = True
        SettingsDialog.ComboBox_PAR2Operation.Enabled = True

        ' After an abort, every row from Par2ItemsNumber to the last is marked Cancelled in red
        ' with image 13 and counted. Example: 10 rows stopped at index 6 marks rows 6 to 9 and
        ' adds 4 to Done_Cancelled.
        If eDataIsAborted Then
            Dim Counter As Integer
            For Counter = Par2ItemsNumber To Par2ListView.Items.Count - 1
                Done_Cancelled += 1
                Par2ListView.Items(Counter).SubItems(1).Text = "Cancelled."
                Par2ListView.Items(Counter).ImageIndex = 13
                Par2ListView.Items(Counter).ForeColor = Color.Red
            Next
            Label_Percent.Text = "100%"
            ProgressBar_Progress.Value = ProgressBar_Progress.Maximum
            Label_Status.Text = "All jobs are done."
            Label_Progress.Text = "Progress ( " & Par2ListView.Items.Count & " / " & Par2ListView.Items.Count & " ) :"
        End If
        ' Writes the two-line summary from the twelve Done_ counters of this run.
        TextBox_Results.Text = String.Format("Completed: {0} - Repaired: {1} - Extracted: {2} - Moved: {3} " & _
                                              "- Renamed: {4}" & vbNewLine & "Incomplete: {5} - Corrupted: {6} " & _
                                              "- Extraction Failed: {7} - Move Error: {8} - Rename Error: {9} - PAR2 not Exist: {10} - Cancelled: {11}", Done_Completed, Done_Repaired, Done_Extracted, _
                                              Done_FolderMoved, Done_FolderRenamed, Done_Uncompleted, Done_Corrupted, _
                                              Done_ExtractionFailed, Done_FolderMoveError, Done_FolderRenameError, Done_PAR2FileNotExist, Done_Cancelled)
        ToolButton_Clear.Enabled = True
        ToolButton_Start.Enabled = True
        ToolButton_PauseResume.Enabled = False
        ToolButton_Cancel.Enabled = False
        ' The taskbar flash and beep happen only when MainPlayBeepSound is set.
        If MainPlayBeepSound Then
            FlashTaskbar.FlashIcon(CInt(Me.Handle), 14)
            Beep()
        End If
        Label_Scanning.Visible = True
        ' Reports completed files against all rows, such as "( Overall Completed files  7 / 10 )".
        Label_Scanning.Text = String.Format("( Overall Completed files  {0} / {1} )", Done_Completed, Par2ListView.Items.Count)
        Label_Percent.Text = "100%"
        ProgressBar_Progress.Value = ProgressBar_Progress.Maximum
        SetProgressBarTask(Handle, ThumbnailProgressState.Normal)
        Label_Status.Text = "All jobs are done"
        Text = Label_Status.Text & " - " & MeText
        If NotifyIcon1.Visible = True Then
            NotifyIcon1.ShowBalloonTip(10, "Par2MultiChecker", "All jobs are done.", ToolTipIcon.Info)
        End If
        ' In the limited edition, Start, Clear and drag-and-drop are turned off and AnotherScan is
        ' set, which makes Start return early; the license dialog follows the message.
        If Not IsUnlimitedItems Then
            ToolButton_Start.Enabled = False
            ToolButton_Clear.Enabled = False
            Par2ListView.AllowDrop = False
            MsgBox("You have reached your maximum queued files, please donate to unlock the Unlimited Version!", MsgBoxStyle.SystemModal Or MsgBoxStyle.Exclamation, "Unlock the Unlimited Version")
            AnotherScan = True
            GetaLic.ShowDialog()
        End If
        ' The done dialog is centred and given the main form's TopMost value so a topmost main
        ' window cannot hide it; the form is restored from minimized first.
        If MainShowDone Then
            Focus()
            DoneDialog.StartPosition = FormStartPosition.CenterScreen
            If TopMost = True Then
                DoneDialog.TopMost = True
            Else
                DoneDialog.TopMost = False
            End If
            WindowState = FormWindowState.Normal
            DoneDialog.ShowDialog()
        End If
    End Sub
#End Region
#Region "Toolbar Events"

    ''' <summary>
    ''' Needs at least one queued row. In the limited edition, once AnotherScan is set, Start
    ''' returns without doing anything.
    ''' </summary>
    Private Sub ToolButton_Start_Click(sender As Object, e As EventArgs) Handles ToolButton_Start.Click
        On Error Resume Next
        If Par2ListView.Items.Count > 0 Then
            If Not IsUnlimitedItems Then
                If AnotherScan Then
                    Return
                End If
            End If
            AnotherScan = True
            ErrorProvider1.Clear()
            ' The counters are reset so the summary and the overall label count only this run.
            Done_Completed = 0
            Done_Repaired = 0
            Done_Extracted = 0
            Done_FolderMoved = 0
            Done_FolderRenamed = 0
            Done_Uncompleted = 0
            Done_Corrupted = 0
            Done_ExtractionFailed = 0
            Done_FolderMoveError = 0
            Done_FolderRenameError = 0
            Done_PAR2FileNotExist = 0
            Done_Cancelled = 0
            SendMessage(ProgressBar_Progress.Handle, &H410, 1, 0)
            ' These controls stay locked for the whole run; the completion handler unlocks them.
            SettingsDialog.Button_UseRecommendedSettings.Enabled = False
            SettingsDialog.CheckBox_GUI_Use2Process.Enabled = False
            ToolButton_DeleteHash.Enabled = False
            ' Cleared so the completion handler marks rows Cancelled only if Cancel is pressed
            ' during this run.
            eDataIsAborted = False
            Dim Counter As Integer
            ' Root nodes left red by an earlier run go back to black with image 0.
            For Counter = 0 To Par2TreeView.Nodes.Count - 1
                If Par2TreeView.Nodes(Counter).ForeColor = Color.Red Then
                    Par2TreeView.Nodes(Counter).ForeColor = Color.Black
                    Par2TreeView.Nodes(Counter).ImageIndex = 0
                End If
            Next
            Label_Scanning.Visible = True
            Label_Scanning.Text = String.Format("( Overall Completed files  {0} / {1} )", Done_Completed, Par2ListView.Items.Count)
            Label_Percent.Text = "0%"
            ProgressBar_Progress.Value = 0
            SetProgressBarTask(Handle, ThumbnailProgressState.Normal)
            ' Start and Clear stay disabled while the worker runs, so RunWorkerAsync is not called
            ' on a busy worker and the rows cannot be cleared under it.
            ToolButton_Clear.Enabled = False
            ToolButton_Start.Enabled = False
            ToolButton_PauseResume.Enabled = True
            ToolButton_Cancel.Enabled = True
            ' The hash folder exists before the worker starts; DeleteHash is disabled until the
            ' run ends.
            If Not My.Computer.FileSystem.DirectoryExists(Par2HashFiles) Then
                My.Computer.FileSystem.CreateDirectory(Par2HashFiles)
            End If
            Par2BackgroundWorker.RunWorkerAsync()
        End If

    End Sub

    ''' <summary>
    ''' The current index is read once at the start. eDataIsAborted tells the completion handler to
    ''' mark the remaining rows Cancelled.
    ''' </summary>
    Private Sub ToolButton_Cancel_Click(sender As Object, e As EventArgs) Handles ToolButton_Cancel.Click
        On Error Resume Next
        Dim currentItemIndex = Par2ItemsNumber
        eDataIsAborted = True
        Label_Status.Text = "Cancelling..."
        Text = Label_Status.Text & " - " & MeText
        ' A paused run is resumed first through the Pause/Resume handler, which also restores the
        ' button text and ExtractionsPaused before the run stops.
        If ToolButton_PauseResume.Text = "Resume" Then
            ToolButton_PauseResume.PerformClick()
        End If
        ' CancelAsync only sets CancellationPending, so the worker may still be busy just below.
        If Par2BackgroundWorker.IsBusy Then
            Par2BackgroundWorker.CancelAsync()
        End If
        If Par2BackgroundWorkerDragDrop.IsBusy Then
            Par2BackgroundWorkerDragDrop.CancelAsync()
        End If
        Done_Cancelled += 1
        ' A failing Kill, such as when no process is running, is passed over by On Error Resume
        ' Next.
        Par2ProcessInfo.Kill()
        ' A run still ending gives Clear and Start back in its completion handler.
        ToolButton_Clear.Enabled = Not Par2BackgroundWorker.IsBusy
        ToolButton_Start.Enabled = Not Par2BackgroundWorker.IsBusy
        ToolButton_PauseResume.Enabled = False
        ToolButton_Cancel.Enabled = False
        ErrorProvider1.Clear()
        ' A row that was extracting turns green, and any other row turns red.
        If Par2ListView.Items(currentItemIndex).SubItems(1).Text.ToLower.Contains("extracting") Then
            Par2ListView.Items(currentItemIndex).ForeColor = Color.Green
        Else
            Par2ListView.Items(currentItemIndex).ForeColor = Color.Red
        End If
        Label_Percent.Text = "100%"
        ProgressBar_Progress.Value = ProgressBar_Progress.Maximum
        ' Progress is forced to full, and the label shows all rows done, such as "Progress ( 10 /
        ' 10 ) :".
        Label_Progress.Text = "Progress ( " & Par2ListView.Items.Count & " / " & Par2ListView.Items.Count & " ) :"
    End Sub

    ''' <summary>
    ''' The button text "Pause" or "Resume" is the only state. While the par2 process runs, it is
    ''' really suspended or resumed. Once it has exited and the row is extracting, only
    ''' ExtractionsPaused and the display change.
    ''' </summary>
    Private Sub ToolButton_PauseResume_Click(sender As Object, e As EventArgs) Handles ToolButton_PauseResume.Click
        Try
            If Not Par2ProcessInfo.HasExited Then
                If ToolButton_PauseResume.Text = "Pause" Then
                    ProsessSuspenderResumer.SuspendProcess(Par2ProcessInfo)
                    ToolButton_PauseResume.Image = My.Resources.resumeme
                    ToolButton_PauseResume.Text = "Resume"
                    Label_Status.Text = "Paused"
                    ExtractionsPaused = True
                    ' Olive marks a paused row, and blue-violet marks a running one.
                    Par2ListView.Items(Par2ItemsNumber).ForeColor = Color.Olive
                    SetProgressBarTask(Handle, ThumbnailProgressState.Paused)
                    Text = "Paused - " & MeText
                ElseIf ToolButton_PauseResume.Text = "Resume" Then
                    ProsessSuspenderResumer.ResumeProcess(Par2ProcessInfo)
                    ToolButton_PauseResume.Image = My.Resources.pause
                    ToolButton_PauseResume.Text = "Pause"
                    ' The status goes back to the slice count; Val turns a non-numeric value into
                    ' 0.
                    Label_Status.Text = "( " & Val(eDataSliceProgressTotal) & " / " & Val(eDataInputSliceCount) & " )"
                    If Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Repairing..." Then
                        Label_Status.Text = "Repairing..."
                        ' Builds the title from the progress label: "Progress ( 3 / 10 ) :"
                        ' becomes "( 3 / 10 ) -", giving "( 3 / 10 ) - 45% Repairing - " followed
                        ' by MeText.
                        Text = Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") & " " & Label_Percent.Text & " Repairing - " & MeText
                    Else
                        Text = "Resuming - " & MeText
                    End If
                    ExtractionsPaused = False
                    Par2ListView.Items(Par2ItemsNumber).ForeColor = Color.BlueViolet
                    SetProgressBarTask(Handle, ThumbnailProgressState.Normal)
                End If
            Else
                ' After the process has exited, a click does nothing unless the row's status is
                ' exactly "Extracting Files...".
                If Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Extracting Files..." Then
                    If ToolButton_PauseResume.Text = "Pause" Then
                        ToolButton_PauseResume.Image = My.Resources.resumeme
                        ToolButton_PauseResume.Text = "Resume"
                        Label_Status.Text = "Paused"
                        ExtractionsPaused = True
                        Par2ListView.Items(Par2ItemsNumber).ForeColor = Color.Olive
                        SetProgressBarTask(Handle, ThumbnailProgressState.Paused)
                        Text = "Paused - " & MeText
                    ElseIf ToolButton_PauseResume.Text = "Resume" Then
                        ToolButton_PauseResume.Image = My.Resources.pause
                        ToolButton_PauseResume.Text = "Pause"
                        Label_Status.Text = "( " & Val(eDataSliceProgressTotal) & " / " & Val(eDataInputSliceCount) & " )"
                        ExtractionsPaused = False
                        Par2ListView.Items(Par2ItemsNumber).ForeColor = Color.BlueViolet
                        SetProgressBarTask(Handle, ThumbnailProgressState.Normal)
                        Text = "Resuming - " & MeText
                    End If
                End If
            End If
        Catch ex As Exception
            ' Any exception, such as Par2ProcessInfo having no process, ends in this message.
            MsgBox("Cannot pause\resume thread!", CType(MsgBoxStyle.Exclamation + 262144, MsgBoxStyle), "Error!")
        End Try
    End Sub

    ''' <summary>
    ''' The title and progress bar are always reset. The list, tree and counters are only cleared
    ''' when rows exist, and list and tree are cleared together so their index pairing holds for the
    ''' next queue.
    ''' </summary>
    Private Sub ToolButton_Clear_Click(sender As Object, e As EventArgs) Handles ToolButton_Clear.Click
        On Error Resume Next
        Text = MeText
        ProgressBar_Progress.Value = 0
        SetProgressBarTask(Handle, ThumbnailProgressState.Normal)
        If Par2ListView.Items.Count > 0 Then
            ErrorProvider1.Clear()
            Par2ListView.Items.Clear()
            Par2TreeView.Nodes.Clear()
            Label_Percent.Text = "0%"
            ProgressBar_Progress.Value = 0
            SetProgressBarTask(Handle, ThumbnailProgressState.Normal)
            ToolButton_Clear.Enabled = False
            ' Start stays enabled so newly added rows can be run.
            ToolButton_Start.Enabled = True
            ToolButton_PauseResume.Enabled = False
            ToolButton_Cancel.Enabled = False
            Done_Completed = 0
            Done_Repaired = 0
            Done_Extracted = 0
            Done_FolderMoved = 0
            Done_FolderRenamed = 0
            Done_Uncompleted = 0
            Done_Corrupted = 0
            Done_ExtractionFailed = 0
            Done_FolderMoveError = 0
            Done_FolderRenameError = 0
            Done_PAR2FileNotExist = 0
            Done_Cancelled = 0
            Label_Scanning.Visible = True
            Label_Scanning.Text = "..."
            TextBox_Results.Text = String.Format("Completed: {0} - Repaired: {1} - Extracted: {2} - Moved: {3} " & _
                                              "- Renamed: {4}" & vbNewLine & "Incomplete: {5} - Corrupted: {6} " & _
                                              "- Extraction Failed: {7} - Move Error: {8} - Rename Error: {9} - PAR2 not Exist: {10} - Cancelled: {11}", Done_Completed, Done_Repaired, Done_Extracted, _
                                              Done_FolderMoved, Done_FolderRenamed, Done_Uncompleted, Done_Corrupted, _
                                              Done_ExtractionFailed, Done_FolderMoveError, Done_FolderRenameError, Done_PAR2FileNotExist, Done_PAR2FileNotExist, Done_Cancelled)
            ' The progress label goes back to 0 / 0, and the status ends on the add-files hint.
            Label_Progress.Text = "Progress ( 0 / 0 ) :"
            Label_Status.Text = "Queue List is Cleared"
            Label_Status.Text = "( CTRL+F to add Files - CTRL+D to add files from Directory )"
        End If
    End Sub

    ''' <summary>
    ''' The button text is the state: it shows or hides the details panel and swaps the text and
    ''' image.
    ''' </summary>
    Private Sub ToolButton_Details_Click(sender As Object, e As EventArgs) Handles ToolButton_Details.Click
        If ToolButton_Details.Text = "Show Details" Then
            SplitContainer1.Panel2Collapsed = False
            ToolButton_Details.Text = "Hide Details"
            ToolButton_Details.Image = My.Resources.show
        ElseIf ToolButton_Details.Text = "Hide Details" Then
            ToolButton_Details.Text = "Show Details"
            ToolButton_Details.Image = My.Resources.hide
            SplitContainer1.Panel2Collapsed = True
        End If
        ' A width of -2 has the ListView size the status column again for the new layout.
        Par2ListView.Columns(1).Width = -2
    End Sub

    ''' <summary>
    ''' Shows the hash folder's size from GetFolderSize and deletes the folder permanently,
    ''' bypassing the recycle bin, only on Yes; nothing happens when the folder is missing.
    ''' </summary>
    Private Sub ToolButton_DeleteHash_Click(sender As Object, e As EventArgs) Handles ToolButton_DeleteHash.Click
        On Error Resume Next
        Dim exist = My.Computer.FileSystem.DirectoryExists(Par2HashFiles)
        If exist Then
            Dim response As MsgBoxResult
            response = MsgBox("Delete Par2MultiChecker hash folder? - Size " & GetFolderSize(Par2HashFiles), MsgBoxStyle.YesNo, "Delete Confirmation")
            If response = MsgBoxResult.Yes Then
                My.Computer.FileSystem.DeleteDirectory(Par2HashFiles, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.DeletePermanently)
            End If

        End If
    End Sub

    Private Sub ToolButton_Settings_Click(sender As Object, e As EventArgs) Handles ToolButton_Settings.Click
        SettingsDialog.ShowDialog()
    End Sub

    Private Sub ToolButton_About_Click(sender As Object, e As EventArgs) Handles ToolButton_About.Click
        AboutDialog.ShowDialog()
    End Sub

    Private Sub ToolButton_Donate_Click(sender As Object, e As EventArgs) Handles ToolButton_Donate.Click
        UnlockDialog.ShowDialog()
    End Sub

#End Region
#Region "Delete Additional Files"
    '####################################################################
    '#Delete Aditional Files
    '####################################################################
    Private Sub TreeViewDeletingInfo()
        ' Adds a line such as "Deleted Additional files : 3" under the current item's node with
        ' image 22; DeleteAdditionalFiles calls it through Invoke.
        Dim deletingTreeNode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(DeletingInfo & " : " & CStr(DeletingFilesCount))
        deletingTreeNode.ImageIndex = 22
    End Sub

    ''' <summary>
    ''' Same separator as EndingLinesTreeView, closing a block of deletion detail lines.
    ''' </summary>
    Private Sub EndingDeletingLines()
        Dim EndingTreeNode As TreeNode
        EndingTreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("--------------------------------------------------" & _
                                                                       "--------------------------------------------------" & _
                                                                       "--------------------------------------------------")
        EndingTreeNode.ImageIndex = 8
        If MainExpandScrollDetails Then
            EndingTreeNode.EnsureVisible()
        End If
    End Sub

    ''' <summary>
    ''' Deletes each name in AdditionalFilesList from the folder of the current row's path (column
    ''' 2), when DeleteAdditional is set.
    ''' </summary>
    Private Sub DeleteAdditionalFiles()
        Dim CurrentDriveInfo As DriveInfo
        Dim ParentFolderPath As String
        Dim FullFileDirectory As String
        Try
            ' Items on a CD-ROM are skipped, and any failure resolving the path or drive also ends
            ' the method.
            ParentFolderPath = My.Computer.FileSystem.GetParentPath(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
            CurrentDriveInfo = My.Computer.FileSystem.GetDriveInfo(ParentFolderPath)
            If CurrentDriveInfo.DriveType = DriveType.CDRom Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        ' The count is reset for each item so the tree line reports only this item's deletions.
        DeletingFilesCount = 0
        If DeleteAdditional = True Then
            Label_Status.Text = "Searching for Additional files..."
            FullFileDirectory = Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
            ' The Try wraps the whole loop, so the first failing delete ends it;
            ' DeletingFilesCount then holds the deletions made before it.
            Try
                ' DeletePermanently picks between the recycle bin and File.Delete.
                If DeletePermanently = False Then
                    For Each AdditionalFile As String In AdditionalFilesList
                        ' Empty names are skipped; each name is taken relative to the item's
                        ' folder.
                        If AdditionalFile <> "" Then
                            My.Computer.FileSystem.DeleteFile(FullFileDirectory & "\" & AdditionalFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                            DeletingFilesCount += 1
                        End If
                    Next
                Else
                    For Each AdditionalFile As String In AdditionalFilesList
                        If AdditionalFile <> "" Then
                            File.Delete(FullFileDirectory & "\" & AdditionalFile)
                            DeletingFilesCount += 1
                        End If
                    Next
                End If
            Catch ex As Exception
            End Try
            ' The tree line is added only when something was deleted; Invoke runs
            ' TreeViewDeletingInfo on the thread that owns the TreeView.
            If DeletingFilesCount > 0 Then
                DeletingInfo = "Deleted Additional files"
                Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewDeletingInfo))
            End If
        End If
    End Sub
#End Region

End Class
