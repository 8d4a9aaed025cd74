' Handles the queue list's context menu and the RAR extraction that follows a check. The menu
' handlers act on selected rows of Par2ListView, whose third subitem holds a file path, and they
' keep Par2TreeView in step because both controls are indexed by the same position, with
' Par2ItemsNumber as the row being processed. ExtractProccess gathers first-volume RAR names into
' UnRARListBox and opens each one with a Decompressor. It tries the password list, then unpacks
' with the progress events wired to Unpacked and InProgress. Shared flags such as
' OperationSkipped, eDataIsAborted and ExtractionsPaused let menu actions pause or stop an
' extraction while InProgress reports on it.
Imports System.IO
Imports System.Security
Imports System.Security.Cryptography
Imports System.Runtime.InteropServices
Imports Par2MultiChecker.VistaThemes
Imports Par2MultiChecker.WinTaskbar
Imports System.ComponentModel
Imports System.Reflection
Imports System.Threading
Imports System.Text.RegularExpressions
Imports System.Diagnostics
Imports Ionic.Crc

Partial Public Class Par2MultiChecker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the last "Extracting ( NN% )" text built by InProgress, refreshed only on its
    ''' throttled updates.
    ''' </summary>
    Private ExtractinProgress As Object

#Region " ContextMenuItem_Search "

    ''' <summary>
    ''' Opens one browser search per selected row, using the file name with its PAR2 volume suffix
    ''' and its checksum extension removed. For example, "Show.S01.vol03+04.par2" becomes "Show.S01"
    ''' after the first Replace, and "Show.S01.sfv" becomes "Show.S01" after the second.
    ''' </summary>
    Private Sub ContextMenuItem_NZBClub_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenuItem_NZBClub.Click
        Try
            For Par2Index As Integer = 0 To Par2ListView.SelectedItems.Count - 1
                SearchTerm = Path.GetFileName(Par2ListView.SelectedItems(Par2Index).SubItems(2).Text)
                ' Removes a trailing "vol<n>+<n>.par2" preceded by a separator. The first
                ' alternative's "." is unescaped, so any single character before "vol" qualifies
                ' there, not only a dot.
                SearchTerm = Regex.Replace(SearchTerm, ".[v]ol\d+(\+)\d+(\.par2)$|_[v]ol\d+(\+)\d+(\.par2)$|-[v]ol\d+(\+)\d+(\.par2)$|\s+[v]ol\d+(\+)\d+(\.par2)$", "", RegexOptions.IgnoreCase)
                ' This runs after the volume strip, so a plain "name.par2" index file still loses
                ' its extension here.
                SearchTerm = Regex.Replace(SearchTerm, "\.(par2|sfv|md5)$", "", RegexOptions.IgnoreCase)
                SearchURL = ("http://www.nzbclub.com/search.aspx?q=" & SearchTerm & "&rpp=200")
                System.Diagnostics.Process.Start(SearchURL)
            Next
        Catch ex As Exception
            ' Any failure, such as Process.Start finding no handler, ends the whole loop, so later
            ' selected rows are not searched.
            MsgBox(ex.Message, CType(262144, MsgBoxStyle), Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same name-cleaning steps as the handler above and differs only in the search
    ''' address and its query parameters.
    ''' </summary>
    Private Sub ContextMenuItem_NZBSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenuItem_NZBSearch.Click
        Try
            For Par2Index As Integer = 0 To Par2ListView.SelectedItems.Count - 1
                SearchTerm = Path.GetFileName(Par2ListView.SelectedItems(Par2Index).SubItems(2).Text)
                SearchTerm = Regex.Replace(SearchTerm, ".[v]ol\d+(\+)\d+(\.par2)$|_[v]ol\d+(\+)\d+(\.par2)$|-[v]ol\d+(\+)\d+(\.par2)$|\s+[v]ol\d+(\+)\d+(\.par2)$", "", RegexOptions.IgnoreCase)
                SearchTerm = Regex.Replace(SearchTerm, "\.(par2|sfv|md5)$", "", RegexOptions.IgnoreCase)
                SearchURL = ("http://www.nzbsearch.net/search.aspx?q=" & SearchTerm & "&st=5")
                System.Diagnostics.Process.Start(SearchURL)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, CType(262144, MsgBoxStyle), Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same name-cleaning steps as the other search handlers and differs only in the
    ''' address and its paging parameters.
    ''' </summary>
    Private Sub ContextMenuItem_MysterBin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenuItem_MysterBin.Click
        Try
            For Par2Index As Integer = 0 To Par2ListView.SelectedItems.Count - 1
                SearchTerm = Path.GetFileName(Par2ListView.SelectedItems(Par2Index).SubItems(2).Text)
                SearchTerm = Regex.Replace(SearchTerm, ".[v]ol\d+(\+)\d+(\.par2)$|_[v]ol\d+(\+)\d+(\.par2)$|-[v]ol\d+(\+)\d+(\.par2)$|\s+[v]ol\d+(\+)\d+(\.par2)$", "", RegexOptions.IgnoreCase)
                SearchTerm = Regex.Replace(SearchTerm, "\.(par2|sfv|md5)$", "", RegexOptions.IgnoreCase)
                SearchURL = (" http://www.mysterbin.com/search?q=" & SearchTerm & "&start=0&nresults=100")
                System.Diagnostics.Process.Start(SearchURL)
            Next
        Catch ex As Exception
            MsgBox(ex.Message, CType(262144, MsgBoxStyle), Nothing)
        End Try
    End Sub

#End Region

#Region " ContextMenuItem_BrowseLocation "
    ''' <summary>
    ''' If the listed file still exists, Explorer opens with it selected. Otherwise, if its folder
    ''' exists, Explorer opens the folder's parent with that folder selected. If neither exists, the
    ''' row is silently passed over.
    ''' </summary>
    Private Sub ContextMenuItem_BrowseLocation_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenuItem_BrowseLocation.Click

        ' With this in place, a failing Shell call on one row does not stop the rows after it.
        On Error Resume Next
        For Par2Index As Integer = 0 To Par2ListView.SelectedItems.Count - 1

            If My.Computer.FileSystem.FileExists(Par2ListView.SelectedItems(Par2Index).SubItems(2).Text) Then
                Shell(("explorer /select,""" & Par2ListView.SelectedItems(Par2Index).SubItems(2).Text & """"), AppWinStyle.MaximizedFocus)
            ElseIf My.Computer.FileSystem.DirectoryExists(Path.GetDirectoryName(Par2ListView.SelectedItems(Par2Index).SubItems(2).Text)) Then
                Shell(("explorer /select,""" & Path.GetDirectoryName(Par2ListView.SelectedItems(Par2Index).SubItems(2).Text) & """"), AppWinStyle.MaximizedFocus)
            End If

        Next
    End Sub

#End Region

#Region " ContextMenuItem_SkipCurrentFile "
    ''' <summary>
    ''' Stops work on the row at Par2ItemsNumber. A running par2 process is killed and counted in
    ''' Done_Cancelled, and the row is then labelled as skipped.
    ''' </summary>
    Private Sub ContextMenuItem_SkipCurrentFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenuItem_SkipCurrentFile.Click

        On Error Resume Next
        Dim ProcessKilled As Boolean = False
        ' HasExited is checked first so that Done_Cancelled counts only a process that was
        ' actually stopped, not one that had already finished.
        If Not (Par2ProcessInfo.HasExited()) Then
            ProcessKilled = True
            Par2ProcessInfo.Kill()
            Me.Done_Cancelled += 1
        End If
        Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = ("Skipped by User!")
        ' The red colour and icon 13 (the same index ClearAllResults uses for a missing file) are
        ' applied only when a process was killed. A skip during extraction changes only the status
        ' text.
        If ProcessKilled Then
            Par2ListView.Items(Par2ItemsNumber).ForeColor = Color.Red
            Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
            Par2TreeView.Nodes(Par2ItemsNumber).ForeColor = Color.Red
            Par2TreeView.Nodes(Par2ItemsNumber).ImageIndex = 13
        End If
        Par2ListView_TotalItemCount = Par2ListView.Items.Count
        ' Clears any paused state in the toolbar, because InProgress reports "Paused" only while
        ' this button reads "Resume".
        ToolButton_PauseResume.Text = "Pause"
        Label_Scanning.Text = String.Format("( Overall Completed files  {0} / {1} )", Done_Completed, Par2ListView.Items.Count)
        Label_Status.Text = ("( " & Val(eDataSliceProgressTotal) & " / " & Val(eDataInputSliceCount) & " )")
        ToolButton_PauseResume.Image = My.Resources.pause
        ' InProgress reads this flag and cancels a running extraction, which must not stay paused.
        OperationSkipped = True
        ' Clearing the pause releases the Sleep loop in InProgress, so the next progress callback
        ' can reach its cancel branch.
        ExtractionsPaused = False

    End Sub

#End Region

#Region " ContextMenuItem_RemoveFromList "
    ''' <summary>
    ''' Removes every selected row together with the tree node at the same index, then recounts the
    ''' queue and refreshes the labels. All views are reset when the list becomes empty.
    ''' </summary>
    Private Sub ContextMenuItem_RemoveFromList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenuItem_RemoveFromList.Click

        On Error Resume Next
        ' The count is read once, and each pass takes SelectedItems(0), because each removal
        ' shifts the remaining selection down by one.
        For i As Integer = 0 To Par2ListView.SelectedItems.Count - 1
            ' The node is removed before the list item because the item's Index must still be
            ' valid when it is read. Doing it the other way round would remove the wrong node.
            Par2TreeView.Nodes.Remove(Par2TreeView.Nodes(Par2ListView.SelectedItems(0).Index))
            Par2ListView.Items.Remove(Par2ListView.SelectedItems(0))
        Next
        ErrorProvider1.Clear()
        ' While a check is running, the progress label keeps the current row number
        ' (Par2ItemsNumber + 1) but uses the new total. For example, row 3 of a list shrunk from
        ' 10 to 8 shows "( 3 / 8 )".
        If Par2BackgroundWorker.IsBusy Then
            Label_Progress.Text = "Progress ( " & Par2ItemsNumber + 1 & " / " & Par2ListView.Items.Count & " ) :"
            Label_Scanning.Text = String.Format("( Overall Completed files  {0} / {1} )", Done_Completed, Par2ListView.Items.Count)
        Else
            Label_Progress.Text = "Progress ( 0 / " & Par2ListView.Items.Count & " ) :"
        End If
        If Par2ListView.Items.Count = 0 Then
            Me.Text = Me.MeText
            Label_Scanning.Visible = True
            Label_Progress.Text = "Progress ( 0 / " & Par2ListView.Items.Count & " ) :"
            Label_Percent.Text = "0%"
            ProgressBar_Progress.Value = 0
            SetProgressBarTask(Handle, WinTaskbar.Controls.ThumbnailProgressState.Normal)
            Label_Status.Text = "( CTRL+F to add Files - CTRL+D to add files from Directory )"
            Label_Scanning.Text = "..."
        End If

        ' Count the PAR2, SFV and MD5 files left on Par2ListView
        ' -----------------------------------------------------------------
        iQueuedPAR2 = 0
        ' Each row is counted by the extension of its path, ignoring case. A path matching none of
        ' the three is left out of the per-type counts but still appears in the total.
        iQueuedSFV = 0
        iQueuedMD5 = 0
        For C As Integer = 0 To Par2ListView.Items.Count - 1
            If Par2ListView.Items(C).SubItems(2).Text.ToLower.EndsWith(".par2") Then
                iQueuedPAR2 += 1
            ElseIf Par2ListView.Items(C).SubItems(2).Text.ToLower.EndsWith(".sfv") Then
                iQueuedSFV += 1
            ElseIf Par2ListView.Items(C).SubItems(2).Text.ToLower.EndsWith(".md5") Then
                iQueuedMD5 += 1
            End If
        Next

        Label_Status.Text = "Queued files : ( " & Par2ListView.Items.Count & " ) - PAR2 ( " & iQueuedPAR2 & " ) - SFV ( " & iQueuedSFV & " ) - MD5 ( " & iQueuedMD5 & " )"

        If Not (Par2ListView.SelectedItems(0).Selected) Then
            Par2TreeView.SelectedNode = Nothing
            Par2TreeView.HideSelection = True
        End If

        ' Column 4 is cleared on every row before FindDuplicatesFolders runs, so the rebuilt
        ' duplicate marks start from empty.
        For ItemIndex As Integer = 0 To Par2ListView.Items.Count - 1
            Par2ListView.Items(ItemIndex).SubItems(4).Text = ""
        Next
        Par2ListView.Invoke(New MethodInvoker(AddressOf FindDuplicatesFolders))
        ' Keeps the cached total equal to the list after removal, as SkipCurrentFile also does.
        Par2ListView_TotalItemCount = Par2ListView.Items.Count
    End Sub

#End Region

#Region " ContextMenuItem_DeleteHash "

    ''' <summary>
    ''' For each selected file, hashes the whole file with CRC32 and deletes the folder under
    ''' Par2HashFiles that is named by that hash, together with its contents.
    ''' </summary>
    Private Sub ContextMenuItem_DeleteHash_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenuItem_DeleteHash.Click

        On Error Resume Next
        For Par2Index As Integer = 0 To Par2ListView.SelectedItems.Count - 1

            Dim CheckedFilePath As String = Par2ListView.SelectedItems(Par2Index).SubItems(2).Text
            Dim currentCrc As New CRC32
            Dim Par2HashFolder As String = ""
            Dim currentCrcValue As Int32
            ' FileShare.ReadWrite lets the file be hashed even while another handle has it open
            ' for writing.
            Dim fs As New System.IO.FileStream(CheckedFilePath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1024)
            currentCrcValue = System.BitConverter.ToInt32(currentCrc.ComputeHash(fs), 0)
            fs.Close()
            ' X8 pads to eight upper-case hex digits and shows a negative Int32 through its bit
            ' pattern, so -1 gives "FFFFFFFF". Par2HashFiles is joined with no separator, so it
            ' must already end with one.
            Par2HashFolder = String.Format("{0:X8}", currentCrcValue)

            ' A missing folder is simply skipped. With On Error Resume Next, a file that cannot be
            ' opened does not stop the other rows.
            If My.Computer.FileSystem.DirectoryExists(Par2HashFiles & Par2HashFolder) Then
                Directory.Delete(Par2HashFiles & Par2HashFolder, True)
            End If

        Next
    End Sub

#End Region

#Region " ContextMenuItem_SortAZ "
    ''' <summary>
    ''' Sorting is applied only when no check is running and the tree is empty. The tree is indexed
    ''' in step with the list, so reordering the list alone would break that pairing.
    ''' </summary>
    Private Sub ContextMenuItem_SortAZ_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenuItem_SortAZ.Click

        On Error Resume Next
        If Not Par2BackgroundWorker.IsBusy Then

            If Par2TreeView.Nodes.Count = 0 Then

                Par2ListView.BeginUpdate()

                Par2ListView.Sorting = System.Windows.Forms.SortOrder.Ascending
                Par2ListView.EndUpdate()
            End If
        Else
            ' While the worker is busy, any active sort is switched off so that row positions stay
            ' fixed for Par2ItemsNumber.
            Par2ListView.Sorting = System.Windows.Forms.SortOrder.None
        End If

        Par2ListView.SelectedItems(0).EnsureVisible()

        ' Re-applies the explorer theme and double buffering to the list after the sort change.
        SetWindowTheme(Par2ListView.Handle, "explorer", Nothing)
        SendMessage(Par2ListView.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, LVS_EX.LVS_EX_DOUBLEBUFFER, LVS_EX.LVS_EX_DOUBLEBUFFER)
    End Sub
#End Region

#Region " ContextMenuItem_SortZA "
    ''' <summary>
    ''' Follows the same rules as the ascending sort, in the descending direction.
    ''' </summary>
    Private Sub ContextMenuItem_SortZA_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenuItem_SortZA.Click

        On Error Resume Next
        If Not Par2BackgroundWorker.IsBusy Then

            If Par2TreeView.Nodes.Count = 0 Then

                Par2ListView.Sorting = System.Windows.Forms.SortOrder.Descending
            End If

        Else
            Par2ListView.Sorting = System.Windows.Forms.SortOrder.None
        End If

        Par2ListView.SelectedItems(0).EnsureVisible()

        SetWindowTheme(Par2ListView.Handle, "explorer", Nothing)
        SendMessage(Par2ListView.Handle, LVM_SETEXTENDEDLISTVIEWSTYLE, LVS_EX.LVS_EX_DOUBLEBUFFER, LVS_EX.LVS_EX_DOUBLEBUFFER)

    End Sub
#End Region

#Region " ContextMenuDetails "
    ''' <summary>
    ''' Cancels the details menu when no tree node is selected, so that its items always have a node
    ''' to act on.
    ''' </summary>
    Private Sub ContextMenuDetails_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuDetails.Opening

        On Error Resume Next
        If Par2TreeView.SelectedNode Is Nothing Then
            e.Cancel = True
        End If

    End Sub
    Private Sub ExpandAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpandAllToolStripMenuItem.Click
        Par2TreeView.ExpandAll()
    End Sub

    Private Sub CollapsAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CollapsAllToolStripMenuItem.Click
        Par2TreeView.CollapseAll()
    End Sub

    ''' <summary>
    ''' Resets every row to its state before a check, but only when neither the check worker nor the
    ''' drag-drop worker is busy.
    ''' </summary>
    Private Sub ContextMenuItem_ClearAllResults_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ContextMenuItem_ClearAllResults.Click
        On Error Resume Next
        If Par2BackgroundWorker.IsBusy = False Then
            If Par2BackgroundWorkerDragDrop.IsBusy = False Then
                For ItemIndex As Integer = 0 To Par2ListView.Items.Count - 1
                    ' Rows whose file still exists go back to "Waiting..." with icon 0. Rows whose
                    ' file is gone are marked red as not found, so they are visible before the
                    ' next run.
                    If (IO.File.Exists(Par2ListView.Items(ItemIndex).SubItems(2).Text)) Then
                        Par2ListView.Items(ItemIndex).ForeColor = Color.Black
                        Par2ListView.Items(ItemIndex).SubItems(1).Text = "Waiting..."
                        Par2ListView.Items(ItemIndex).SubItems(5).Text = ""
                        Par2ListView.Items(ItemIndex).ImageIndex = 0
                    Else
                        Par2ListView.Items(ItemIndex).ForeColor = Color.Red
                        Par2ListView.Items(ItemIndex).SubItems(1).Text = "File not found!"
                        Par2ListView.Items(ItemIndex).SubItems(5).Text = ""
                        Par2ListView.Items(ItemIndex).ImageIndex = 13
                    End If
                Next

                ClearAllControls()

                Me.Text = Me.MeText
                Label_Scanning.Visible = True
                Label_Scanning.Text = "..."
                Label_Progress.Text = "Progress ( 0 / " & Par2ListView.Items.Count & " ) :"
                Label_Percent.Text = "0%"
                Label_Status.Text = "....."
                ProgressBar_Progress.Value = 0
                SetProgressBarTask(Handle, WinTaskbar.Controls.ThumbnailProgressState.Normal)

                ' The tree is cleared before FindDuplicatesFolders recomputes the duplicate marks
                ' on the reset list.
                Par2TreeView.Nodes.Clear()
                FindDuplicatesFolders()

            End If
        End If
    End Sub
#End Region

#Region " Extracting - InProgress "
    ''' <summary>
    ''' Handles the Decompressor's Unpacking event during UnPackAll. It either reports progress or,
    ''' once a skip or abort flag is set, cancels the unpack by setting bDisposition to OP_CANCEL,
    ''' which the decompressor reads back through ByRef.
    ''' </summary>
    Private Sub InProgress(ByVal TotalFileSize As Long, ByVal CurrentFileSize As Long, ByRef bDisposition As Decompressor.RarDisposition)

        On Error Resume Next
        If Not eDataIsAborted AndAlso Not OperationSkipped Then
            ' Holds the unpacking thread here while paused, checking every millisecond, until
            ' SkipCurrentFile or a resume clears ExtractionsPaused.
            Do While ExtractionsPaused = True
                System.Threading.Thread.Sleep(1)
            Loop

            ' A zero total is skipped so that the ratios below never divide by zero.
            If Not (TotalFileSize = 0) Then

                If ToolButton_PauseResume.Text = "Resume" Then
                    Label_Status.Text = "Paused"
                Else
                    If _retrypass = False Then
                        Label_Status.Text = "Extracting Files..."
                    Else
                        Label_Status.Text = "Re-Extracting Files..."
                    End If
                End If
                UpdateProgress = UpdateProgress + 1
                ' The counter goes 1 through 21 and the labels are refreshed on the 21st call
                ' before it resets. This limits UI work to one refresh in every 21 callbacks.
                If (UpdateProgress > 20) Then
                    ExtractinProgress = "Extracting ( " & Format(CurrentFileSize / TotalFileSize, "#0%") & " )"
                    ' The ratio is scaled to the bar's 0 to 100 range. For example, 512 of 2048
                    ' bytes gives 0.25, so the bar shows 25 and the label shows "25%".
                    ProgressBar_Progress.Value = CInt(Math.Round((CurrentFileSize / TotalFileSize) * 100))
                    SetProgressBarTask(Handle, WinTaskbar.Controls.ThumbnailProgressState.Normal)
                    Label_Percent.Text = Format(CurrentFileSize / TotalFileSize, "#0%")
                    ' Reuses the progress label for the window title. "Progress ( 3 / 10 ) :"
                    ' becomes "( 3 / 10 ) -", and the title then reads "( 3 / 10 ) - 25%
                    ' Extracting - " followed by MeText.
                    Me.Text = Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") & " " & Label_Percent.Text & " Extracting - " & Me.MeText
                    UpdateProgress = 0
                End If

            End If

        Else
            ' In the cancel path the bar is filled and the skip is reported as a tree error before
            ' the unpack is told to stop.
            UpdateProgress = 0
            ProgressBar_Progress.Value = ProgressBar_Progress.Maximum
            SetProgressBarTask(Handle, WinTaskbar.Controls.ThumbnailProgressState.Normal)
            TotalFileSize = 0
            ArchiveCRCErrors = "Extracting skipped by user!"
            Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewCRCError))
            bDisposition = Decompressor.RarDisposition.OP_CANCEL
            RarDecompressor = Nothing
        End If

    End Sub
#End Region

    ''' <summary>
    ''' Returns True when UnRARListBox already holds an item beginning with the given name followed
    ''' by a dot. FindString matches prefixes without regard to case, and the dot stops "movie" from
    ''' matching "movie2.rar".
    ''' </summary>
    Public Function FindMySpecificString_UnRARListBox(ByVal searchString As String) As Boolean

        Dim found As Boolean = False

        ' An empty name is rejected before searching, because the search would otherwise look for
        ' "." alone.
        If searchString = String.Empty Then
            Return False
        End If
        Dim index As Integer = UnRARListBox.FindString(searchString & ".")

        If index <> -1 Then
            found = True
        Else
            found = False
        End If
        Return found

    End Function

#Region " ExtractProccess "

    ''' <summary>
    ''' Queues the first volume of each RAR set, then extracts each queued archive into the folder
    ''' chosen by the RAR settings. Successes, failures and errors are counted, and the RAR files
    ''' are deleted afterwards only if every archive succeeded.
    ''' </summary>
    Public Sub ExtractProccess()

        UpdateProgress = 0
        ProgressBar_Progress.Maximum = 100
        For ArchiveIndex As Integer = 0 To ListBoxArchives.Items.Count - 1
            If ListBoxArchives.Items(ArchiveIndex).ToString.ToLower.EndsWith(".rar") Then
                ' The name without ".rar" is checked against the names already queued, so a set
                ' that is listed twice is extracted once.
                If Not FindMySpecificString_UnRARListBox(Path.GetFileNameWithoutExtension(ListBoxArchives.Items(ArchiveIndex).ToString)) Then
                    ' Accepts ".rar" names unless they end in "part<n>.rar" with n other than 1
                    ' (leading zeros allowed). "a.rar", "a.part1.rar" and "a.part001.rar" pass,
                    ' and "a.part02.rar" is rejected.
                    If Regex.IsMatch(ListBoxArchives.Items(ArchiveIndex).ToString, "^((?!part(?!0*1\.rar$)\d+\.rar$).)*\.(?:rar)$", RegexOptions.IgnoreCase) Then
                        UnRARListBox.Items.Add(ListBoxArchives.Items(ArchiveIndex).ToString)
                    End If
                End If
            End If
            If ListBoxArchives.Items(ArchiveIndex).ToString.ToLower.EndsWith(".zip") Then
                ' Once any ZIP is listed, RAR failures in the catch below are still counted but
                ' are no longer written to the tree.
                Iszip = True
            End If
        Next
        Dim bFound As Boolean = False
        Dim foundpass As String = ""

        For RarIndex As Integer = 0 To UnRARListBox.Items.Count - 1
            ' Each archive starts with no password found and no retry.
            bFound = False
            _retrypass = False
            ' Archives are looked for in the folder of the row being processed, with quotes
            ' removed from its path.
            Dim sFilename As String = IO.Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text.Replace("""", "")) & "\" & UnRARListBox.Items(RarIndex).ToString

            Try
                RarDecompressor = New Decompressor(sFilename)
                If Not (RarDecompressor.nonPassError = "") Then
                    Throw New Exception(RarDecompressor.nonPassError)
                End If

                If RarDecompressor.IsRarPassworded Then
                    ' Try each password of the list
                    For Each pass As String In RARPassList.Split("|"c)
                        RarDecompressor = New Decompressor(sFilename, pass)
                        ' if success break the loop..
                        If RarDecompressor.RARTotalFiles > 0 Then
                            foundpass = pass
                            bFound = True
                            Exit For
                        End If
                    Next
                    If (Not bFound) Then
                        ' The message depends on whether any passwords were configured. Because
                        ' the archive is passworded, the catch sends this case to RetryPass rather
                        ' than recording a plain error.
                        Throw New Exception(If(RARPassList.Length > 0, "Invalid Password", "archive is Passworded!"))
                    End If
                End If

                ' Checked again because a password attempt replaced RarDecompressor and may have
                ' set its own error.
                If Not (RarDecompressor.nonPassError = "") Then
                    Throw New Exception(RarDecompressor.nonPassError)
                End If

                If UnRARListBox.Items.Count > 0 Then
                    ArchivesType = If(RarDecompressor.IsRarPassworded = False, "( RAR )", "( RAR ~ Passworded )")
                    Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtracting))
                End If

                ' Hook the OnUnpack event to Unpacked
                AddHandler RarDecompressor.OnUnpack, AddressOf Unpacked
                ' Hook the Unpacking event to InProgress
                AddHandler RarDecompressor.Unpacking, AddressOf InProgress

                Dim ExtractPath As String = ""
                ' The base folder is either the row's own folder or the configured other path. The
                ' subfolder mode then picks the final target. For example, a row at
                ' D:\dl\Show\a.par2 with folder naming unpacks to D:\dl\Show\Show.
                If (RARExtractSameLocation) Then
                    ExtractPath = IO.Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text.Replace("""", ""))
                ElseIf (RARExtractToOtherLocation) Then
                    ExtractPath = RARExtractToOtherLocationPath
                End If

                If (RARAppendFoldername) Then
                    Dim Par2Folder As String = IO.Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text.Replace("""", ""))
                    RarDecompressor.UnPackAll(ExtractPath & "\" & Path.GetFileName(Par2Folder))
                ElseIf (RARAppendArchiveName) Then
                    RarDecompressor.UnPackAll(ExtractPath & "\" & Path.GetFileNameWithoutExtension(RarDecompressor.RARHeader.ArcName))
                ElseIf (RARJustAsIs) Then
                    RarDecompressor.UnPackAll(ExtractPath)
                End If

                ' A skip or cancel stops the unpacking in InProgress: an error, not an extraction.
                If eDataIsAborted Or OperationSkipped Then
                    ARCHIVE_ERROR = True
                    ErrorsNum += 1
                    Continue For
                End If
                IsRar = True
                ExtractedRARCount += 1
                Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtractingDone))
                System.Windows.Forms.Application.DoEvents()
            Catch ex As Exception
                _retrypass = False
                ' A passworded archive that failed is retried through RetryPass, which unpacks
                ' with each password in turn and reports its own failure. Any other failure is
                ' recorded here as a RAR error.
                If RarDecompressor.IsRarPassworded Then
                    Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtractingRetryPass))
                    If (RetryPass(sFilename)) Then
                        Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtractingDone))
                        System.Windows.Forms.Application.DoEvents()
                    End If
                    Continue For
                Else
                    ARCHIVE_ERROR = True
                    ErrorsNum += 1
                    Label_Status.Text = ex.Message
                    If Iszip = False Then
                        ArchiveCRCErrors = "RAR " & ex.Message & "!"
                        ExtractedFailedRARCount += 1
                        Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewCRCError))
                    End If
                    RarDecompressor = Nothing
                End If
            End Try
        Next
        ' The RAR files are deleted only when at least one archive was extracted, the worker has
        ' not been asked to cancel, no error was counted, and deletion is enabled. A single
        ' failure in the set therefore keeps every file.
        If (IsRar = True) Then
            If Not (Par2BackgroundWorker.CancellationPending) Then
                If ErrorsNum <= 0 Then
                    If DeleteRar = True Then
                        Me.Invoke(New MethodInvoker(AddressOf DeleteRARFiles))
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns True on the first password whose unpack throws nothing and is not skipped, and counts
    ''' that archive as extracted. Setting _retrypass makes InProgress show "Re-Extracting Files...".
    ''' </summary>
    Public Function RetryPass(RARFile As String) As Boolean

        ' The flag is set before any unpack, so InProgress shows the retry label from the first
        ' callback onward.
        _retrypass = True
        _retrypasserror = ""

        ' Unlike the first pass, which only opens the archive with each password, this loop runs a
        ' full unpack per password. A password that throws during unpacking moves on to the next
        ' one.
        For Each pass As String In RARPassList.Split("|"c)
            Try
                RarDecompressor = New Decompressor(RARFile, pass)
                ' Hook the OnUnpack event to Unpacked
                AddHandler RarDecompressor.OnUnpack, AddressOf Unpacked
                ' Hook the Unpacking event to InProgress
                AddHandler RarDecompressor.Unpacking, AddressOf InProgress
                Dim ExtractPath As String = ""
                If (RARExtractSameLocation) Then
                    ExtractPath = IO.Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text.Replace("""", ""))
                ElseIf (RARExtractToOtherLocation) Then
                    ExtractPath = RARExtractToOtherLocationPath
                End If

                If (RARAppendFoldername) Then
                    Dim Par2Folder As String = IO.Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text.Replace("""", ""))
                    RarDecompressor.UnPackAll(ExtractPath & "\" & Path.GetFileName(Par2Folder))
                ElseIf (RARAppendArchiveName) Then
                    RarDecompressor.UnPackAll(ExtractPath & "\" & Path.GetFileNameWithoutExtension(RarDecompressor.RARHeader.ArcName))
                ElseIf (RARJustAsIs) Then
                    RarDecompressor.UnPackAll(ExtractPath)
                End If
                ' A skip or abort during the retry counts as an error and returns at once, without
                ' trying the remaining passwords.
                If eDataIsAborted Or OperationSkipped Then
                    ARCHIVE_ERROR = True
                    ErrorsNum += 1
                    Return False
                End If
                IsRar = True
                ExtractedRARCount += 1
                Return True
            Catch ex As Exception
                _retrypasserror = ex.Message
            End Try
        Next

        ' The failure is recorded only when an attempt threw. The last exception's message is the
        ' one shown and written to the tree.
        If _retrypasserror <> "" Then
            ARCHIVE_ERROR = True
            ErrorsNum += 1
            Label_Status.Text = _retrypasserror
            ArchiveCRCErrors = "RAR " & _retrypasserror & "! ( Bad Rar\Pass )"
            ExtractedFailedRARCount += 1
            Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewCRCError))
            RarDecompressor = Nothing
        End If
        Return False
    End Function

#End Region

End Class
