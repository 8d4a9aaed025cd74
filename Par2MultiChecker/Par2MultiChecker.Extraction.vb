' Extracts the RAR and ZIP archives that belong to the par2 set in list row Par2ItemsNumber. Each
' step is recorded as a child node under that row's tree node and as status text in its list
' columns, and archive files can be deleted afterwards. ExtractRAR or RARSmartExtractions decide
' whether ExtractProccess runs for RAR, and Unpacked handles a RAR entry once it is unpacked,
' renaming it if asked. For ZIP, ZIPSmartExtractions calls GetZipArchives, which calls UnzipFile
' for each archive, and MyExtractProgress receives the library's progress events. The
' parameterless tree methods read shared fields such as Extracted, ExtractedAndRenamed,
' ArchiveCRCErrors and ArchivesType, so callers set those fields before calling Invoke. Column 2
' holds the set's file path and is the base for every source and destination folder.
#Region " Imports "

Imports System.IO
Imports System.Text.RegularExpressions
Imports Par2MultiChecker.WinTaskbar.Controls
Imports unziplibs

#End Region

Partial Public Class Par2MultiChecker
    Inherits System.Windows.Forms.Form

#Region " Controls "

#End Region

#Region " Variables "


#Region " Par2 Variables "


#End Region

#Region " Extractions Variables "

    'RAR

    'ZIP

#End Region

#End Region

#Region " RAR Extracting "

    'UnRAR Unpacked Function
    Public Sub Unpacked(ByVal r As Decompressor.RAREntry)

        ' Extracted is kept in a field because TreeViewExtracted and TreeViewExtractedRenamed take
        ' no arguments and read it when they run through Invoke on the tree's thread.
        Label_Status.Text = r.FileName + " - Extracted"
        Me.Extracted = r.FileName + " - Extracted"

        ' With renaming off, the entry just gets a plain "Extracted" node from the final Else.
        If RARRenameExtractedFiles Then
            Dim ExtractingToDirectory As String = ""
            ' Finding the Extracting Folder

            If RARExtractSameLocation = True Then
                ' Column 2 may hold a quoted path, so the quotes are stripped before taking its
                ' directory.
                ExtractingToDirectory = Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text.Replace("""", ""))

            ElseIf RARExtractToOtherLocation = True Then
                ExtractingToDirectory = RARExtractToOtherLocationPath
            End If

            'Get File Name


            Dim NewFileName As String = Path.GetFileNameWithoutExtension(r.FileName)

            ' Replace all none word characters with a space.
            NewFileName = Regex.Replace(NewFileName, "\W", " ", RegexOptions.IgnoreCase)

            ' Replace all white-spaces between numbers with a dot.
            NewFileName = Regex.Replace(NewFileName, "(?<=\d)\s+(?=\d)", "."c, RegexOptions.IgnoreCase)

            ' Replace multiple white-spaces with a space.
            NewFileName = Regex.Replace(NewFileName, "\s+", " ", RegexOptions.IgnoreCase)

            ' Extension keeps its leading dot, e.g. ".mkv", and is appended again after the name is
            ' cleaned.
            Dim Extension As String = Path.GetExtension(r.FileName)

            'Replace user characters with a space.

            ' Each "|"-separated piece is matched literally, not as a pattern; empty pieces are
            ' dropped. This runs after spaces were collapsed, so it can leave double spaces.
            For Each p As String In RARRenameExtractedFilesCharacters.Split(New [Char]() {"|"c}, StringSplitOptions.RemoveEmptyEntries)
                NewFileName = NewFileName.Replace(p, " ")
            Next

            ' For "Show.Name.S01E02.720p.mkv" the base name becomes "Show Name S01E02 720p" after
            ' \W. The space between "2" and "7" then turns into a dot, so this holds "Show Name
            ' S01E02.720p.mkv". Underscores are word characters and survive.
            ExtractedAndRenamed = NewFileName + Extension
            ' Only the first folder option that is set is acted on, in this order; if none is set,
            ' nothing is renamed and no tree node is added for this entry.
            Try

                'Append List
                If RARAppendFoldername = True Then
                    Dim SetFolder As String = Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text.Replace("""", ""))
                    ' For column 2 "D:\dl\Show\set.par2" and same-location extraction,
                    ' RenameFolder becomes "D:\dl\Show\Show\".
                    Dim RenameFolder As String = ExtractingToDirectory & "\" & Path.GetFileName(SetFolder) + "\"
                    ' An entry name that resolves outside RenameFolder is left in place and
                    ' reported only as extracted. RenameFile takes a bare new name, so the file
                    ' stays in its own folder, including any subfolder from the entry path.
                    If IsInsideFolder(RenameFolder, r.FileName) Then
                        My.Computer.FileSystem.RenameFile(RenameFolder + r.FileName, NewFileName + Extension)
                        Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtractedRenamed))
                    Else
                        Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtracted))
                    End If

                ElseIf RARAppendArchiveName = True Then
                    ' For ArcName "D:\dl\Show\set.part01.rar" only the last extension is dropped,
                    ' giving the folder "set.part01".
                    Dim RenameFolder As String = ExtractingToDirectory & "\" & Path.GetFileNameWithoutExtension(RarDecompressor.RARHeader.ArcName) + "\"
                    If IsInsideFolder(RenameFolder, r.FileName) Then
                        My.Computer.FileSystem.RenameFile(RenameFolder + r.FileName, NewFileName + Extension)
                        Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtractedRenamed))
                    Else
                        Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtracted))
                    End If

                ElseIf RARJustAsIs = True Then
                    Dim RenameFolder As String = ExtractingToDirectory + "\"
                    If IsInsideFolder(RenameFolder, r.FileName) Then
                        My.Computer.FileSystem.RenameFile(RenameFolder + r.FileName, NewFileName + Extension)
                        Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtractedRenamed))
                    Else
                        Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtracted))
                    End If
                End If
            Catch ex As Exception
                ' Only this error number still produces a plain "Extracted" node; any other
                ' exception while renaming adds no node for the entry.
                If Err.Number = 57 Then
                    Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtracted))
                End If
            End Try

        Else
            Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtracted))
        End If


    End Sub

    ''' <summary>
    ''' Resolves entryName against baseFolder and checks that the result still lies under it. The
    ''' added trailing separator keeps "D:\out" from accepting "D:\outside\x". GetFullPath collapses
    ''' "..", so "..\x.txt" under "D:\out" resolves to "D:\x.txt" and returns False. Forward slashes
    ''' in entry names become backslashes first, and the comparison ignores case.
    ''' </summary>
    Private Shared Function IsInsideFolder(ByVal baseFolder As String, ByVal entryName As String) As Boolean
        Dim basePath As String = Path.GetFullPath(baseFolder)
        If Not basePath.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
            basePath &= Path.DirectorySeparatorChar
        End If
        Dim targetPath As String = Path.GetFullPath(Path.Combine(basePath, entryName.Replace("/"c, "\"c)))
        Return targetPath.StartsWith(basePath, StringComparison.OrdinalIgnoreCase)
    End Function

    Public Sub ExtractRAR()
        Try
            ' Error counters and the UnRAR list are reset before any check, so even a run that
            ' extracts nothing leaves a clean state.
            Me.ARCHIVE_ERROR = False
            Me.ErrorsNum = 0
            Me.ExtractedFailedRARCount = 0
            Me.UnRARListBox.Items.Clear()

            ' Only items whose column 5 reads exactly "OK" are extracted. An exception in this
            ' method, such as an invalid auto-extract name list, is shown as a RAR error.
            If Par2ListView.Items(Par2ItemsNumber).SubItems(5).Text = "OK" Then

                If RARAutoExtract = True Then
                    Dim SetFolder As String = Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
                    ' Each "#" becomes \d and the whole list is wrapped in one group, so
                    ' "S##E##|Season #" becomes "(S\d\dE\d\d|Season \d)". That pattern is searched
                    ' anywhere in the set's folder path, ignoring case.
                    Dim AutoExtractPattern As New System.Text.RegularExpressions.Regex("(" + RARAutoExtractNames.Replace("#", "\d").Trim + ")", RegexOptions.IgnoreCase)

                    If AutoExtractPattern.IsMatch(SetFolder) Then
                        ExtractProccess()
                    End If
                Else
                    ExtractProccess()
                End If
            End If
        Catch ex As Exception
            ARCHIVE_ERROR = True
            ' TreeViewCRCError reads ArchiveCRCErrors, so it is set before the Invoke; the message
            ' reads "RAR " plus the exception text plus "!".
            ArchiveCRCErrors = "RAR " & ex.Message & "!"
            Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewCRCError))
        End Try
    End Sub


#Region " TreeView RAR Extracting "

    Friend Sub TreeViewExtractingRetryPass()
        Me.Label_Status.Text = "Re-Extracting Files..."
    End Sub

    Friend Sub TreeViewExtracting()

        Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Extracting Files..."
        Me.Label_Status.Text = "Extracting Files..."

        ' ArchivesType must be set before this runs, as GetZipArchives and UnzipFile do, giving
        ' for example "Extracting Files... ( ZIP ~ Passworded )".
        Dim ExtractingNode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Extracting Files... " + ArchivesType)
        ExtractingNode.ImageIndex = 29
        If MainExpandScrollDetails = True Then ExtractingNode.EnsureVisible()

    End Sub


    Friend Sub TreeViewExtracted()
        ' Both RAR entries from Unpacked and ZIP entries from MyExtractProgress add their nodes
        ' through this method.
        Dim Extractednode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(Me.Extracted)
        Extractednode.ImageIndex = 15
        If MainExpandScrollDetails = True Then Extractednode.EnsureVisible()
    End Sub

    Friend Sub TreeViewExtractedRenamed()
        ' Produces text such as: a.mkv - Extracted & Renamed to: "a b.mkv".
        Dim ExtractedAndRenamednode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(Me.Extracted + " & Renamed to: " + """" + Me.ExtractedAndRenamed + """")
        ExtractedAndRenamednode.ImageIndex = 15
        If MainExpandScrollDetails = True Then ExtractedAndRenamednode.EnsureVisible()
    End Sub

    Friend Sub TreeViewExtractingDone()

        ' Counts one finished set. The wording depends on ZIPErrors, which GetZipArchives clears
        ' per set and UnzipFile sets when an archive fails.
        Done_Extracted += 1

        If ZIPErrors = True Then
            Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Extracting Complete with Errors"
        Else
            Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Extracting Complete."
        End If

        Par2ListView.Items(Par2ItemsNumber).ForeColor = Color.Green

        Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Extracting Complete.").ImageIndex = 29

        ' The separator node closes this item's extraction block in the tree.
        Dim SeparatorNode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("------------------------------------------------------------------------------------------------------------------------------------------------------")
        SeparatorNode.ImageIndex = 8

        If MainExpandScrollDetails = True Then SeparatorNode.EnsureVisible()
    End Sub

    Friend Sub TreeViewCRCError()
        ' A skipped operation counts both as a failed extraction and as cancelled; otherwise only
        ' the failure counter rises. Column 1 gets the message before the zip name is added to it.
        If OperationSkipped = True Then
            ArchiveCRCErrors = ArchiveCRCErrors.Replace("RAR Extract Cancelled!", Me.ArchiveCRCErrors)
            Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = Me.ArchiveCRCErrors
            Done_ExtractionFailed += 1
            Done_Cancelled += 1
        Else
            Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = Me.ArchiveCRCErrors
            Done_ExtractionFailed += 1
        End If

        'Find file Name and add it to ArchiveCRCErrors textbox.
        ArchiveCRCErrors = ArchiveCRCErrors.Replace("ZIP CRC Error!", zipname + " - ( ZIP CRC Error! )")
        ' Only these two ZIP messages get the archive name from zipname, for example "a.zip - (
        ' ZIP CRC Error! )"; RAR and password messages go into the tree unchanged.
        ArchiveCRCErrors = ArchiveCRCErrors.Replace("Error while Unzipping file!", zipname + " - ( Error while Unzipping file! )")
        Dim CRCErrorNode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(Me.ArchiveCRCErrors)
        CRCErrorNode.ImageIndex = 14
        If MainExpandScrollDetails = True Then CRCErrorNode.EnsureVisible()
    End Sub

    Friend Sub DeleteRARFiles()

        Try
            'Get the Drive String
            Dim ParentPath As String = My.Computer.FileSystem.GetParentPath(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
            Dim Drive As DriveInfo = My.Computer.FileSystem.GetDriveInfo(ParentPath)
            ' Nothing is deleted from a CD-ROM drive.
            If Drive.DriveType = IO.DriveType.CDRom Then Exit Sub


            DeletingFilesCount = 0

            If DeleteRar = True Or DeleteAllFiles = True Then

                Label_Status.Text = "Searching for RAR files..."

                For i = 0 To ListBoxArchives.Items.Count - 1

                    ' Matches names ending in .rar, .r plus digits, or .s or .t plus two digits,
                    ' such as "set.rar", "set.r07" and "set.s01". Paths come from the set's
                    ' folder, not the extraction folder.
                    If Regex.IsMatch(ListBoxArchives.Items(i).ToString, "(\.r\d+)$|(\.rar)$|(\.s\d\d)$|(\.t\d\d)$", RegexOptions.IgnoreCase) Then
                        Dim FilesPath As String = Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
                        Dim RARToDelete As String = FilesPath + "\" + ListBoxArchives.Items(i).ToString

                        Try
                            ' Files go to the Recycle Bin unless DeletePermanently is set; a file
                            ' that fails to delete is skipped and not counted.
                            If DeletePermanently = False Then
                                My.Computer.FileSystem.DeleteFile(RARToDelete, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                            Else
                                File.Delete(RARToDelete)
                            End If
                            DeletingFilesCount += 1
                        Catch ex As Exception
                        End Try
                    End If
                Next

                Dim DeleteRARNode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("------------------------------------------------------------------------------------------------------------------------------------------------------")
                DeleteRARNode.ImageIndex = 8
                If MainExpandScrollDetails = True Then DeleteRARNode.EnsureVisible()

                Me.DeletingInfo = "Deleted RAR files"
                Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewDeletingInfo))
            End If

            'Remember the user's delete options
            Dim OldDeletePar2 As Boolean = DeletePar2
            Dim OldDeletePar2VolumeFiles As Boolean = DeletePar2VolumeFiles
            Dim OldDeleteSplited As Boolean = DeleteSplited
            Dim OldDeleteUnwanted As Boolean = DeleteUnwanted

            ' DeleteAllFiles turns the four delete flags on so the helper methods act whatever the
            ' user chose. The saved values are written back below, so later sets see the original
            ' options.
            If DeleteAllFiles = True Then
                DeletePar2 = True
                DeletePar2VolumeFiles = True
                DeleteSplited = True
                DeleteUnwanted = True
                DeleteAllPar2()
                DeleteSplitedFiles()
                DeleteUnwantedFiles()
                ListBoxPar2.Items.Clear()
            End If

            'Restore the user's delete options
            DeletePar2 = OldDeletePar2
            DeletePar2VolumeFiles = OldDeletePar2VolumeFiles
            DeleteSplited = OldDeleteSplited
            DeleteUnwanted = OldDeleteUnwanted

        Catch ex As Exception
            ' A failed drive lookup or any other error here shows a message box instead of
            ' stopping the run.
            MessageBox.Show(ex.Message, "Error!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub SmartArchivesExtractions()

        Dim SmartExtractionsNode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Smart Extractions is Enabled")
        SmartExtractionsNode.ImageIndex = 27
    End Sub

#End Region

#Region " RAR Extractions "

    Public Sub RARSmartExtractions()
        'Extract Archives With Checking Only and Continue
        Try
            ' Unlike ExtractRAR, this ignores column 5 and decides only from the smart-extraction
            ' list scanned below.
            Me.ARCHIVE_ERROR = False
            Me.ErrorsNum = 0
            Me.ExtractedFailedRARCount = 0
            Me.UnRARListBox.Items.Clear()

            SmartOperationIsOK = True


            For i = 0 To ListBoxArchivesSmartExtractions.Items.Count - 1

                ' Only entries ending in a RAR volume extension count. One of them containing
                ' "Missing : ", "Broken : " or "Damaged : " blocks extraction of the whole set.
                If Regex.IsMatch(ListBoxArchivesSmartExtractions.Items(i).ToString, "(\.r\d+)$|(\.rar)$|(\.s\d\d)$|(\.t\d\d)$", RegexOptions.IgnoreCase) Then
                    If ListBoxArchivesSmartExtractions.Items(i).ToString.Contains("Missing : ") Or ListBoxArchivesSmartExtractions.Items(i).ToString.Contains("Broken : ") Or ListBoxArchivesSmartExtractions.Items(i).ToString.Contains("Damaged : ") Then
                        SmartOperationIsOK = False
                    End If
                End If
            Next

            'If No Errors was Found then Extract
            If RARAutoExtract = True AndAlso SmartOperationIsOK = True Then

                '=SmartExtractions====================================================================

                Par2TreeView.Invoke(New MethodInvoker(AddressOf SmartArchivesExtractions))

                ' With auto-extract on, a folder that does not match skips extraction even though
                ' the "Smart Extractions" node was already added.
                Dim SetFolder As String = Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
                Dim AutoExtractPattern As New System.Text.RegularExpressions.Regex("(" + RARAutoExtractNames.Replace("#", "\d").Trim + ")", RegexOptions.IgnoreCase)

                If AutoExtractPattern.IsMatch(SetFolder) Then
                    ExtractProccess()
                End If


            ElseIf RARAutoExtract = False AndAlso SmartOperationIsOK = True Then
                '=SmartExtractions====================================================================

                Par2TreeView.Invoke(New MethodInvoker(AddressOf SmartArchivesExtractions))

                ' With auto-extract off, a clean scan always leads to extraction.
                ExtractProccess()

            End If
        Catch ex As Exception
            ARCHIVE_ERROR = True
            ArchiveCRCErrors = "RAR " & ex.Message & "!"
            Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewCRCError))
        End Try
    End Sub

#End Region

#End Region

#Region " ZIP Extracting "

    Private Sub GetZipArchives()
        ' ZIPErrors and the undelete list are reset once per set, so TreeViewExtractingDone and
        ' DeleteZipFiles see only this set's failures.
        Me.ZIPErrors = False
        Me.ZipUndeleteListBox.Items.Clear()

        For y = 0 To ListBoxArchives.Items.Count - 1
            ' The check ignores case, so "A.ZIP" counts; split parts such as ".z01" are not
            ' unzipped here.
            If ListBoxArchives.Items(y).ToString.ToLower.EndsWith(".zip") Then
                ZipListBox.Items.Add(ListBoxArchives.Items(y).ToString)
            End If
        Next y

        If ZipListBox.Items.Count > 0 Then

            ArchivesType = "( ZIP )"

            For i = 0 To ZipListBox.Items.Count - 1

                ' Cancellation and skip are checked before each archive. A stop leaves the
                ' remaining archives untouched and also skips the done node and the deletion.
                If Me.Par2BackgroundWorker.CancellationPending = True Then
                    Exit Sub
                ElseIf OperationSkipped = True Then
                    Exit Sub
                Else
                    UnzipFile(Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text) + "\" + ZipListBox.Items(i).ToString)
                End If

            Next i

            ' ArchiveCRCErrors holds whatever the last processed zip left in it: UnzipFile clears
            ' it after each extracted entry and sets it on failure.
            If Me.Par2BackgroundWorker.CancellationPending = False AndAlso OperationSkipped = False AndAlso Me.ArchiveCRCErrors = "" Then

                Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtractingDone))

                If DeleteZip = True Then
                    ' DeleteZipFiles runs on the form's thread through Invoke.
                    Me.Invoke(New MethodInvoker(AddressOf DeleteZipFiles))
                End If
            End If

        End If

    End Sub

    Public Sub UnzipFile(ByVal zipPath As String)

        Try

            ' Resetting UpdateProgress makes the throttle in MyExtractProgress count from zero for
            ' each archive.
            Me.UpdateProgress = 0
            CurrentEntriesCount = 0

            Dim Destination As String
            Dim HasEncryptedEntry As Boolean
            Dim Password_is_OK As Boolean
            Dim e As ZipEntry

            ' Same-location is the default, so the set's folder is used when neither location
            ' option is set.
            Destination = Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text) + "\"

            '- Get Destination file to extract to.

            If ZIPExtractToSameLocation = True Then
                Destination = Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text) + "\"
            ElseIf ZIPExtractToAnotherLocation = True Then
                Destination = ZIPExtractToAnotherLocationPath + "\"
            End If


            ' With same location and column 2 "D:\dl\Show\set.par2", appending the folder gives
            ' "D:\dl\Show\Show\". Appending the archive name gives "D:\dl\Show\a\" for "a.zip".
            If ZIPAppendFoldername = True Then
                Destination = Destination + Path.GetFileName(Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)) + "\"
            ElseIf ZIPAppendArchiveName = True Then
                Destination = Destination + Path.GetFileNameWithoutExtension(zipPath) + "\"

            ElseIf ZIPJustAsIs = True Then
                Destination = Destination

            End If

            Me.zipname = ""
            ' zipname is kept for TreeViewCRCError, which adds the archive name to ZIP error
            ' messages.
            zipname = Path.GetFileName(zipPath)

            HasEncryptedEntry = False
            Password_is_OK = False

            Using zipArchive As ZipFile = ZipFile.Read(zipPath)

                AddHandler zipArchive.ExtractProgress, AddressOf MyExtractProgress

                ' This first pass stops at the first encrypted file entry; directory entries are
                ' skipped because they hold no data.
                For Each e In zipArchive

                    If e.IsDirectory = False Then
                        If e.UsesEncryption = True Then
                            HasEncryptedEntry = True
                            Exit For
                        End If
                    End If

                Next e

                ' The total counts directory entries too.
                TotalEntriesCount = zipArchive.Entries.Count

                ' This only picks the tree label; password handling is driven by HasEncryptedEntry.
                If ZipListBox.Items.Count > 0 AndAlso HasEncryptedEntry = False Then
                    ArchivesType = "( ZIP )"
                    Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtracting))
                Else
                    ArchivesType = "( ZIP ~ Passworded )"
                    Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtracting))
                End If

                For Each e In zipArchive

                    System.Threading.Thread.Sleep(10)

                    ' eDataIsAborted or OperationSkipped ends the whole archive through Exit Sub,
                    ' which leaves the Using block and closes the file. No error is set here,
                    ' because MyExtractProgress reports the skip.
                    If eDataIsAborted = False AndAlso OperationSkipped = False Then

                        ' An entry that resolves outside Destination aborts the whole archive: the
                        ' Catch records it as "Error while Unzipping file!" and keeps the zip from
                        ' deletion.
                        If Not IsInsideFolder(Destination, e.FileName) Then
                            Throw New System.Exception("Entry path is outside the destination folder")
                        End If

                        Try
                            ' A leftover ".tmp" for this entry is removed first; a missing file or
                            ' a failed delete is ignored.
                            File.Delete(Destination + "\" & e.FileName + ".tmp")
                        Catch ex As Exception

                        End Try


                        ' The bar is reset to 0–100 for each entry because MyExtractProgress
                        ' writes whole percentages.
                        Me.ProgressBar_Progress.Value = 0
                        Me.ProgressBar_Progress.Maximum = 100


                        Me.Text = Me.Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") + " " + Me.Label_Percent.Text + " Extracting - " + MeText
                        Me.SetProgressBarTask(Me.Handle, ThumbnailProgressState.Normal)

                        ' HasEncryptedEntry is true when any non-directory entry is encrypted; then every
                        ' entry goes through the password loop.
                        If HasEncryptedEntry = False Then
                            e.Extract(Destination, ExtractExistingFileAction.OverwriteSilently)
                        Else
                            ' Passwords are tried in list order and the first that extracts wins.
                            ' Password_is_OK is reset on each failure, so after the loop it
                            ' reflects only the last try for this entry.
                            For Each p As String In ZIPPassList.Split(New [Char]() {"|"c})
                                Try
                                    e.ExtractWithPassword(Destination, ExtractExistingFileAction.OverwriteSilently, p)
                                    Password_is_OK = True
                                    Exit For
                                Catch ex As Exception
                                    Password_is_OK = False
                                End Try
                            Next
                            If Password_is_OK = False Then
                                ' The two texts tell a wrong password list apart from having no
                                ' list; the Catch below maps each text to an ArchiveCRCErrors
                                ' value.
                                If ZIPPassList.Length > 0 Then
                                    Throw New System.Exception("Invalid Password")
                                Else
                                    Throw New System.Exception("ZIP archive is Passworded!")
                                End If
                            End If
                        End If
                    Else
                        Exit Sub
                    End If

                    'Reset the value so it check next File again
                    Me.ArchiveCRCErrors = ""
                Next e
            End Using
        Catch ex As Exception

            ' Any failure, even one in the middle of the archive, marks the whole zip as failed.
            ' Its name goes into ZipUndeleteListBox so DeleteZipFiles keeps it, and ZIPErrors
            ' changes the final status text.
            Me.ZipUndeleteListBox.Items.Add(Path.GetFileName(zipPath))
            ZIPErrors = True

            ' The message is compared in lower case against exact texts. The two messages thrown
            ' above match the second and third branches, and anything else becomes the generic
            ' message.
            If ex.Message.ToLower = "cannot read that as a zipfile" Then
                ArchiveCRCErrors = "ZIP CRC Error!"
            ElseIf ex.Message.ToLower = "invalid password" Then
                ArchiveCRCErrors = "ZIP invalid password"
            ElseIf ex.Message.ToLower = "zip archive is passworded!" Then
                ArchiveCRCErrors = "ZIP archive is Passworded!"
            Else
                ArchiveCRCErrors = "Error while Unzipping file!"
            End If

            ' Filling the bar keeps a failed archive from leaving it part-way.
            ProgressBar_Progress.Value = ProgressBar_Progress.Maximum
            Me.SetProgressBarTask(Me.Handle, ThumbnailProgressState.Normal)

            Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewCRCError))

        End Try

    End Sub

    ''' <summary>
    ''' Handler for the zip library's ExtractProgress event, raised while an entry extracts. While
    ''' ExtractionsPaused is true it polls every millisecond, which holds the extraction until it is
    ''' resumed.
    ''' </summary>
    Public Sub MyExtractProgress(ByVal sender As Object, ByVal e As ExtractProgressEventArgs)

        Try
            Do
                If ExtractionsPaused = True Then
                    System.Threading.Thread.Sleep(1)
                End If
            Loop Until ExtractionsPaused = False

            If e.EventType = ZipProgressEventType.Extracting_EntryBytesWritten Then
                UpdateProgress += 1

                ' The UI is updated only after more than 20 bytes-written events since UnzipFile
                ' reset the counter. For 456 of 1000 bytes, Format gives "46%" and Val reads 46,
                ' so the label shows "46%" and the bar gets 46.
                If UpdateProgress > 20 Then
                    Me.Label_Percent.Text = Val(Format(CDbl(e.BytesTransferred) / e.TotalBytesToTransfer, "#00%")) & "%"
                    Me.Text = Me.Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") + " " + Me.Label_Percent.Text + " Extracting - " + MeText
                    Me.ProgressBar_Progress.Value = CInt(Val(Format(CDbl(e.BytesTransferred) / e.TotalBytesToTransfer, "#00%")))
                    Me.SetProgressBarTask(Me.Handle, ThumbnailProgressState.Normal)
                End If
            End If


            If eDataIsAborted = True Or OperationSkipped = True Then
                ' Setting Cancel asks the library to stop extracting. The skip message is shown
                ' through TreeViewCRCError, which also counts the item as cancelled when
                ' OperationSkipped is set.
                e.Cancel = True
                ArchiveCRCErrors = "Extracting skipped by user!"
                Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewCRCError))
                Exit Sub
            End If

            If e.EventType = ZipProgressEventType.Extracting_AfterExtractEntry Then

                ' After each finished entry the count rises and an "Extracted" node is added
                ' through the same tree method the RAR path uses.
                CurrentEntriesCount += 1
                Me.Extracted = e.CurrentEntry.FileName + " - Extracted"

                Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewExtracted))
            End If
        Catch ex As Exception
            ' An error inside the handler only sets the message; it does not stop the extraction.
            ArchiveCRCErrors = "Error while Unzipping file!"
        End Try
    End Sub
#Region " Extractions Tree Events "
    ''' <summary>
    ''' Deletes the set's .zip files and split parts ending in .z plus digits, skipping any archive
    ''' that ZipUndeleteListBox marks as failed. Like DeleteRARFiles, it skips CD-ROM drives and
    ''' counts only successful deletes. Any error ends the method without a message.
    ''' </summary>
    Public Sub DeleteZipFiles()
        Try

            'Get the Drive String
            Dim ParentPath As String = My.Computer.FileSystem.GetParentPath(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
            Dim Drive As DriveInfo = My.Computer.FileSystem.GetDriveInfo(ParentPath)
            If Drive.DriveType = IO.DriveType.CDRom Then Exit Sub


            DeletingFilesCount = 0

            If DeleteZip = True Or DeleteAllFiles = True Then
                Label_Status.Text = "Searching for Zip files..."

                For i = 0 To ListBoxArchives.Items.Count - 1

                    If ZipUndeleteListBox.Items.Contains(ListBoxArchives.Items(i).ToString) = False Then
                        If ListBoxArchives.Items(i).ToString.ToLower.EndsWith(".zip") Or _
                           Regex.Match(ListBoxArchives.Items(i).ToString, "\.(z\d+)$", RegexOptions.IgnoreCase).Success Then


                            Dim FilesPath As String = Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
                            Dim FileToDelete As String = FilesPath + "\" + ListBoxArchives.Items(i).ToString

                            Try
                                If DeletePermanently = False Then
                                    My.Computer.FileSystem.DeleteFile(FileToDelete, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                                Else
                                    File.Delete(FileToDelete)
                                End If
                                DeletingFilesCount = DeletingFilesCount + 1
                            Catch ex As Exception
                            End Try
                        End If
                    End If
                Next

                Dim DeleteZIPNode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("------------------------------------------------------------------------------------------------------------------------------------------------------")
                DeleteZIPNode.ImageIndex = 8
                If MainExpandScrollDetails = True Then DeleteZIPNode.EnsureVisible()

                DeletingInfo = "Deleted Zip files"
                Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewDeletingInfo))

            End If

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region " ZIP Extractions "

#Region " ZIP Smart Extractions "

    Private Sub Par2TreeViewStartSmartZIPExtractions()

        Dim SmartExtractionsNode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Smart Extractions is Enabled")
        SmartExtractionsNode.ImageIndex = 27

    End Sub

    Public Sub ZIPSmartExtractions()

        Try
            ' Clears the same RAR error state as ExtractRAR before scanning.
            Me.ARCHIVE_ERROR = False
            Me.ErrorsNum = 0
            Me.ExtractedFailedRARCount = 0
            Me.UnRARListBox.Items.Clear()

            ZIPSmartOperationIsOK = True


            For i = 0 To ListBoxArchivesSmartExtractions.Items.Count - 1

                ' Only entries ending in .zip are considered, and one marked Missing, Broken or
                ' Damaged cancels extraction for the whole set. Unlike the RAR path there is no
                ' auto-extract folder check, and exceptions are swallowed.
                If Regex.IsMatch(ListBoxArchivesSmartExtractions.Items(i).ToString, "(\.zip)$", RegexOptions.IgnoreCase) Then

                    If ListBoxArchivesSmartExtractions.Items(i).ToString.Contains("Missing : ") Or ListBoxArchivesSmartExtractions.Items(i).ToString.Contains("Broken : ") Or ListBoxArchivesSmartExtractions.Items(i).ToString.Contains("Damaged : ") Then
                        ZIPSmartOperationIsOK = False
                    End If
                End If
            Next

            'If No Errors was Found then Extract
            If ZIPSmartOperationIsOK = True Then

                '=SmartExtractions====================================================================
                Par2TreeView.Invoke(New MethodInvoker(AddressOf SmartArchivesExtractions))

                ' GetZipArchives does the per-archive work and, when every archive succeeds, adds
                ' the done node and deletes the zips if that is enabled.
                GetZipArchives()

            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

#End Region

#End Region

End Class
