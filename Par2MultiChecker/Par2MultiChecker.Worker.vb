' Runs the background queue that checks each listed file in turn, and updates the list, tree,
' labels and progress bar as it goes. Files ending in .par2 go to par2multi.exe for verify and/or
' repair, and all other files go to sfv_md5_verifier.exe. Each tool's output is read line by line
' through handlers while this thread waits for the tool to exit. All steps share one cursor,
' Par2ItemsNumber, which indexes the list item and the tree node at the same time. Tree updates
' are sent to the form thread through Invoke. Many other control properties are written directly
' from the worker thread.
Imports System.IO
Partial Public Class Par2MultiChecker
Inherits System.Windows.Forms.Form
''' <summary>
''' Marks the current queue item as failed to join. It also adds a child node under that item's tree
''' node that shows the join_error text.
''' </summary>
Friend Sub TreeViewJoiningError()
Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Join Error!"
Label_Status.Text = "Join Error."
Dim tnode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Join Error: " & join_error)
tnode.ImageIndex = 14
' The new node is scrolled into view only when the detail auto-scroll setting is on.
If MainExpandScrollDetails = True Then
tnode.EnsureVisible()
End If
End Sub
''' <summary>
''' Adds the latest join_result text as a child of the current item's tree node.
''' </summary>
Friend Sub TreeViewJoiningEachFileUpdateResult()
Dim tnode As TreeNode
tnode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(join_result)
tnode.ImageIndex = 7
If MainExpandScrollDetails = True Then
tnode.EnsureVisible()
End If
End Sub
''' <summary>
''' Removes the pieces listed in joinList after a join, either to the Recycle Bin or permanently.
''' The method returns early if the item's folder is on a CD-ROM drive, or if its drive cannot be
''' read at all.
''' </summary>
Private Sub DeleteSplitedFilesAfterJoining()
Try
Dim parentPath As String = My.Computer.FileSystem.GetParentPath(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
Dim drive As DriveInfo
drive = My.Computer.FileSystem.GetDriveInfo(parentPath)
If drive.DriveType = DriveType.CDRom Then Exit Sub
Catch ex As Exception
Exit Sub
End Try
' The counter is reset for each call, so the tree note below reflects only this item's deletions.
DeletingFilesCount = 0
If DeleteSplited = True Then
Label_Status.Text = "Searching for Splitted files..."
For i As Integer = 0 To joinList.Items.Count - 1
' A failure on one piece is swallowed, so the remaining pieces are still tried and only successful
' deletes are counted.
Try
If DeletePermanently = False Then
My.Computer.FileSystem.DeleteFile(joinList.Items(i).ToString, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
DeletingFilesCount = DeletingFilesCount + 1
Else
File.Delete(joinList.Items(i).ToString)
DeletingFilesCount = DeletingFilesCount + 1
End If
Catch ex As Exception
End Try
Next
' The tree note is added only when at least one piece was actually removed.
If DeletingFilesCount > 0 Then
DeletingInfo = "Deleted Splitted files"
Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewDeletingInfo))
End If
End If
End Sub
Private Sub Par2BackgroundWorker_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Par2BackgroundWorker.DoWork
' Turns off the cross-thread check so this worker thread can set control properties directly.
Control.CheckForIllegalCrossThreadCalls = False
Try
Par2ListView_TotalItemCount = Par2ListView.Items.Count
Par2ItemsNumber = 0
Do Until (Par2ItemsNumber = Par2ListView_TotalItemCount)
If Par2BackgroundWorker.CancellationPending = True Then Exit Sub
' In limited mode only indices 0, 1 and 2 are processed, and the worker stops at the fourth item.
If IsUnlimitedItems = False AndAlso Par2ItemsNumber >= 3 Then Exit Sub
If Not Par2ListView.Items(Par2ItemsNumber).SubItems(5).Text = "OK" Then
ClearAllControls()
IsMarquee = False
ProgressBar_Progress.BeginInvoke(New InvokeDelegate(AddressOf ProgressBar_InvokeMethod))
ReadyToRepair = False
TextBox_Results.Text = String.Format("Completed: {0} - Repaired: {1} - Extracted: {2} - Moved: {3} - Renamed: {4}" & vbCrLf & _
                                     "Incomplete: {5} - Corrupted: {6} - Extraction Failed: {7} - Move Error: {8} - Rename Error: {9} - PAR2 not Exist: {10} - Cancelled: {11}",
                                     Done_Completed, Done_Repaired, Done_Extracted, Done_FolderMoved, Done_FolderRenamed,
                                     Done_Uncompleted, Done_Corrupted, Done_ExtractionFailed, Done_FolderMoveError, Done_FolderRenameError, Done_PAR2FileNotExist, Done_Cancelled)
Label_Progress.Text = "Progress ( " & Par2ItemsNumber + 1 & " / " & Par2ListView.Items.Count & " ) :"
Label_Status.Text = "( ... / ... )"
Par2ListView_TotalItemCount = Par2ListView.Items.Count
Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Checking ( 0% )"
Par2ListView.Items(Par2ItemsNumber).ForeColor = Color.BlueViolet
' Scrolling waits on the window system, which under Mono only the form's thread may do.
Par2ListView.Invoke(New MethodInvoker(AddressOf Par2ListView.Items(Par2ItemsNumber).EnsureVisible))
ProgressBar_Progress.Value = 0
SetProgressBarTask(Me.Handle, WinTaskbar.Controls.ThumbnailProgressState.Normal)
Par2ListView.Items(Par2ItemsNumber).ImageIndex = 24
Par2FilePath = Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text
Par2TreeView.Invoke(New MethodInvoker(AddressOf Par2TreeViewAddNodes))
' The file's CRC32, written as 8 uppercase hex digits, names a per-item work folder that is passed
' to the tools with /vd. For example, 255 gives 000000FF, and -1 gives FFFFFFFF.
Dim objCRC32 As New CRC32()
Dim strHexString As String = ""
Try
If My.Computer.FileSystem.FileExists(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text) = True Then
Par2fileExists = True
' FileShare.ReadWrite lets the file be hashed even while another process has it open for writing.
Dim stmReader As New System.IO.FileStream(Par2FilePath, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.ReadWrite, 1024)
Dim intCRC32 As Integer = System.BitConverter.ToInt32(objCRC32.ComputeHash(stmReader), 0)
stmReader.Close()
strHexString = String.Format("{0:X8}", intCRC32)
' Creating a folder that already exists does nothing, so re-checking the same file reuses its
' folder.
My.Computer.FileSystem.CreateDirectory(Par2HashFiles & strHexString)
Else
Par2fileExists = False
Par2TreeView.Invoke(New MethodInvoker(AddressOf Par2TreeViewNotExist))
End If
Catch ex As Exception
' The error is only shown. Processing of the item continues, with strHexString left as it was.
MsgBox(ex.Message)
End Try
Try
If Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text.ToLower.EndsWith(".par2") Then
' Three modes are handled here. The first is a single "r" run. The second (Use2Process) is a "v"
' run followed by an "r" run only when needed. The third (VerifyOnly) is a "v" run alone.
If Use2Process = False AndAlso VerifyOnly = False Then
Dim par2VerifyRepairProcess As New Process
par2VerifyRepairProcess.StartInfo.FileName = My.Application.Info.DirectoryPath & "\par2multi.exe"
' The trailing backslash is trimmed so that it does not sit right before the closing quote, where
' standard command-line parsing would read \" as a literal quote.
par2VerifyRepairProcess.StartInfo.Arguments = "r " & VerificationLevel & " /vd""" & (Par2HashFiles & strHexString).TrimEnd("\"c) & """ /vs7 /uo """ & Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text & """"
par2VerifyRepairProcess.StartInfo.WorkingDirectory = My.Application.Info.DirectoryPath
par2VerifyRepairProcess.StartInfo.RedirectStandardOutput = True
par2VerifyRepairProcess.StartInfo.UseShellExecute = False
par2VerifyRepairProcess.StartInfo.CreateNoWindow = True
par2VerifyRepairProcess.Start()
' The handler is attached before BeginOutputReadLine, because output events start only after that
' call, so no line is lost.
AddHandler par2VerifyRepairProcess.OutputDataReceived, AddressOf Par2OnOutputDataReceived
par2VerifyRepairProcess.BeginOutputReadLine()
' Publishes the running process in a shared field while this thread blocks in WaitForExit.
Par2ProcessInfo = par2VerifyRepairProcess
par2VerifyRepairProcess.WaitForExit()
ElseIf Use2Process = True AndAlso VerifyOnly = False Then
Dim par2VerifyProcess As New Process
par2VerifyProcess.StartInfo.FileName = My.Application.Info.DirectoryPath & "\par2multi.exe"
par2VerifyProcess.StartInfo.Arguments = "v " & VerificationLevel & " /uo /vs7 /vd""" & (Par2HashFiles & strHexString).TrimEnd("\"c) & """ """ & Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text & """"
par2VerifyProcess.StartInfo.WorkingDirectory = My.Application.Info.DirectoryPath
par2VerifyProcess.StartInfo.RedirectStandardOutput = True
par2VerifyProcess.StartInfo.UseShellExecute = False
par2VerifyProcess.StartInfo.CreateNoWindow = True
par2VerifyProcess.Start()
AddHandler par2VerifyProcess.OutputDataReceived, AddressOf Par2OnOutputDataReceived
par2VerifyProcess.BeginOutputReadLine()
Par2ProcessInfo = par2VerifyProcess
par2VerifyProcess.WaitForExit()
' Repair runs only if ReadyToRepair was set while the verify process ran.
If ReadyToRepair = True Then
Label_Status.Text = "Repairing..."
Label_Percent.Text = "0%"
ProgressBar_Progress.Value = 0
ProgressBar_Progress.Maximum = 100
' The window title is built from the progress label. For example, "Progress ( 2 / 5 ) :" becomes
' "( 2 / 5 ) - 0% Repairing - " followed by MeText.
Me.Text = Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") & " " & Label_Percent.Text & " Repairing - " & MeText
IsMarquee = True
ProgressBar_Progress.BeginInvoke(New InvokeDelegate(AddressOf ProgressBar_InvokeMethod))
Dim par2RepairProcess As New Process
par2RepairProcess.StartInfo.FileName = My.Application.Info.DirectoryPath & "\par2multi.exe"
par2RepairProcess.StartInfo.Arguments = "r " & VerificationLevel & " /uo /vs7 /vd""" & (Par2HashFiles & strHexString).TrimEnd("\"c) & """ """ & Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text & """"
par2RepairProcess.StartInfo.WorkingDirectory = My.Application.Info.DirectoryPath
par2RepairProcess.StartInfo.RedirectStandardOutput = True
par2RepairProcess.StartInfo.UseShellExecute = False
par2RepairProcess.StartInfo.CreateNoWindow = True
par2RepairProcess.Start()
' The repair pass uses its own output handler, separate from the one used for verify.
AddHandler par2RepairProcess.OutputDataReceived, AddressOf Par2OnOutputDataReceivedPar2ProcessRepair
par2RepairProcess.BeginOutputReadLine()
Par2ProcessInfo = par2RepairProcess
par2RepairProcess.WaitForExit()
End If
ElseIf VerifyOnly = True Then
Dim par2VerifyProcess As New Process
par2VerifyProcess.StartInfo.FileName = My.Application.Info.DirectoryPath & "\par2multi.exe"
par2VerifyProcess.StartInfo.Arguments = "v " & VerificationLevel & " /uo /vs7 /vd""" & (Par2HashFiles & strHexString).TrimEnd("\"c) & """ """ & Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text & """"
par2VerifyProcess.StartInfo.WorkingDirectory = My.Application.Info.DirectoryPath
par2VerifyProcess.StartInfo.RedirectStandardOutput = True
par2VerifyProcess.StartInfo.UseShellExecute = False
par2VerifyProcess.StartInfo.CreateNoWindow = True
par2VerifyProcess.Start()
AddHandler par2VerifyProcess.OutputDataReceived, AddressOf Par2OnOutputDataReceived
par2VerifyProcess.BeginOutputReadLine()
Par2ProcessInfo = par2VerifyProcess
par2VerifyProcess.WaitForExit()
End If
Else

' Any queued file that does not end in .par2 is treated as a checksum list for the SFV/MD5
' verifier.
Dim SFV_MD5_Process As New Process
SFV_MD5_Process.StartInfo.FileName = My.Application.Info.DirectoryPath & "\sfv_md5_verifier.exe"
SFV_MD5_Process.StartInfo.Arguments = "v /vs7 /u /vd""" & (Par2HashFiles & strHexString).TrimEnd("\"c) & """ """ & Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text & """"
SFV_MD5_Process.StartInfo.WorkingDirectory = My.Application.Info.DirectoryPath
SFV_MD5_Process.StartInfo.RedirectStandardOutput = True
SFV_MD5_Process.StartInfo.UseShellExecute = False
SFV_MD5_Process.StartInfo.CreateNoWindow = True
SFV_MD5_Process.Start()
AddHandler SFV_MD5_Process.OutputDataReceived, AddressOf SFV_MD5_OnOutputDataReceived
SFV_MD5_Process.BeginOutputReadLine()
Par2ProcessInfo = SFV_MD5_Process
SFV_MD5_Process.WaitForExit()

End If
Catch ex As Exception
MsgBox(ex.Message)
End Try
' Whatever branch ran, the progress bar is taken out of marquee mode and the item's tree details
' are closed.
IsMarquee = False
ProgressBar_Progress.BeginInvoke(New InvokeDelegate(AddressOf ProgressBar_InvokeMethod))
Par2TreeView.Invoke(New MethodInvoker(AddressOf Par2TreeViewEndDetails))
' When invalid PAR2 data was flagged and the status still asks for more blocks, for example "Need
' (…", the item is marked red with " - Invalid Data" added to its status.
If eDataInvalidPar2 = True AndAlso Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text.Contains("Need (") Then
Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text & " - Invalid Data"
Par2ListView.Items(Par2ItemsNumber).ForeColor = Color.Red
Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
End If
DeleteTmpFiles()
Label_Scanning.Visible = True
Label_Scanning.Text = String.Format("( Overall Completed files  {0} / {1} )", Done_Completed, Par2ListView.Items.Count)
' Post-processing runs only for items that verified OK and were neither aborted nor skipped. The
' order is join, then extract, then delete, then rename and move. Rename and move are skipped if
' any archive step set ARCHIVE_ERROR.
If eDataOK = True AndAlso eDataIsAborted = False AndAlso OperationSkipped = False Then
If IsThereIsSplittedFiles = True AndAlso JoinSplitedFiles.JoinType <> JoinSplitedFiles.JoinSetting.None Then
JoinFilesProcess()
End If
If ZIPExtract = True Then
GetZipArchives()
End If
If RARExtractSameLocation = True Or RARExtractToOtherLocation = True Then
ExtractRAR()
End If
DeleteAllPar2()
DeletePar2Volume()
DeleteSplitedFiles()
DeleteUnwantedFiles()
DeleteAdditionalFiles()
Par2TreeView.Invoke(New MethodInvoker(AddressOf EndingDeletingLines))
If ARCHIVE_ERROR = False Then
RenameFolders()
MoveCompletedPar2Folders()
End If
End If
' For items that did not verify OK, the smart ZIP and RAR extractions are tried. When they
' succeed, the item is marked green and still renamed and moved.
If eDataOK = False AndAlso eDataIsAborted = False AndAlso OperationSkipped = False Then
If ZIPExtract = True AndAlso ZIPEnableSmartExtractions = True Then
ZIPSmartExtractions()
If ZIPSmartOperationIsOK = True Then
Par2ListView.Items(Par2ItemsNumber).ImageIndex = 12
Par2TreeView.Nodes(Par2ItemsNumber).ImageIndex = 12
Par2TreeView.Nodes(Par2ItemsNumber).ForeColor = Color.Green
End If
End If
If RAREnableSmartExtractions = True AndAlso (RARExtractSameLocation = True Or RARExtractToOtherLocation = True) Then
RARSmartExtractions()
Par2TreeView.Invoke(New MethodInvoker(AddressOf EndingDeletingLines))
If ARCHIVE_ERROR = False AndAlso SmartOperationIsOK = True Then
Par2ListView.Items(Par2ItemsNumber).ImageIndex = 12
Par2TreeView.Nodes(Par2ItemsNumber).ImageIndex = 12
Par2TreeView.Nodes(Par2ItemsNumber).ForeColor = Color.Green
RenameFolders()
MoveCompletedPar2Folders()
End If
End If
End If
TextBox_Results.Text = String.Format("Completed: {0} - Repaired: {1} - Extracted: {2} - Moved: {3} - Renamed: {4}" & vbCrLf & _
                                     "Incomplete: {5} - Corrupted: {6} - Extraction Failed: {7} - Move Error: {8} - Rename Error: {9} - PAR2 not Exist: {10} - Cancelled: {11}",
                                     Done_Completed, Done_Repaired, Done_Extracted, Done_FolderMoved, Done_FolderRenamed,
                                     Done_Uncompleted, Done_Corrupted, Done_ExtractionFailed, Done_FolderMoveError, Done_FolderRenameError, Done_PAR2FileNotExist, Done_Cancelled)
' The selected icon is copied from the final icon, so the node looks the same when it is clicked.
Par2TreeView.Nodes(Par2ItemsNumber).SelectedImageIndex = Par2TreeView.Nodes(Par2ItemsNumber).ImageIndex
If MainCollapseDetails = True Then
' Collapsing is done on the form thread, like the other tree changes.
Par2TreeView.Invoke(New MethodInvoker(AddressOf Par2TreeView.Nodes(Par2ItemsNumber).Collapse))
End If
' After the increment, the label shows how many items are done. For example, after index 0 it
' reads "( 1 / n )".
Par2ItemsNumber = Par2ItemsNumber + 1
Label_Progress.Text = "Progress ( " & Par2ItemsNumber & " / " & Par2ListView.Items.Count & " ) :"
Else
Par2ItemsNumber = Par2ItemsNumber + 1
Done_Completed = Done_Completed + 1
Label_Progress.Text = "Progress ( " & Par2ItemsNumber & " / " & Par2ListView.Items.Count & " ) :"
End If
ContextMenuQueueList.Update()
Loop
Catch ex As Exception
MsgBox(ex.Message)
End Try
End Sub
''' <summary>
''' Prepares the tree node for the current item. If a node at the same index already has the item's
''' text, its children are cleared and the node is reused. Otherwise a new node is appended. Errors
''' in any step are skipped by On Error Resume Next.
''' </summary>
Friend Sub Par2TreeViewAddNodes()
On Error Resume Next
If Not Par2TreeView.Nodes(Par2ItemsNumber).Text = Par2ListView.Items(Par2ItemsNumber).Text Then
Dim tn As TreeNode = Par2TreeView.Nodes.Add(Par2ListView.Items(Par2ItemsNumber).Text)
tn.StateImageIndex = 0
If Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text.ToLower.EndsWith(".par2") Then
Dim tn1 As TreeNode = tn.Nodes.Add("PAR2 Recovery Files")
tn1.StateImageIndex = 1
End If
ElseIf Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text.ToLower.EndsWith(".par2") Then
Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Clear()
' A reused .par2 node gets one blank child in place of the "PAR2 Recovery Files" header that new
' nodes get.
Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("")
Else
Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Clear()
End If
Par2TreeView.Nodes(Par2ItemsNumber).ForeColor = Color.BlueViolet
Par2TreeView.Nodes(Par2ItemsNumber).ImageIndex = 24
End Sub
Friend Sub Par2TreeViewNotExist()
eDataOK = False
Done_PAR2FileNotExist = Done_PAR2FileNotExist + 1
Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "File not found!"
Par2ListView.Items(Par2ItemsNumber).ForeColor = Color.Red
Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("File not found!").ImageIndex = 13
Par2TreeView.Nodes(Par2ItemsNumber).ForeColor = Color.Red
Par2TreeView.Nodes(Par2ItemsNumber).ImageIndex = 13
Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
End Sub
''' <summary>
''' Turns the string into bytes with the system default encoding, then reads those bytes back as
''' UTF-8. A pure ASCII input such as "abc" comes back unchanged. Byte sequences that are not valid
''' UTF-8 become U+FFFD replacement characters.
''' </summary>
Public Shared Function EncodeDefaultStringToUTF8(ByVal str As String) As String
Dim bytes As Byte() = System.Text.Encoding.Default.GetBytes(str)
Return System.Text.Encoding.UTF8.GetString(bytes)
End Function


End Class
