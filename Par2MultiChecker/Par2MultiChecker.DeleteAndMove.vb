' Cleans up and relocates the folder of the current PAR2 set once it has been processed. Each
' method takes the set's file path from column 2 of the Par2ListView row at Par2ItemsNumber, does
' nothing on a CD-ROM drive, and works only inside that file's folder. The delete methods each
' reset the shared DeletingFilesCount, run only when their own setting flag is on, and choose
' between the Recycle Bin and File.Delete through DeletePermanently. When anything was removed,
' they store a message in DeletingInfo and invoke TreeViewDeletingInfo on Par2TreeView.
' MoveCompletedPar2Folders moves the whole folder to MoveFolderToPath, rewrites the row's path and
' reports through the two handlers below it, which update the list row and add nodes to
' Par2TreeView.
Imports System.IO
Imports System.Net.NetworkInformation
Imports System.Text.RegularExpressions
Imports Microsoft.VisualBasic.FileIO
Imports System.ComponentModel
Imports System.Security.Permissions
Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.Drawing
Imports System.Runtime.InteropServices

Partial Public Class Par2MultiChecker
    Inherits System.Windows.Forms.Form

#Region "Public Declarations"
#End Region

#Region "Delete Files"
    ' To Delete Par2
    Private Sub DeleteAllPar2()

        ' Nothing is deleted on a CD-ROM drive. Any exception while reading the row or the drive
        ' also leaves the method before DeletingFilesCount is touched, for example a
        ' Par2ItemsNumber outside the list or a path with no drive.
        Try
            ' Check drive first
            Dim FileParentPath As String = My.Computer.FileSystem.GetParentPath(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
            Dim TheDrive As DriveInfo = My.Computer.FileSystem.GetDriveInfo(FileParentPath)
            If TheDrive.DriveType = DriveType.CDRom Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        ' The counter is shared by every delete method and is reset here, so the report at the end
        ' reflects only this method's deletions.
        DeletingFilesCount = 0

        If DeletePar2 = True Then

            Label_Status.Text = "Searching for PAR2 files..."

            Dim CurrentPath As String = Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
            ' Delete in ListBox First than scan for par2 files
            Try

                ' ListBoxPar2 holds bare file names, which are joined to the set's folder. The
                ' whole loop sits in one Try, so the first file that fails ends it without a
                ' message, and later entries are not attempted. The count keeps the files removed
                ' up to that point.
                If DeletePermanently = False Then
                    For Each element As String In ListBoxPar2.Items
                        ' OnlyErrorDialogs hides the progress dialog but still shows error
                        ' dialogs. SendToRecycleBin moves the file to the Recycle Bin instead of
                        ' removing it for good.
                        My.Computer.FileSystem.DeleteFile(CurrentPath & "\" & element, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                        DeletingFilesCount = DeletingFilesCount + 1
                    Next
                Else
                    For Each element As String In ListBoxPar2.Items
                        ' File.Delete removes the file permanently and raises no error for a file
                        ' that does not exist, so such an entry still adds one to the count.
                        File.Delete(CurrentPath & "\" & element)
                        DeletingFilesCount = DeletingFilesCount + 1
                    Next
                End If


            Catch ex As Exception
            End Try

            ' The set name is the row's file name minus its last extension, lower-cased. For
            ' example, "C:\dl\Movie.par2" gives "movie", so the comparisons below ignore case.
            Dim NewCleanedName As String = Path.GetFileNameWithoutExtension(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text).ToLower

            ' Delete Par2 in folder

            Try
                If DeletePermanently = False Then

                    ' This second pass scans only the top level of the folder, so it also catches
                    ' .par2 files of the set that are not in ListBoxPar2. Files already removed by
                    ' the first pass no longer appear in the listing, so they are not counted
                    ' twice.
                    For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                        CurrentPath, FileIO.SearchOption.SearchTopLevelOnly, "*.par2")

                        ' The extension is stripped twice so volume names reduce to the set name.
                        ' For example, "movie.vol03+04.par2" becomes "movie.vol03+04" and then
                        ' "movie". Only a .par2 whose reduced name equals the set name is deleted,
                        ' so another set such as "movie2" keeps its files.
                        If Path.GetFileNameWithoutExtension(Path.GetFileNameWithoutExtension(foundFile)).ToLower = NewCleanedName Then
                            My.Computer.FileSystem.DeleteFile(foundFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                            DeletingFilesCount = DeletingFilesCount + 1
                        End If
                    Next

                Else

                    For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                        CurrentPath, FileIO.SearchOption.SearchTopLevelOnly, "*.par2")

                        If Path.GetFileNameWithoutExtension(Path.GetFileNameWithoutExtension(foundFile)).ToLower = NewCleanedName Then
                            File.Delete(foundFile)
                            DeletingFilesCount = DeletingFilesCount + 1
                        End If
                    Next

                End If
            Catch ex As Exception
            End Try

            ' The message is stored in the shared DeletingInfo field before TreeViewDeletingInfo
            ' is invoked on Par2TreeView's thread. A run that deleted nothing adds no tree entry.
            If DeletingFilesCount > 0 Then
                DeletingInfo = "Deleted PAR2 files"
                Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewDeletingInfo))

            End If

        End If

    End Sub

    ' To Delete Par2 Volume
    Private Sub DeletePar2Volume()

        ' Removes only the files whose names carry a "vol" number and keeps the plain .par2 of the
        ' set. It uses the same CD-ROM guard and counter reset as DeleteAllPar2.
        Try
            ' Check drive first
            Dim FileParentPath As String = My.Computer.FileSystem.GetParentPath(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
            Dim TheDrive As DriveInfo = My.Computer.FileSystem.GetDriveInfo(FileParentPath)
            If TheDrive.DriveType = DriveType.CDRom Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        DeletingFilesCount = 0
        If DeletePar2VolumeFiles = True Then

            Label_Status.Text = "Searching for PAR2 Volume files..."

            Dim CurrentPathFolder As String = Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)

            Try
                If DeletePermanently = False Then
                    For Each element As String In ListBoxPar2.Items
                        ' The pattern needs "vol" plus digits, preceded by a dot, whitespace,
                        ' underscore or hyphen, in any case. "movie.vol03+04.par2" matches on
                        ' ".vol03" and "movie_VOL1.par2" on "_VOL1", but "movie.par2" and
                        ' "movievol01.par2" do not match, so those list entries are kept.
                        Dim MyMatch As Match = Regex.Match(element, "\.[v]ol\d+|\s+[v]ol\d+|_[v]ol\d+|-[v]ol\d+", RegexOptions.IgnoreCase)
                        If MyMatch.Success Then
                            My.Computer.FileSystem.DeleteFile(CurrentPathFolder & "\" & element, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                            DeletingFilesCount = DeletingFilesCount + 1
                        End If
                    Next
                Else
                    For Each element As String In ListBoxPar2.Items
                        Dim MyMatch As Match = Regex.Match(element, "\.[v]ol\d+|\s+[v]ol\d+|_[v]ol\d+|-[v]ol\d+", RegexOptions.IgnoreCase)
                        If MyMatch.Success Then
                            File.Delete(CurrentPathFolder & "\" & element)
                            DeletingFilesCount = DeletingFilesCount + 1
                        End If
                    Next

                End If

            Catch ex As Exception
            End Try

            Dim NewCleanedName As String = Path.GetFileNameWithoutExtension(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text).ToLower

            Try
                If DeletePermanently = False Then

                    ' In the folder scan, a file must pass both the vol pattern and the set-name
                    ' check. "movie.vol07+08.par2" passes both when the set is "movie".
                    ' "movie.par2" fails the pattern. "other.vol01+02.par2" passes the pattern but
                    ' reduces to "other", so it is kept.
                    For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                                CurrentPathFolder, FileIO.SearchOption.SearchTopLevelOnly, "*.par2")

                        ' The pattern is tested against the file name, and the file must also pass
                        ' the set-name check below.
                        Dim MyMatch As Match = Regex.Match(Path.GetFileName(foundFile), "\.[v]ol\d+|\s+[v]ol\d+|_[v]ol\d+|-[v]ol\d+", RegexOptions.IgnoreCase)


                        If MyMatch.Success Then
                            If Path.GetFileNameWithoutExtension(Path.GetFileNameWithoutExtension(foundFile)).ToLower = NewCleanedName Then
                                My.Computer.FileSystem.DeleteFile(foundFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                                DeletingFilesCount = DeletingFilesCount + 1
                            End If
                        End If

                    Next

                Else

                    For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                                CurrentPathFolder, FileIO.SearchOption.SearchTopLevelOnly, "*.par2")

                        Dim MyMatch As Match = Regex.Match(Path.GetFileName(foundFile), "\.[v]ol\d+|\s+[v]ol\d+|_[v]ol\d+|-[v]ol\d+", RegexOptions.IgnoreCase)


                        If MyMatch.Success Then
                            If Path.GetFileNameWithoutExtension(Path.GetFileNameWithoutExtension(foundFile)).ToLower = NewCleanedName Then
                                File.Delete(foundFile)
                                DeletingFilesCount = DeletingFilesCount + 1
                            End If
                        End If

                    Next

                End If


            Catch ex As Exception
            End Try

            ' This is only reached when DeletePar2VolumeFiles is on and at least one file went, so
            ' the tree reports this pass separately from DeleteAllPar2.
            If DeletingFilesCount > 0 Then
                DeletingInfo = "Deleted PAR2 Volume files"
                Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewDeletingInfo))

            End If

        End If

    End Sub

    ' To Delete Splitted Files
    Private Sub DeleteSplitedFiles()

        ' Same CD-ROM and exception guard as the other delete methods, before the counter is
        ' reset.
        Try
            ' Check drive first
            Dim FileParentPath As String = My.Computer.FileSystem.GetParentPath(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
            Dim TheDrive As DriveInfo = My.Computer.FileSystem.GetDriveInfo(FileParentPath)
            If TheDrive.DriveType = DriveType.CDRom Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        DeletingFilesCount = 0

        If DeleteSplited = True Then

            ' IsThereIsSplittedFiles must also be true. If either flag is false, nothing is
            ' deleted and nothing is reported.
            If IsThereIsSplittedFiles = True Then

                ' Each entry of ListBoxSplitted has its own Try, so one failing file does not stop
                ' the rest. The PAR2 methods above instead stop their list loop at the first
                ' failure.
                For i As Integer = 0 To ListBoxSplitted.Items.Count - 1


                    Try
                        Dim CurrentPathFolder As String = Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
                        If DeletePermanently = False Then
                            My.Computer.FileSystem.DeleteFile(CurrentPathFolder & "\" & ListBoxSplitted.Items.Item(i).ToString, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                            DeletingFilesCount = DeletingFilesCount + 1
                        Else
                            File.Delete(CurrentPathFolder & "\" & ListBoxSplitted.Items.Item(i).ToString)
                            DeletingFilesCount = DeletingFilesCount + 1
                        End If

                    Catch ex As Exception
                    End Try

                Next

                ' Now Delete Splited par2 Volume Files
                ' So we must check first if the archive has more than one RAR Volume / Or not

                If ListBoxArchives.Items.Count() <= 1 Then

                    ' This folder scan runs only when ListBoxArchives holds at most one entry.
                    Label_Status.Text = "Searching for Splitted files..."

                    ' Set name and folder come from the same row path. For example,
                    ' "C:\dl\movie.par2" gives "movie" and "C:\dl".
                    Dim NewCleanedName As String = Path.GetFileNameWithoutExtension(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text).ToLower
                    Dim CurrentFolderPath As String = Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)

                    Try
                        If DeletePermanently = False Then
                            For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                                CurrentFolderPath, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
                                ' The pattern is tested on the full path and needs a dot followed
                                ' by exactly three final digits. "C:\dl\movie.001" matches and
                                ' reduces to "movie", so it is deleted. "movie.0001" does not
                                ' match. "movie.mkv.001" matches but reduces to "movie.mkv", which
                                ' differs from the set name, so it is kept.
                                Dim MyMatch As Match = Regex.Match(foundFile, "\.(\d\d\d)$", RegexOptions.IgnoreCase)
                                If MyMatch.Success Then
                                    If Path.GetFileNameWithoutExtension(foundFile).ToLower = NewCleanedName Then
                                        My.Computer.FileSystem.DeleteFile(foundFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                                        DeletingFilesCount = DeletingFilesCount + 1
                                    End If
                                End If
                            Next
                        Else
                            For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                                CurrentFolderPath, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
                                Dim MyMatch As Match = Regex.Match(foundFile, "\.(\d\d\d)$", RegexOptions.IgnoreCase)
                                If MyMatch.Success Then
                                    If Path.GetFileNameWithoutExtension(foundFile).ToLower = NewCleanedName Then
                                        File.Delete(foundFile)
                                        DeletingFilesCount = DeletingFilesCount + 1
                                    End If
                                End If
                            Next
                        End If

                    Catch ex As Exception
                    End Try

                End If 'End Of Multi Volume Files

                ' The report sits inside the IsThereIsSplittedFiles block, so it covers both the
                ' list loop and the folder scan.
                If DeletingFilesCount > 0 Then
                    DeletingInfo = "Deleted Splitted files"
                    Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewDeletingInfo))

                End If
            End If
        End If

    End Sub

    ' To Delete Unwanted Files
    Private Sub DeleteUnwantedFiles()

        ' Same CD-ROM and exception guard as the other delete methods.
        Try
            ' Check drive first
            Dim FileParentPath As String = My.Computer.FileSystem.GetParentPath(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
            Dim TheDrive As DriveInfo = My.Computer.FileSystem.GetDriveInfo(FileParentPath)
            If TheDrive.DriveType = DriveType.CDRom Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try
        DeletingFilesCount = 0

        If DeleteUnwanted = True Then

            Label_Status.Text = "Searching for Unwanted files..."

            Dim CurrentPath As String = Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text
            Dim CurrentPathFolder As String = Path.GetDirectoryName(CurrentPath)

            ' Without ForceDeleteUnwanted, only files sharing the set's name are removed. With it,
            ' every top-level file with a listed extension is removed, whatever its name.
            If ForceDeleteUnwanted = False Then

                For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                    CurrentPathFolder, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
                    Dim rgx As Regex
                    ' DeleteUnwantedExtentions is placed inside an alternation group. For example,
                    ' "nfo|sfv" gives "\.(nfo|sfv)$", which matches "Movie.NFO" but not
                    ' "movie.nfo.bak". IgnorePatternWhitespace makes spaces in the setting
                    ' ignored, so "nfo | sfv" behaves the same. Adding the two options works like
                    ' Or because they are separate flag bits.
                    rgx = New Regex("\.(" + DeleteUnwantedExtentions + ")$", RegexOptions.IgnoreCase + RegexOptions.IgnorePatternWhitespace)
                    If rgx.IsMatch(foundFile) Then
                        ' Each file has its own Try, so one locked file does not end the scan.
                        Try
                            If DeletePermanently = False Then
                                Dim NewCleanedName As String = Path.GetFileNameWithoutExtension(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text).ToLower
                                ' GetFileNameWithoutExtension drops only the last extension. With
                                ' set "movie", the file "movie.nfo" matches but "movie.eng.nfo"
                                ' reduces to "movie.eng" and is kept.
                                If Path.GetFileNameWithoutExtension(foundFile).ToLower = NewCleanedName Then
                                    My.Computer.FileSystem.DeleteFile(foundFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                                    DeletingFilesCount = DeletingFilesCount + 1
                                End If
                            Else
                                Dim NewCleanedName As String = Path.GetFileNameWithoutExtension(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text).ToLower
                                If Path.GetFileNameWithoutExtension(foundFile).ToLower = NewCleanedName Then
                                    File.Delete(foundFile)
                                    DeletingFilesCount = DeletingFilesCount + 1
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    End If
                Next

            Else

                For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                    CurrentPathFolder, FileIO.SearchOption.SearchTopLevelOnly, "*.*")
                    ' In forced mode, the extension test alone decides whether a file goes. Each
                    ' file still has its own Try.
                    Dim rgx As Regex = New Regex("\.(" + DeleteUnwantedExtentions + ")$", RegexOptions.IgnoreCase + RegexOptions.IgnorePatternWhitespace)
                    Try
                        If DeletePermanently = False Then
                            If rgx.IsMatch(foundFile) Then
                                My.Computer.FileSystem.DeleteFile(foundFile, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                                DeletingFilesCount = DeletingFilesCount + 1
                            End If
                        Else
                            If rgx.IsMatch(foundFile) Then
                                File.Delete(foundFile)
                                DeletingFilesCount = DeletingFilesCount + 1
                            End If
                        End If


                    Catch ex As Exception
                    End Try
                Next

            End If

            If DeletingFilesCount > 0 Then
                DeletingInfo = "Deleted Unwanted files"
                Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewDeletingInfo))

            End If

        End If

    End Sub

    ' To Delete Temporary Files
    Private Sub DeleteTmpFiles()

        ' On Error Resume Next stands in for the Try blocks used elsewhere: a failing statement is
        ' skipped and execution carries on, so one file that cannot be deleted does not end the
        ' loop.
        On Error Resume Next

        ' Check drive first
        Dim FileParentPath As String = My.Computer.FileSystem.GetParentPath(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
        Dim TheDrive As DriveInfo = My.Computer.FileSystem.GetDriveInfo(FileParentPath)
        If TheDrive.DriveType = DriveType.CDRom Then
            Exit Sub
        End If

        Dim FilePath As String = Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text
        Dim FolderPath As String = Path.GetDirectoryName(FilePath)

        ' Unlike the other methods, this search includes subfolders. It has no setting flag,
        ' ignores DeletePermanently, always deletes permanently, and neither counts nor reports
        ' what it removes.
        For Each foundFile As String In My.Computer.FileSystem.GetFiles(FolderPath, FileIO.SearchOption.SearchAllSubDirectories, "*.tmp")

            ' The test runs on the lower-cased path, so "Movie_PAR.TMP" is deleted while
            ' "movie.tmp" and "par.tmp" are kept.
            If foundFile.ToLower.EndsWith("_par.tmp") Then
                File.Delete(foundFile)
            End If

        Next

    End Sub
#End Region

#Region "Move Folders"

    ''' <summary>
    ''' Moves the whole folder that holds the current set under MoveFolderToPath, keeping the
    ''' folder's own name, then points the list row at the new place. The move happens only when
    ''' MoveFolderTo is on, column 4 does not contain "Duplicated Folder!", and the item was not
    ''' aborted, skipped or cancelled.
    ''' </summary>
    Friend Sub MoveCompletedPar2Folders()

        Try
            ' Check drive first
            Dim FileParentPath As String = My.Computer.FileSystem.GetParentPath(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
            Dim TheDrive As DriveInfo = My.Computer.FileSystem.GetDriveInfo(FileParentPath)
            If TheDrive.DriveType = DriveType.CDRom Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        ' The error state is cleared for each item, so a message left over from an earlier item
        ' cannot be shown for this one.
        FolderMovingErrNum = 0
        FolderErrorDescription = ""

        If MoveFolderTo = True Then
            If Par2ListView.Items(Par2ItemsNumber).SubItems(4).Text.Contains("Duplicated Folder!") = False Then
                If eDataIsAborted = False Then
                    If OperationSkipped = False Then
                        If Par2BackgroundWorker.CancellationPending = False Then

                            ' Cancel, pause/resume and skip are disabled for the duration of the
                            ' move. They are enabled again after the Try, whether the move
                            ' succeeded or failed.
                            ToolButton_Cancel.Enabled = False
                            ToolButton_PauseResume.Enabled = False
                            ContextMenuItem_SkipCurrentFile.Enabled = False

                            Try
                                Dim FilePath As String = Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text
                                Dim FileName As String = Path.GetFileName(FilePath)
                                Dim FolderPath As String = Path.GetDirectoryName(FilePath)
                                ' Example: for "C:\dl\Movie\movie.par2" with MoveFolderToPath
                                ' "D:\done", FolderPath is "C:\dl\Movie", DirFolderName is "Movie"
                                ' and the destination is "D:\done\Movie".
                                Dim DirFolderName As String = New IO.DirectoryInfo(FolderPath).Name

                                Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Moving Folder..."
                                Label_Status.Text = "Moving Folder Is In Progress..."
                                ' Overwrite True merges into a destination folder that already
                                ' exists and replaces files with the same names there.
                                My.Computer.FileSystem.MoveDirectory(Path.GetDirectoryName(FilePath), MoveFolderToPath & "\" & DirFolderName, True)
                                ' The row now holds the moved path, "D:\done\Movie\movie.par2" in
                                ' the example, so code that reads column 2 afterwards finds the
                                ' files at their new place.
                                Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text = MoveFolderToPath & "\" & DirFolderName & "\" & FileName

                                ' The success handler runs on Par2TreeView's thread. FolderMovedOK
                                ' is incremented only when no exception was raised before this
                                ' point.
                                Par2TreeView.Invoke(New MethodInvoker(AddressOf MoveCompletedPar2FoldersCompleted))
                                FolderMovedOK = FolderMovedOK + 1
                            Catch ex As Exception
                                ' The message is stored in the shared field because
                                ' MoveCompletedPar2FoldersNotCompleted reads it to build its tree
                                ' node.
                                FolderErrorDescription = ex.Message
                                Par2TreeView.Invoke(New MethodInvoker(AddressOf MoveCompletedPar2FoldersNotCompleted))
                            End Try

                            ToolButton_Cancel.Enabled = True
                            ToolButton_PauseResume.Enabled = True
                            ContextMenuItem_SkipCurrentFile.Enabled = True

                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Counts the move in Done_FolderMoved and sets column 1 of the row. It adds a status node and
    ''' a separator under the tree node at the same index as the list row, so tree roots and list
    ''' rows must stay in step.
    ''' </summary>
    Friend Sub MoveCompletedPar2FoldersCompleted()

        Done_FolderMoved = Done_FolderMoved + 1
        Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Folder Moved."
        Dim StatusNode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Folder Moved.")
        StatusNode.ImageIndex = 10
        ' EnsureVisible expands the parent node and scrolls to the new node, and only happens when
        ' MainExpandScrollDetails is on.
        If MainExpandScrollDetails = True Then
            StatusNode.EnsureVisible()
        End If
        ' The dashed separator ends this item's block of detail nodes in the tree.
        Dim Child_Line As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("------------------------------------------------------------------------------------------------------------------------------------------------------")
        Child_Line.ImageIndex = 8
        If MainExpandScrollDetails = True Then
            Child_Line.EnsureVisible()
        End If

    End Sub

    ''' <summary>
    ''' Mirrors the success handler for a failed move. It counts Done_FolderMoveError and adds the
    ''' stored exception text to the status node, for example "Error while moving folder: " followed
    ''' by the exception message.
    ''' </summary>
    Friend Sub MoveCompletedPar2FoldersNotCompleted()

        Done_FolderMoveError = Done_FolderMoveError + 1
        Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Error while moving folder!"
        Dim StatusNode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Error while moving folder: " & FolderErrorDescription)
        StatusNode.ImageIndex = 16
        If MainExpandScrollDetails = True Then
            StatusNode.EnsureVisible()
        End If
        Dim Child_Line As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("------------------------------------------------------------------------------------------------------------------------------------------------------")
        Child_Line.ImageIndex = 8
        If MainExpandScrollDetails = True Then
            Child_Line.EnsureVisible()
        End If

    End Sub


#End Region

#Region "Files Process"

#End Region

End Class
