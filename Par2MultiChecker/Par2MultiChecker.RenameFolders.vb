' Renames the folder of the current item to a normalized name that ends with its formatted size,
' reports the outcome in the list and tree views, marks list entries that share a parent folder,
' and drives the queue list's context menu and web searches. RenameFolders runs on the background
' worker for the item at Par2ItemsNumber. It builds the new name in the FolderRenamed field and
' the size text in DirSize, then marshals list updates and one of the two completion handlers onto
' the UI thread through Invoke. Those handlers read the same fields, so the fields must be set
' before the handlers are invoked. FindDuplicatesFolders writes the "Duplicated Folder!" status
' that RenameFolders checks to skip an entry. FormatSize produces the bracketed size text that is
' appended to renamed folders and stripped again when a name is rebuilt.
#Region "Imports"

Imports System
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Text.RegularExpressions


#End Region

Partial Public Class Par2MultiChecker
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region

#Region "Folder Size"

    ''' <summary>
    ''' Returns the formatted size text from FormatSize, not a number; with no declared return type
    ''' the result is an Object holding that String.
    ''' </summary>
    Public Function GetFolderSize(ByVal FolderPath As String)
        Dim FileSystemObject
        Dim Folder
        ' The late-bound scripting FileSystemObject reports Folder.Size as the total bytes of
        ' every file below the folder, including subfolders, in one call.
        FileSystemObject = CreateObject("Scripting.FileSystemObject")
        Folder = FileSystemObject.GetFolder(FolderPath)
        Dim Size As Long = Folder.Size
        ' Clearing both references lets the COM objects be released once the size has been copied
        ' into a Long.
        Folder = Nothing
        FileSystemObject = Nothing
        GetFolderSize = FormatSize(Size)
    End Function

    ''' <summary>
    ''' Byte length of a single file; FileInfo.Length throws when the file does not exist.
    ''' </summary>
    Public Function GetFileSize(ByVal FilePath As String) As Long
        Return New IO.FileInfo(FilePath).Length
    End Function

    ''' <summary>
    ''' Produces a bracketed size text such as "( 500 Byte )" or "( 2 KB )"; RenameFolders appends
    ''' this text to folder names, and its size regex expects this exact "( n unit )" spacing.
    ''' </summary>
    Public Function FormatSize(ByVal fileSize As Double) As String
        If fileSize < 1024 Then
            Return String.Format("( {0:N0} Byte )", fileSize)
        ElseIf fileSize < 1024 * 1024 Then
            Return String.Format("( {0:N0} KB )", fileSize / 1024)
        ElseIf fileSize < 1024 * 1024 * 1024 Then

            ' In the MB range, the N0 text gains a grouping comma once the value reaches 1,000 MB;
            ' that case is shown as GB instead. For example, 1,048,576,000 bytes gives "( 1,000 MB
            ' )", which matches, so the result is "( 0.98 GB )".
            Dim regexGBFixer As New Regex("( \d+,\d+\s+MB )", RegexOptions.IgnoreCase)
            ' Fixing GB values if MB value is > 999.
            If regexGBFixer.IsMatch(String.Format("( {0:N0} MB )", fileSize / (1024 * 1024))) Then
                Return String.Format("( {0:N2} GB )", fileSize / (1024 * 1024) / 1024)
            Else
                ' Below 1,000 MB there is normally no grouping comma, and Replace strips any comma
                ' that remains so the text keeps the "( n MB )" form.
                Return String.Format("( {0:N0} MB )", fileSize / (1024 * 1024)).Replace(",", "")
            End If

        ElseIf fileSize < 1024L * 1024 * 1024 * 1024 Then
            Return String.Format("( {0:N2} GB )", fileSize / (1024 * 1024 * 1024))
        Else
            Return String.Format("( {0:N2} TB )", fileSize / (1024L * 1024 * 1024 * 1024))
        End If

    End Function

#End Region

#Region "Folder Renaming"


    ''' <summary>
    ''' Folder renaming is skipped when the item's folder sits on an optical drive, or when its
    ''' drive cannot be resolved at all.
    ''' </summary>
    Friend Sub RenameFolders()

        Try

            ' SubItems(2) holds the full path of the item's par2 file, so its parent path is the
            ' folder that would be renamed.
            Dim ParentPath As String = My.Computer.FileSystem.GetParentPath(Me.Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
            Dim ParentDriveInfo = My.Computer.FileSystem.GetDriveInfo(ParentPath)
            If ParentDriveInfo.DriveType = DriveType.CDRom Then
                Exit Sub
            End If

        Catch ex As Exception

            ' Any failure while resolving the path or drive ends the rename silently, with no
            ' status or tree entry.
            Exit Sub

        End Try

        ' All later steps run only when renaming is switched on, and they stop early for entries
        ' marked duplicate by FindDuplicatesFolders, for aborted or skipped work, and for a
        ' cancelled worker.
        If Me.FolderRename Then

            If Me.Par2ListView.Items(Par2ItemsNumber).SubItems(4).Text.Contains("Duplicated Folder!") OrElse eDataIsAborted OrElse Me.OperationSkipped OrElse Me.Par2BackgroundWorker.CancellationPending Then Exit Sub

            Try

                ' Cleared first so that RenamingFoldersCompletedWithError shows only the message
                ' from this run.
                Me.ErrorRenaming = ""

                Dim par2Path As String = Me.Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text
                Dim par2File As String = Path.GetFileName(par2Path)
                Dim par2Folder As String = Path.GetDirectoryName(par2Path)
                Dim currentDirInfo As New DirectoryInfo(par2Folder)
                Dim oldFolderName = currentDirInfo.Name
                ' The size is measured on the folder before it is renamed; the same DirSize text
                ' is used for the new name, the list item and the tree node.
                DirSize = GetFolderSize(par2Folder)
                ' FolderRenamed starts as the current name and is reshaped step by step by the
                ' rules below.
                Me.FolderRenamed = oldFolderName

                If Me.FolderRenameRemoveUnwantedCharacters Then

                    ' Replacing selected letters with " ".
                    ' Entries are separated by "|". An empty entry, as from a trailing "|", makes
                    ' String.Replace throw, which ends up as a rename error in the catch below.
                    For Each Chars As String In Me.FolderRenameRemoveUnwantedCharactersList.Split("|"c)
                        ' Each configured entry is a literal substring that is replaced everywhere
                        ' by a space. For example, with the list "_|." the name "A_B.C" becomes "A
                        ' B C".
                        FolderRenamed = FolderRenamed.Replace(Chars, " ")
                    Next

                Else

                    ' Replacing "_" and "," and "." and " " with " ".
                    FolderRenamed = Regex.Replace(oldFolderName, "(_)|(,)|(\.)|(\s+)", " ", RegexOptions.IgnoreCase)

                End If

                ' Replacing multiple spaces with 1 space.
                FolderRenamed = Regex.Replace(FolderRenamed, "(\s+)", " ", RegexOptions.IgnoreCase)

                ' Replacing blank space between 2 numbers with "." for Sample: Thoth 8 - S08E01 - Secret Artillery 1.55 - S08E05 - Libido Bug 2.44.
                FolderRenamed = Regex.Replace(FolderRenamed, "(?<=\d)\s+(?=\d)", ".", RegexOptions.IgnoreCase)

                ' Removing (xxx MB\GB) or (xxx.xx MB\GB) from folder name Example "  ( xxx.xxx.xxx MB ) or ( xxx MB ) or ( xxx GB ) or ( xxx.xx GB )".
                Dim regex_InFolderName_Size As Match = Regex.Match(FolderRenamed, "\s+\(\s+\d+\s+\w+\s+\)|\s+\(\s+\d+\s+\w+\s+\)|\s+\(\s+\d+\s+\w+\s+\)|\s+\(\s+\d+.\d+\s+GB\s+\)|\s+\(\s+\d+,\d+\s+\w+\s+\)", RegexOptions.IgnoreCase)
                ' Removing the old size text keeps sizes from stacking on repeated renames. For
                ' example, "Some_Show.S01  ( 1.23 GB )" becomes "Some Show S01 ( 1 23 GB )" after
                ' the default replacement, then "( 1.23 GB )" after the digit rule, and this step
                ' strips it to "Some Show S01".
                If regex_InFolderName_Size.Success Then
                    FolderRenamed = FolderRenamed.Replace(regex_InFolderName_Size.Value, "")
                End If

                ' Fixing quality.
                Dim MatchItem As Match = Regex.Match(FolderRenamed, "\b(xvid|divx|dvdrip|dvdscr|tvrip|ppvrip|pdtv|brrip|brip|bdrip|hdtv|pc|psx|ps1|psp|ps2|ps3|xbox|xbox360|ngc|wii)\b", RegexOptions.IgnoreCase)
                ' The matches come from the name as it was before this loop. Each matched text is
                ' then replaced everywhere with its fixed casing, so "xvid" or "XVID" becomes
                ' "XviD". String.Replace is case sensitive, so only occurrences spelled exactly
                ' like the match are changed.
                Do While MatchItem.Success

                    If MatchItem.Value.ToLower = "xvid" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "XviD")
                    End If

                    If MatchItem.Value.ToLower = "divx" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "DivX")
                    End If

                    If MatchItem.Value.ToLower = "dvdrip" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "DVDRip")
                    End If

                    If MatchItem.Value.ToLower = "dvdscr" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "DVDSCR")
                    End If

                    If MatchItem.Value.ToLower = "bdrip" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "BDRip")
                    End If

                    If MatchItem.Value.ToLower = "brrip" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "BRRip")
                    End If

                    If MatchItem.Value.ToLower = "brip" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "BRip")
                    End If

                    If MatchItem.Value.ToLower = "tvrip" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "TVRip")
                    End If

                    If MatchItem.Value.ToLower = "hdtv" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "HDTV")
                    End If

                    If MatchItem.Value.ToLower = "pdtv" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "PDTV")
                    End If

                    If MatchItem.Value.ToLower = "ppvrip" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "PPVRip")
                    End If

                    If MatchItem.Value.ToLower = "hdrip" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "HDRip")
                    End If

                    If MatchItem.Value.ToLower = "xbox" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "XBOX")
                    End If

                    If MatchItem.Value.ToLower = "xbox360" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "XBOX360")
                    End If

                    If MatchItem.Value.ToLower = "wii" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "WII")
                    End If

                    If MatchItem.Value.ToLower = "ps1" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "PS1")
                    End If

                    If MatchItem.Value.ToLower = "psx" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "PSX")
                    End If

                    If MatchItem.Value.ToLower = "ps2" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "PS2")
                    End If

                    If MatchItem.Value.ToLower = "ps3" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "PS3")
                    End If

                    If MatchItem.Value.ToLower = "psn" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "PSN")
                    End If

                    If MatchItem.Value.ToLower = "ngc" Then
                        FolderRenamed = FolderRenamed.Replace(MatchItem.Value, "NGC")
                    End If

                    ' NextMatch continues over the matches found in the earlier string; the
                    ' replacements keep the length, so the remaining matches still refer to the
                    ' same words.
                    MatchItem = MatchItem.NextMatch()
                Loop


                ' Fixing Groups.
                If FolderRenameFixGroups Then

                    ' Each list entry is placed unescaped into the pattern, so regex symbols in an
                    ' entry act as pattern syntax, and only a group name at the very end of the
                    ' name is matched.
                    For i As Integer = 0 To FolderRenamingListbox.Items.Count - 1

                        ' The group must follow spaces, dashes, underscores or a mix of these. For
                        ' example, "Movie XviD _GRP" with the entry "GRP" matches " _GRP".
                        Dim regexFixGroup As Match = Regex.Match(FolderRenamed, "(\s+|\-+|_+|\s+\-+|\-+\s+|\s+_+|_+\s+)(" & FolderRenamingListbox.Items(i).ToString & ")$", RegexOptions.IgnoreCase)
                        If regexFixGroup.Success Then
                            ' The separator and group are replaced by "-" plus the entry's own
                            ' casing, so the example becomes "Movie XviD-GRP".
                            FolderRenamed = FolderRenamed.Replace(regexFixGroup.Value, "-" & FolderRenamingListbox.Items(i).ToString)
                        End If

                    Next

                End If

                ' Renaming folder
                My.Computer.FileSystem.RenameDirectory(par2Folder, (FolderRenamed & "  " & DirSize))

                ' This runs on the worker thread, so the list items are changed through Invoke.
                Me.Par2ListView.Invoke(New MethodInvoker(Sub()
                    ' Rebuilds the par2 path inside the renamed folder: the old parent, the new
                    ' name, two spaces, the size, then the file name. This must match the
                    ' directory name passed to RenameDirectory, or later steps would point at a
                    ' missing file.
                    Me.Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text = _
                        (Path.Combine(Path.GetDirectoryName(par2Folder), FolderRenamed) & "  " & DirSize & "\" & par2File)


                    ' Changing the item text to new folder name.
                    If Me.ContextMenu_ShowFolderFileName.Checked Then
                        ' The display text is changed only when the view shows folder and file
                        ' names; RenamingFoldersCompleted copies this text into the tree node
                        ' under the same condition.
                        Me.Par2ListView.Items(Par2ItemsNumber).Text = (FolderRenamed & "  " & DirSize & "\" & par2File)
                    End If

                    Me.Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Folder Renamed."
                End Sub))

                ' The tree handler runs on the UI thread after the list update; it reads
                ' FolderRenamed and DirSize, which are not changed after this point.
                Me.Par2TreeView.Invoke(New MethodInvoker(AddressOf RenamingFoldersCompleted))

            Catch ex As Exception

                ' A name clash is recognized by the exception text and given a fixed message; any
                ' other failure keeps its own message after a common prefix.
                If ex.Message.Contains("a directory already exist") Then
                    Me.ErrorRenaming = "Error while renaming folder: A directory already exist in the same path."
                Else
                    Me.ErrorRenaming = "Error while renaming folder: " & ex.Message
                End If

                Me.Par2ListView.Invoke(New MethodInvoker(Sub() Me.Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Error while renaming folder!"))

                ' The error text was stored in ErrorRenaming above, so it must be set before this
                ' handler is invoked.
                Me.Par2TreeView.Invoke(New MethodInvoker(AddressOf RenamingFoldersCompletedWithError))

            End Try

        End If

    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Invoke. It counts the rename and adds a result node and a
    ''' separator under the tree node for the item at Par2ItemsNumber.
    ''' </summary>
    Friend Sub RenamingFoldersCompleted()

        Me.Done_FolderRenamed += 1

        If Me.ContextMenu_ShowFolderFileName.Checked Then
            Me.Par2TreeView.Nodes(Par2ItemsNumber).Text = Par2ListView.Items(Par2ItemsNumber).Text
        End If

        ' The node text repeats the name and size used for the directory, taken from the fields
        ' set by RenameFolders.
        Dim FolderNodeRename As Object = Me.Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(("Folder Renamed to: " & FolderRenamed & "  " & DirSize))
        FolderNodeRename.ImageIndex = 17
        ' New nodes are scrolled into view only when detail scrolling is enabled.
        If Me.MainExpandScrollDetails Then
            FolderNodeRename.EnsureVisible()
        End If

        Dim SeparatorNode As TreeNode = Me.Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("------------------------------------------------------------------------------------------------------------------------------------------------------")
        SeparatorNode.ImageIndex = 8
        If Me.MainExpandScrollDetails Then
            SeparatorNode.EnsureVisible()
        End If
    End Sub

    ''' <summary>
    ''' Error counterpart of RenamingFoldersCompleted; it counts the failure and shows the stored
    ''' ErrorRenaming text under the item's tree node.
    ''' </summary>
    Friend Sub RenamingFoldersCompletedWithError()

        Me.Done_FolderRenameError += 1

        Dim FolderNodeRename As TreeNode = Me.Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(Me.ErrorRenaming)
        FolderNodeRename.ImageIndex = 16
        If Me.MainExpandScrollDetails Then
            FolderNodeRename.EnsureVisible()
        End If

        Dim SeparatorNode As TreeNode = Me.Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("------------------------------------------------------------------------------------------------------------------------------------------------------")
        SeparatorNode.ImageIndex = 8
        If Me.MainExpandScrollDetails Then
            SeparatorNode.EnsureVisible()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Compares the parent folder of every pair of list entries. Entries sharing a folder get the
    ''' "Duplicated Folder!" status that makes RenameFolders skip them. With n entries this makes
    ''' n*(n-1)/2 comparisons.
    ''' </summary>
    Public Sub FindDuplicatesFolders()

        ' A single entry has no pair for the loop to inspect, so its color is reset here unless it
        ' carries one of the four protected colors.
        If Par2ListView.Items.Count = 1 Then
            If Par2ListView.Items(0).ForeColor <> Color.Red Then
                If Par2ListView.Items(0).ForeColor <> Color.Green Then
                    If Par2ListView.Items(0).ForeColor <> Color.BlueViolet Then
                        If Par2ListView.Items(0).ForeColor <> Color.Olive Then
                            Par2ListView.Items(0).ForeColor = Color.Black
                        End If
                    End If
                End If
            End If
        End If

        Dim ParentFolder As String = ""
        Dim ParentFolderII As String = ""
        For i As Integer = 0 To Par2ListView.Items.Count - 1
            ParentFolder = Path.GetDirectoryName(Par2ListView.Items(i).SubItems(2).Text)

            For ii As Integer = i + 1 To Par2ListView.Items.Count - 1
                ParentFolderII = Path.GetDirectoryName(Par2ListView.Items(ii).SubItems(2).Text)

                ' Entries with one of the four protected colors keep their color but still get the
                ' duplicate status; only when neither entry of the pair has such a color are both
                ' painted Firebrick.
                If ParentFolder = ParentFolderII Then
                    If Par2ListView.Items(i).ForeColor <> Color.Red AndAlso _
                        Par2ListView.Items(i).ForeColor <> Color.Green AndAlso _
                        Par2ListView.Items(i).ForeColor <> Color.BlueViolet AndAlso _
                        Par2ListView.Items(i).ForeColor <> Color.Olive AndAlso _
                        Par2ListView.Items(ii).ForeColor <> Color.Red AndAlso _
                        Par2ListView.Items(ii).ForeColor <> Color.Green AndAlso _
                        Par2ListView.Items(ii).ForeColor <> Color.BlueViolet AndAlso _
                        Par2ListView.Items(ii).ForeColor <> Color.Olive Then

                        Par2ListView.Items(i).ForeColor = Color.Firebrick
                        Par2ListView.Items(i).SubItems(4).Text = "Duplicated Folder!"
                        Par2ListView.Items(ii).ForeColor = Color.Firebrick
                        Par2ListView.Items(ii).SubItems(4).Text = "Duplicated Folder!"

                    Else
                        Par2ListView.Items(i).SubItems(4).Text = "Duplicated Folder!"
                        Par2ListView.Items(ii).SubItems(4).Text = "Duplicated Folder!"
                    End If
                ElseIf i = 0 Then
                    ' An entry's color is reset only in its pair with item 0, its first pair, so no
                    ' later pair with another folder undoes a duplicate mark.
                    If Par2ListView.Items(ii).ForeColor <> Color.Red Then
                        If Par2ListView.Items(ii).ForeColor <> Color.Green Then
                            If Par2ListView.Items(ii).ForeColor <> Color.BlueViolet Then
                                If Par2ListView.Items(ii).ForeColor <> Color.Olive Then
                                    Par2ListView.Items(ii).ForeColor = Color.Black
                                End If
                            End If
                        End If
                    End If
                End If

            Next
        Next

    End Sub

    ''' <summary>
    ''' Uses an inclusive bounds check against the form's screen position and outer size. A cursor
    ''' exactly on the right or bottom edge therefore counts as inside.
    ''' </summary>
    Public Function MousePositionOutsideOfForm() As Boolean

        If MousePosition.X >= Me.Location.X AndAlso MousePosition.X <= Me.Location.X + Me.Width AndAlso MousePosition.Y >= Me.Location.Y AndAlso MousePosition.Y <= Me.Location.Y + Me.Height Then
            Return False
        End If

        Return True

    End Function

    Private Sub Par2ListView_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Par2ListView.MouseUp
        ' Show context menu if user right click over an item in the list.
        If e.Button = Windows.Forms.MouseButtons.Right Then

            ' The menu opens only when the click lands on an item; the position is relative to the
            ' list view.
            If Me.Par2ListView.GetItemAt(e.X, e.Y) IsNot Nothing Then
                Me.ContextMenuQueueList.Show(Me.Par2ListView, e.Location.X, e.Location.Y)
            End If

        End If
    End Sub

    Private Sub ContextMenuQueueList_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuQueueList.MouseHover
        ' Refreshing the contextMenuStrip.
        ContextMenuQueueList.Refresh()
        ContextMenuQueueList.Update()
    End Sub

    ''' <summary>
    ''' On Error Resume Next moves past any failing line to the next statement. With no selection,
    ''' e.Cancel is set, and the later SelectedItems(0) reads fail without stopping the handler.
    ''' </summary>
    Private Sub ContextMenuQueueList_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuQueueList.Opening
        On Error Resume Next

        If Me.Par2ListView.SelectedItems.Count < 1 Then
            e.Cancel = True
        End If

        ' An entry whose status shows it is being checked, extracted or repaired cannot be
        ' removed; skipping is offered only while the pause button does not read "Resume".
        If Me.Par2ListView.SelectedItems(0).SubItems(1).Text.Contains("Checking") = True Or Me.Par2ListView.SelectedItems(0).SubItems(1).Text.Contains("Extracting Files...") = True Or Me.Par2ListView.SelectedItems(0).SubItems(1).Text.Contains("Repairing") = True Then
            Me.ContextMenuItem_RemoveFromList.Enabled = False
            If Me.ToolButton_PauseResume.Text <> "Resume" Then
                Me.ContextMenuItem_SkipCurrentFile.Enabled = True
            End If
        Else
            Me.ContextMenuItem_RemoveFromList.Enabled = True
            Me.ContextMenuItem_SkipCurrentFile.Enabled = False
        End If

        Dim SeletedFileIndex As Integer = Me.Par2ListView.SelectedItems(0).Index

        If Me.Par2BackgroundWorker.IsBusy Then

            Me.ContextMenuItem_ClearAllResults.Enabled = False

            If Me.Par2ListView.SelectedItems(0).SubItems(1).Text.Contains("Checking") = True Or Me.Par2ListView.SelectedItems(0).SubItems(1).Text.Contains("Extracting") = True Or Me.Par2ListView.SelectedItems(0).SubItems(1).Text.Contains("Repairing") = True Then
                ' While the worker is busy, only entries after the one being processed (index
                ' above Par2ItemsNumber) may be removed. For example, with item 3 in progress,
                ' items 4 and later qualify.
                If SeletedFileIndex > Me.Par2ItemsNumber Then
                    Me.ContextMenuItem_RemoveFromList.Enabled = True
                Else
                    Me.ContextMenuItem_RemoveFromList.Enabled = False
                End If
            Else
                If SeletedFileIndex > Me.Par2ItemsNumber Then
                    Me.ContextMenuItem_RemoveFromList.Enabled = True
                Else
                    Me.ContextMenuItem_RemoveFromList.Enabled = False
                End If
            End If

        Else
            Me.ContextMenuItem_ClearAllResults.Enabled = True
        End If

        ' Browsing is possible when either the file or its folder still exists.
        If My.Computer.FileSystem.FileExists(Me.Par2ListView.SelectedItems(0).SubItems(2).Text) Then
            Me.ContextMenuItem_BrowseLocation.Enabled = True
        Else
            If My.Computer.FileSystem.DirectoryExists(Path.GetDirectoryName(Me.Par2ListView.SelectedItems(0).SubItems(2).Text)) Then
                Me.ContextMenuItem_BrowseLocation.Enabled = True
            Else
                Me.ContextMenuItem_BrowseLocation.Enabled = False
            End If
        End If

        If Me.Par2BackgroundWorker.IsBusy Then

            Me.ContextMenuItem_SortFiles.Enabled = False
            Me.ContextMenuItem_SortAZ.Enabled = False
            Me.ContextMenuItem_SortZA.Enabled = False

        Else

            Me.ContextMenuItem_SortFiles.Enabled = True
            Me.ContextMenuItem_SortAZ.Enabled = True
            Me.ContextMenuItem_SortZA.Enabled = True

        End If

        ' This block runs after the busy check and overwrites it, so the final sort state depends
        ' only on whether the tree has result nodes.
        If Me.Par2TreeView.Nodes.Count = 0 Then

            Me.ContextMenuItem_SortFiles.Enabled = True
            Me.ContextMenuItem_SortAZ.Enabled = True
            Me.ContextMenuItem_SortZA.Enabled = True

        Else

            Me.ContextMenuItem_SortFiles.Enabled = False
            Me.ContextMenuItem_SortAZ.Enabled = False
            Me.ContextMenuItem_SortZA.Enabled = False

        End If


        If Me.Par2BackgroundWorker.IsBusy Then

            Me.ContextMenuItem_MoveSelectedFiles.Enabled = False
            Me.ContextMenuItem_Up.Enabled = False
            Me.ContextMenuItem_Down.Enabled = False

        Else

            ' Moving entries makes no sense when every entry is selected, and it is also blocked
            ' once the tree holds results.
            If Me.Par2ListView.SelectedItems.Count = Me.Par2ListView.Items.Count Then
                Me.ContextMenuItem_MoveSelectedFiles.Enabled = False
                Me.ContextMenuItem_Up.Enabled = False
                Me.ContextMenuItem_Down.Enabled = False
            ElseIf Me.Par2TreeView.Nodes.Count = 0 Then
                Me.ContextMenuItem_MoveSelectedFiles.Enabled = True
                Me.ContextMenuItem_Up.Enabled = True
                Me.ContextMenuItem_Down.Enabled = True
            Else
                Me.ContextMenuItem_MoveSelectedFiles.Enabled = False
                Me.ContextMenuItem_Up.Enabled = False
                Me.ContextMenuItem_Down.Enabled = False
            End If

        End If

        ' The captions show how many entries the action will cover.
        Me.ContextMenuItem_RemoveFromList.Text = ("Remove from list ( " & Me.Par2ListView.SelectedItems.Count & " )")
        Me.ContextMenuItem_DeleteHash.Text = ("Delete hash from selected file ( " & Me.Par2ListView.SelectedItems.Count & " )")
        Me.ContextMenuItem_SearchForFiles.Text = ("Search for selected file in: ( " & Me.Par2ListView.SelectedItems.Count & " )")
        Me.ContextMenuItem_BrowseLocation.Text = ("Browse selected file ( " & Me.Par2ListView.SelectedItems.Count & " )")


        If Me.Par2ListView.SelectedItems(0).SubItems(1).Text.Contains("Checking") = True Or Me.Par2ListView.SelectedItems(0).SubItems(1).Text.Contains("Extracting Files...") = True Or Me.Par2ListView.SelectedItems(0).SubItems(1).Text.Contains("Repairing") = True Then
            ' Skip stays available only while the external process is still running.
            If Me.Par2ProcessInfo.HasExited Then
                Me.ContextMenuItem_SkipCurrentFile.Enabled = False
            Else
                If Me.ToolButton_PauseResume.Text <> "Resume" Then
                    Me.ContextMenuItem_SkipCurrentFile.Enabled = True
                End If
            End If
        End If


        ' A paused queue never offers skip, whatever was decided above.
        If Me.ToolButton_PauseResume.Text = "Resume" Then
            Me.ContextMenuItem_SkipCurrentFile.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Opens one web search per selected entry in the default browser. The search term is the par2
    ''' file name without its volume suffix or extension.
    ''' </summary>
    Private Sub ContextMenuItem_Binsearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuItem_Binsearch.Click

        Try

            Dim Par2Index As Integer
            For Par2Index = 0 To Me.Par2ListView.SelectedItems.Count - 1

                Me.SearchTerm = Path.GetFileName(Me.Par2ListView.SelectedItems(Par2Index).SubItems(2).Text)
                ' Strips a recovery volume suffix. For example, "Show.S01.vol00+01.par2" becomes
                ' "Show.S01", because the leading "." in the pattern matches any single character
                ' before "vol".
                Me.SearchTerm = Regex.Replace(Me.SearchTerm, ".[v]ol\d+(\+)\d+(\.par2)$|_[v]ol\d+(\+)\d+(\.par2)$|-[v]ol\d+(\+)\d+(\.par2)$|\s+[v]ol\d+(\+)\d+(\.par2)$", "", RegexOptions.IgnoreCase)
                ' A plain index file loses only its extension, so "Show.S01.par2" also becomes
                ' "Show.S01".
                Me.SearchTerm = Regex.Replace(Me.SearchTerm, "\.(par2|sfv|md5)$", "", RegexOptions.IgnoreCase)
                Me.SearchURL = ("http://www.binsearch.info/?q=" & Uri.EscapeDataString(Me.SearchTerm) & "&max=250&adv_age=&server=")
                Process.Start(Me.SearchURL)

            Next

        Catch ex As Exception

            ' An exception ends the loop, so entries after the failing one are not searched.
            MsgBox(ex.Message, MsgBoxStyle.MsgBoxSetForeground)

        End Try

    End Sub

    ''' <summary>
    ''' Same term derivation as the other search handler, sent to a different search page with its
    ''' own fixed query options.
    ''' </summary>
    Private Sub ContextMenuItem_NZBIndex_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContextMenuItem_NZBIndex.Click

        Try


            Dim Par2Index As Integer
            For Par2Index = 0 To Me.Par2ListView.SelectedItems.Count - 1

                Me.SearchTerm = Path.GetFileName(Me.Par2ListView.SelectedItems(Par2Index).SubItems(2).Text)
                Me.SearchTerm = Regex.Replace(Me.SearchTerm, ".[v]ol\d+(\+)\d+(\.par2)$|_[v]ol\d+(\+)\d+(\.par2)$|-[v]ol\d+(\+)\d+(\.par2)$|\s+[v]ol\d+(\+)\d+(\.par2)$", "", RegexOptions.IgnoreCase)
                Me.SearchTerm = Regex.Replace(Me.SearchTerm, "\.(par2|sfv|md5)$", "", RegexOptions.IgnoreCase)
                ' EscapeDataString encodes spaces and symbols in the term, so the term cannot
                ' break the query string.
                Me.SearchURL = ("http://www.nzbindex.nl/search/?q=" & Uri.EscapeDataString(Me.SearchTerm) & "&age=&max=250&sort=agedesc&minsize=&maxsize=&dq=&poster=&nfo=&hidespam=0&hidespam=1&more=0")
                Process.Start(Me.SearchURL)

            Next

        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.MsgBoxSetForeground)

        End Try

    End Sub


End Class
