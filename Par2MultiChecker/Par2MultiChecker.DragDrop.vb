' Handles files and folders dropped onto the PAR2 queue list, in three stages: the drop is
' expanded into ListBoxDropped, filtered into ListBoxPar2Draged, and then turned into "Waiting..."
' rows of Par2ListView. Without subfolders, the drop handler calls DragDropFiles directly.
' DragDropFiles keeps the .par2, .sfv and .md5 files, drops repeats of one set by file-name
' prefix, and starts Par2BackgroundWorkerDragDrop if anything is left. With subfolders, the raw
' paths go to SubFoldersListBox and BackgroundWorker_SubFolders instead. The worker only marshals
' InvokeDragDrop back to the UI thread; InvokeDragDrop adds rows, skips paths already queued and
' recounts the three file types. The completion handler then resets labels and toolbar buttons
' unless Par2BackgroundWorker is still busy.
Imports System.ComponentModel
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Reflection
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Resources
Imports System.Media

Partial Public Class Par2MultiChecker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only Explorer-style file drops get the Copy effect; for any other data the effect stays at
    ''' its default, so the drop is refused and Par2ListView_DragDrop does not fire.
    ''' </summary>
    Private Sub Par2ListView_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Par2ListView.DragEnter
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            e.Effect = DragDropEffects.Copy
        End If
    End Sub

    ''' <summary>
    ''' Search for duplicates of Par2 files
    ''' </summary>
    Public Function FindMySpecificString(ByVal searchString As String) As Boolean
        Dim found As Boolean = False
        ' An empty search string skips the lookup and returns False.
        If searchString <> String.Empty Then
            ' ListBox.FindString is a case-insensitive prefix match, so "C:\dl\movie" plus "."
            ' finds C:\dl\MOVIE.par2 but not C:\dl\movie2.par2; the trailing dot keeps longer
            ' names with the same start from counting as repeats.
            Dim index As Integer = ListBoxPar2Draged.FindString(searchString.Replace("\"c, Path.DirectorySeparatorChar) + ".") ' search for file name + "." like (movie.par2 or movie.vol01+02.par2 or movie.part01.rar)
            If index <> -1 Then
                found = True
            Else
                found = False
            End If
        End If
        Return found
    End Function


    ''' <summary>
    ''' Fills ListBoxPar2Draged from ListBoxPar2Draged's source ListBoxDropped, which the caller
    ''' must fill first; folders are scanned only at their top level, so files in nested folders are
    ''' not picked up here.
    ''' </summary>
    Public Sub DragDropFiles()
        ' Any runtime error is skipped and execution resumes at the next statement, so this method
        ' never throws to its caller.
        On Error Resume Next
        ' Sorted makes both boxes keep their items in alphabetical order as they are added.
        ListBoxPar2Draged.Sorted = True
        ListBoxDropped.Sorted = True
        ' With MainDropVolSampleSub set, every .par2, .sfv and .md5 file is taken as is, volume,
        ' sample and subs files included, with no repeat check; the Else branch applies the name
        ' filters.
        If MainDropVolSampleSub Then
            For Each DroppedItem As String In ListBoxDropped.Items
                If My.Computer.FileSystem.DirectoryExists(DroppedItem) Then
                    For Each FolderFile As String In My.Computer.FileSystem.GetFiles(DroppedItem, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
                        If FolderFile.ToLower.EndsWith(".par2") Or FolderFile.ToLower.EndsWith(".sfv") Or FolderFile.ToLower.EndsWith(".md5") Then
                            ListBoxPar2Draged.Items.Add(FolderFile)
                        End If
                    Next
                ElseIf Not My.Computer.FileSystem.DirectoryExists(DroppedItem) Then
                    If DroppedItem.ToLower.EndsWith(".par2") Or DroppedItem.ToLower.EndsWith(".sfv") Or DroppedItem.ToLower.EndsWith(".md5") Then
                        ListBoxPar2Draged.Items.Add(DroppedItem)
                    End If
                End If
            Next

        Else
            For Each DroppedItem As String In ListBoxDropped.Items
                If My.Computer.FileSystem.DirectoryExists(DroppedItem) Then
                    For Each FolderFile As String In My.Computer.FileSystem.GetFiles(DroppedItem, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
                        ' First pass: main .par2 files only, one per set.
                        If FolderFile.ToLower.EndsWith(".par2") Then
                            ' "\b" makes these whole-word matches, so "subsequent" or "volume" do
                            ' not exclude a file. Underscores become spaces, so "movie_sample" does.
                            If Not Regex.IsMatch(FolderFile.Replace("_", " "), "\b(vol\d+|sample|subs)\b", RegexOptions.IgnoreCase) Then
                                ' The repeat key is the folder plus the name without its last
                                ' extension: C:\dl\movie.par2 gives "C:\dl\movie". For a file at a
                                ' drive root GetDirectoryName returns "C:\", so the joined
                                ' "C:\\movie" is reduced to "C:\movie" by the Replace.
                                If Not FindMySpecificString((Path.GetDirectoryName(FolderFile) & "\" & Path.GetFileNameWithoutExtension(FolderFile)).Replace("\\", "\")) Then
                                    ListBoxPar2Draged.Items.Add(FolderFile)
                                End If
                            End If
                            ' With MainDropSubFiles, subs names are also allowed. A file already
                            ' added just above is not added twice, because its own path starts
                            ' with the same key plus "." and FindMySpecificString finds it.
                            If MainDropSubFiles Then
                                If Not Regex.IsMatch(FolderFile.Replace("_", " "), "\b(vol\d+|sample)\b", RegexOptions.IgnoreCase) Then
                                    If Not FindMySpecificString((Path.GetDirectoryName(FolderFile) & "\" & Path.GetFileNameWithoutExtension(FolderFile)).Replace("\\", "\")) Then
                                        ListBoxPar2Draged.Items.Add(FolderFile)
                                    End If
                                End If
                            End If
                        End If
                    Next
                ElseIf Not My.Computer.FileSystem.DirectoryExists(DroppedItem) Then
                    ' A single dropped file goes through the same two tests as a file found in a
                    ' dropped folder.
                    If DroppedItem.ToLower.EndsWith(".par2") Then
                        If Not Regex.IsMatch(DroppedItem.Replace("_", " "), "\b(vol\d+|sample|subs)\b", RegexOptions.IgnoreCase) Then
                            If Not FindMySpecificString((Path.GetDirectoryName(DroppedItem) & "\" & Path.GetFileNameWithoutExtension(DroppedItem)).Replace("\\", "\")) Then
                                ListBoxPar2Draged.Items.Add(DroppedItem)
                            End If
                        End If
                        If MainDropSubFiles Then
                            If Not Regex.IsMatch(DroppedItem.Replace("_", " "), "\b(vol\d+|sample)\b", RegexOptions.IgnoreCase) Then
                                If Not FindMySpecificString((Path.GetDirectoryName(DroppedItem) & "\" & Path.GetFileNameWithoutExtension(DroppedItem)).Replace("\\", "\")) Then
                                    ListBoxPar2Draged.Items.Add(DroppedItem)
                                End If
                            End If
                        End If

                    End If
                End If
            Next
            ' IsAnyDirs is always True, so this second pass always follows the first in this
            ' branch.
            Dim IsAnyDirs As Boolean = True
            If IsAnyDirs = True Then
                For Each DroppedItem As String In ListBoxDropped.Items
                    If My.Computer.FileSystem.DirectoryExists(DroppedItem) Then
                        For Each FolderFile As String In My.Computer.FileSystem.GetFiles(DroppedItem, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
                            If FolderFile.ToLower.EndsWith(".par2") Then
                                ' This pass lets volume files through. The words are tested
                                ' against the whole path, so a folder part such as "\subs\" also
                                ' matches.
                                If Not Regex.IsMatch(FolderFile.Replace("_", " "), "\b(sample|subs)\b", RegexOptions.IgnoreCase) Then
                                    ' Two extensions are removed for the key, so a set whose main
                                    ' file is missing is still queued once.
                                    ' C:\dl\movie.vol01+02.par2 gives "C:\dl\movie", which matches
                                    ' nothing if movie.par2 was absent, so the volume file is
                                    ' added. A later movie.vol03+04.par2 then finds it and is
                                    ' skipped, and movie.par2 itself gives the same key and is
                                    ' skipped once queued.
                                    If Not FindMySpecificString((Path.GetDirectoryName(FolderFile) & "\" & Path.GetFileNameWithoutExtension(Path.GetFileNameWithoutExtension(FolderFile))).Replace("\\", "\")) Then
                                        ListBoxPar2Draged.Items.Add(FolderFile)
                                    End If
                                End If
                                ' Same subs rule as in the first pass, with the one-extension key.
                                If MainDropSubFiles Then
                                    If Not Regex.IsMatch(FolderFile.Replace("_", " "), "\b(vol\d+|sample)\b", RegexOptions.IgnoreCase) Then
                                        If Not FindMySpecificString((Path.GetDirectoryName(FolderFile) & "\" & Path.GetFileNameWithoutExtension(FolderFile)).Replace("\\", "\")) Then
                                            ListBoxPar2Draged.Items.Add(FolderFile)
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    ElseIf Not My.Computer.FileSystem.DirectoryExists(DroppedItem) Then
                        ' Single dropped files get the same two-extension key as folder files
                        ' above.
                        If DroppedItem.ToLower.EndsWith(".par2") Then
                            If Not Regex.IsMatch(DroppedItem.Replace("_", " "), "\b(sample|subs)\b", RegexOptions.IgnoreCase) Then
                                If Not FindMySpecificString((Path.GetDirectoryName(DroppedItem) & "\" & Path.GetFileNameWithoutExtension(Path.GetFileNameWithoutExtension(DroppedItem))).Replace("\\", "\")) Then
                                    ListBoxPar2Draged.Items.Add(DroppedItem)
                                End If
                            End If
                            If MainDropSubFiles Then
                                If Not Regex.IsMatch(DroppedItem.Replace("_", " "), "\b(vol\d+|sample)\b", RegexOptions.IgnoreCase) Then
                                    If Not FindMySpecificString((Path.GetDirectoryName(DroppedItem) & "\" & Path.GetFileNameWithoutExtension(DroppedItem)).Replace("\\", "\")) Then
                                        ListBoxPar2Draged.Items.Add(DroppedItem)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next

            End If

            ' Only when MainDropSFVMD5Files is set: .sfv files are picked in one loop and .md5
            ' files in the next, each with the one-extension key. So with movie.par2, movie.sfv
            ' and movie.md5 in one folder, all three share "…\movie", and only the .par2 is kept.
            If MainDropSFVMD5Files Then
                For Each DroppedItem As String In ListBoxDropped.Items
                    If My.Computer.FileSystem.DirectoryExists(DroppedItem) Then
                        For Each FolderFile As String In My.Computer.FileSystem.GetFiles(DroppedItem, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
                            If FolderFile.ToLower.EndsWith(".sfv") Then
                                ' Here the path is matched with its underscores kept, so \b does
                                ' not split "movie_sample" and that name passes this test.
                                If Not Regex.IsMatch(FolderFile, "\b(vol\d+|sample|subs)\b", RegexOptions.IgnoreCase) Then
                                    If Not FindMySpecificString((Path.GetDirectoryName(FolderFile) & "\" & Path.GetFileNameWithoutExtension(FolderFile)).Replace("\\", "\")) Then
                                        ListBoxPar2Draged.Items.Add(FolderFile)
                                    End If
                                End If
                                If MainDropSubFiles Then
                                    If Not Regex.IsMatch(FolderFile.Replace("_", " "), "\b(vol\d+|sample)\b", RegexOptions.IgnoreCase) Then
                                        If Not FindMySpecificString((Path.GetDirectoryName(FolderFile) & "\" & Path.GetFileNameWithoutExtension(FolderFile)).Replace("\\", "\")) Then
                                            ListBoxPar2Draged.Items.Add(FolderFile)
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    ElseIf Not My.Computer.FileSystem.DirectoryExists(DroppedItem) Then
                        If DroppedItem.ToLower.EndsWith(".sfv") Then
                            If Not Regex.IsMatch(DroppedItem, "\b(vol\d+|sample|subs)\b", RegexOptions.IgnoreCase) Then
                                If Not FindMySpecificString((Path.GetDirectoryName(DroppedItem) & "\" & Path.GetFileNameWithoutExtension(DroppedItem)).Replace("\\", "\")) Then
                                    ListBoxPar2Draged.Items.Add(DroppedItem)
                                End If
                            End If
                            If MainDropSubFiles Then
                                If Not Regex.IsMatch(DroppedItem.Replace("_", " "), "\b(vol\d+|sample)\b", RegexOptions.IgnoreCase) Then
                                    If Not FindMySpecificString((Path.GetDirectoryName(DroppedItem) & "\" & Path.GetFileNameWithoutExtension(DroppedItem)).Replace("\\", "\")) Then
                                        ListBoxPar2Draged.Items.Add(DroppedItem)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
                ' The .md5 loop runs after the .sfv loop, so an .sfv of the same name wins the
                ' key.
                For Each DroppedItem As String In ListBoxDropped.Items
                    If My.Computer.FileSystem.DirectoryExists(DroppedItem) Then
                        For Each FolderFile As String In My.Computer.FileSystem.GetFiles(DroppedItem, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
                            If FolderFile.ToLower.EndsWith(".md5") Then
                                If Not Regex.IsMatch(FolderFile, "\b(vol\d+|sample|subs)\b", RegexOptions.IgnoreCase) Then
                                    If Not FindMySpecificString((Path.GetDirectoryName(FolderFile) & "\" & Path.GetFileNameWithoutExtension(FolderFile)).Replace("\\", "\")) Then
                                        ListBoxPar2Draged.Items.Add(FolderFile)
                                    End If
                                End If
                                If MainDropSubFiles Then
                                    If Not Regex.IsMatch(FolderFile.Replace("_", " "), "\b(vol\d+|sample)\b", RegexOptions.IgnoreCase) Then
                                        If Not FindMySpecificString((Path.GetDirectoryName(FolderFile) & "\" & Path.GetFileNameWithoutExtension(FolderFile)).Replace("\\", "\")) Then
                                            ListBoxPar2Draged.Items.Add(FolderFile)
                                        End If
                                    End If
                                End If
                            End If
                        Next
                    ElseIf Not My.Computer.FileSystem.DirectoryExists(DroppedItem) Then
                        If DroppedItem.ToLower.EndsWith(".md5") Then
                            If Not Regex.IsMatch(DroppedItem, "\b(vol\d+|sample|subs)\b", RegexOptions.IgnoreCase) Then
                                If Not FindMySpecificString((Path.GetDirectoryName(DroppedItem) & "\" & Path.GetFileNameWithoutExtension(DroppedItem)).Replace("\\", "\")) Then
                                    ListBoxPar2Draged.Items.Add(DroppedItem)
                                End If
                            End If
                            If MainDropSubFiles Then
                                If Not Regex.IsMatch(DroppedItem.Replace("_", " "), "\b(vol\d+|sample)\b", RegexOptions.IgnoreCase) Then
                                    If Not FindMySpecificString((Path.GetDirectoryName(DroppedItem) & "\" & Path.GetFileNameWithoutExtension(DroppedItem)).Replace("\\", "\")) Then
                                        ListBoxPar2Draged.Items.Add(DroppedItem)
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            End If
        End If
        ' The worker is started only when something passed the filters; an empty result leaves the
        ' list view and labels untouched.
        If ListBoxPar2Draged.Items.Count > 0 Then
            Par2BackgroundWorkerDragDrop.RunWorkerAsync()
        End If
    End Sub

    Private Sub Par2ListView_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Par2ListView.DragDrop
        Try

            ' While Par2BackgroundWorkerDragDrop runs, InvokeDragDrop is still reading
            ' ListBoxPar2Draged, which is cleared just below; a new drop is therefore refused
            ' instead.
            If Not BackgroundWorker_SubFolders.IsBusy AndAlso Not Par2BackgroundWorkerDragDrop.IsBusy Then

                SubFoldersListBox.Items.Clear()
                ListBoxDropped.Items.Clear()
                ListBoxPar2Draged.Items.Clear()
                ' Without subfolders, the drop is expanded and filtered at once on the UI thread;
                ' otherwise the raw paths go to SubFoldersListBox and BackgroundWorker_SubFolders
                ' is started.
                If IncludeSubFolders = False Then
                    ' The loop variable path hides System.IO.Path inside this loop, as VB names
                    ' are not case-sensitive.
                    For Each path As String In e.Data.GetData(DataFormats.FileDrop)
                        If File.Exists(path) Or Directory.Exists(path) Then
                            ListBoxDropped.Items.Add(path)
                        Else
                            ' A string that is neither an existing file nor folder is split on ";"
                            ' and each non-empty piece is queued unchecked, e.g.
                            ' "C:\a.par2;C:\b.sfv" adds both. DragDropFiles later treats pieces
                            ' that are not folders as files, by their extension.
                            For Each MyFile As String In path.Split(";"c)
                                If MyFile <> "" Then
                                    ListBoxDropped.Items.Add(MyFile)
                                End If
                            Next

                        End If
                    Next

                    ' Runs synchronously and ends by starting Par2BackgroundWorkerDragDrop when
                    ' files were found.
                    DragDropFiles()

                Else

                    For Each path As String In e.Data.GetData(DataFormats.FileDrop)
                        SubFoldersListBox.Items.Add(path)
                    Next

                    BackgroundWorker_SubFolders.RunWorkerAsync()

                End If
            Else
                MsgBox("Please wait for the current operation to complete!", MsgBoxStyle.MsgBoxSetForeground, "Confirmation")
            End If

        Catch ex As Exception
            ' Errors from this handler are shown in a message box instead of escaping into the
            ' drag-and-drop call.
            MsgBox(ex.Message, MsgBoxStyle.MsgBoxSetForeground)
        End Try

    End Sub

    '''<summary>
    '''Checks whether the queued list already holds an item with the given text
    '''</summary>
    '''<param name="searchString">The text to search for</param>
    '''<returns>True when an item was found</returns>
    Public Function FindMySpecificStringInListView(ByVal searchString As String) As Boolean
        ' Errors are swallowed and found stays False, so a failed lookup counts as not queued.
        On Error Resume Next
        Dim found As Boolean = False
        If searchString <> String.Empty Then
            ' This overload does a case-insensitive prefix search over item text and subitems from
            ' index 0. Column 2 holds the full path, so passing FilePath finds the row already
            ' made for that file.
            Dim foundItem As ListViewItem = Par2ListView.FindItemWithText(searchString, True, 0)
            If Not foundItem Is Nothing Then
                found = True
            Else
                found = False
            End If
        End If

        Return found
    End Function

    ''' <summary>
    ''' Runs on the UI thread through Par2ListView.Invoke and turns each path in ListBoxPar2Draged
    ''' into a list view row; paths that no longer exist as files are skipped.
    ''' </summary>
    Friend Sub InvokeDragDrop()
        Try
            ' ExistsFiles counts already-queued paths for this drop only, and the error icon is
            ' cleared so it reflects this drop.
            ExistsFiles = 0
            ErrorProvider1.Clear()
            For Each DroppedItem As String In ListBoxPar2Draged.Items

                If My.Computer.FileSystem.FileExists(DroppedItem) Then
                    ' These form fields are overwritten for every path, so after the loop they
                    ' hold the last file processed.
                    FilePath = DroppedItem
                    FileName = Path.GetFileName(FilePath)
                    DirPath = Path.GetDirectoryName(FilePath)
                    ' For C:\dl\x.par2 DirName is "dl"; for a root file C:\x.par2 it is "C:\".
                    DirName = New DirectoryInfo(DirPath).Name
                    ' Cancellation is checked per path, so a cancel request stops new rows but the
                    ' loop still runs to its end.
                    If Not Par2BackgroundWorkerDragDrop.CancellationPending Then
                        If FileName.ToLower.EndsWith(".par2") Or FileName.ToLower.EndsWith(".sfv") Or FileName.ToLower.EndsWith(".md5") Then
                            If Not FindMySpecificStringInListView(FilePath) Then
                                If ContextMenu_ShowFolderFileName.Checked = True Then
                                    ' Columns are shown name, status, full path, folder name and
                                    ' two empty ones; the counting loops read the path from column
                                    ' 2. The Replace strips the separator from a root folder's
                                    ' name, so C:\x.par2 shows as "C:\x.par2" rather than
                                    ' "C:\\x.par2".
                                    Par2ListView.Items.Add(New ListViewItem(New String() {(DirName).Replace("\", "") & "\" & FileName, "Waiting...", FilePath, DirName, "", ""})).ImageIndex = 0
                                Else
                                    Par2ListView.Items.Add(New ListViewItem(New String() {FileName, "Waiting...", FilePath, DirName, "", ""})).ImageIndex = 0
                                End If
                                ' Each new row resets the shown position to 0 out of the new
                                ' total.
                                Label_Progress.Text = "Progress ( 0 / " & Par2ListView.Items.Count & " ) :"
                            Else
                                ExistsFiles += 1
                                ' The text carries the running count, e.g. "2 file(s) ..." after
                                ' the second path found already queued.
                                ErrorProvider1.SetError(Label_Status, ExistsFiles & " file(s) are already exist in the queued list!")
                            End If
                        End If

                    End If
                End If

            Next

            ' Runs once all rows are added; since this code is already on the UI thread, Invoke
            ' calls it directly.
            Par2ListView.Invoke(New MethodInvoker(AddressOf FindDuplicatesFolders))
            iQueuedPAR2 = 0
            iQueuedSFV = 0
            iQueuedMD5 = 0
            ' The three counters are rebuilt from the whole list, not just this drop, by the
            ' ending of the full path in column 2.
            For i As Integer = 0 To Par2ListView.Items.Count - 1
                If Par2ListView.Items.Item(i).SubItems(2).Text.ToLower.EndsWith(".par2") Then
                    iQueuedPAR2 += 1
                ElseIf Par2ListView.Items.Item(i).SubItems(2).Text.ToLower.EndsWith(".sfv") Then
                    iQueuedSFV += 1
                ElseIf Par2ListView.Items.Item(i).SubItems(2).Text.ToLower.EndsWith(".md5") Then
                    iQueuedMD5 += 1
                End If
            Next
            Label_Scanning.Text = String.Format("( Overall Completed files  {0} / {1} )", Done_Completed, Par2ListView.Items.Count)
            Label_Status.Text = "Queued files : ( " & Par2ListView.Items.Count & " ) - PAR2 ( " & iQueuedPAR2 & " ) - SFV ( " & iQueuedSFV & " ) - MD5 ( " & iQueuedMD5 & " )"
            If Par2ListView.Items.Count = 0 Then
                ' An empty list replaces the counts with a plain message.
                Label_Status.Text = "No files has been founded!"
            Else
                ' A width of -2 makes the list view autosize column 1, the status column that
                ' holds "Waiting...".
                Par2ListView.Columns.Item(1).Width = -2
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.MsgBoxSetForeground, "error!")
        End Try
    End Sub
    Private Sub Par2BackgroundWorkerDragDrop_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles Par2BackgroundWorkerDragDrop.DoWork
        ' No work is done on the worker thread itself: InvokeDragDrop is handed to the UI thread
        ' and the worker blocks until it returns, so the UI is busy for the whole run.
        If Not Par2BackgroundWorkerDragDrop.CancellationPending Then
            Par2ListView.Invoke(New MethodInvoker(AddressOf InvokeDragDrop))
        Else
            ' Setting Cancel reports the run as cancelled to RunWorkerCompleted through
            ' e.Cancelled.
            e.Cancel = True
        End If
    End Sub

    Private Sub Par2BackgroundWorkerDragDrop_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles Par2BackgroundWorkerDragDrop.RunWorkerCompleted
        ' Runs on the UI thread after InvokeDragDrop has returned, so this count includes every
        ' row just added.
        Par2ListView_TotalItemCount = Par2ListView.Items.Count
        ' While Par2BackgroundWorker is busy, only the progress label is refreshed, using
        ' Par2ItemsNumber + 1 as the current position; the buttons are left as they are.
        If Par2BackgroundWorker.IsBusy = True Then
            Label_Progress.Text = "Progress ( " & Par2ItemsNumber + 1 & " / " & Par2ListView.Items.Count & " ) :"
        Else
            ' Clear is enabled only when rows exist; it is not disabled here for an empty list.
            If Not Par2ListView.Items.Count = 0 Then
                ToolButton_Clear.Enabled = True
            End If
            Label_Progress.Text = "Progress ( 0 / " & Par2ListView.Items.Count & " ) :"
            ' Same recount as at the end of InvokeDragDrop, repeated here so the status line is
            ' rebuilt even if that method stopped early on an exception.
            iQueuedPAR2 = 0
            iQueuedSFV = 0
            iQueuedMD5 = 0
            For i As Integer = 0 To Par2ListView.Items.Count - 1
                If Par2ListView.Items.Item(i).SubItems(2).Text.ToLower.EndsWith(".par2") Then
                    iQueuedPAR2 += 1
                ElseIf Par2ListView.Items.Item(i).SubItems(2).Text.ToLower.EndsWith(".sfv") Then
                    iQueuedSFV += 1
                ElseIf Par2ListView.Items.Item(i).SubItems(2).Text.ToLower.EndsWith(".md5") Then
                    iQueuedMD5 += 1
                End If
            Next
            Label_Status.Text = "Queued files : ( " & Par2ListView.Items.Count & " ) - PAR2 ( " & iQueuedPAR2 & " ) - SFV ( " & iQueuedSFV & " ) - MD5 ( " & iQueuedMD5 & " )"
            ' With no check running the queue is ready to start, so Start is enabled while
            ' Pause/Resume and Cancel are disabled.
            ToolButton_Start.Enabled = True
            ToolButton_PauseResume.Enabled = False
            ToolButton_Cancel.Enabled = False
        End If
    End Sub

End Class
