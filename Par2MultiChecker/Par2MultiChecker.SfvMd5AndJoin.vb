' Reads an external checker's console output one line at a time and turns each line into counters,
' progress, window-title text and list entries for the item at Par2ItemsNumber.
' SFV_MD5_TreeViewDetails then turns the same line, held in eData and eDataFinal, into tree-view
' and list-view results. ClearAllControls resets those shared strings, counters and lists so they
' do not carry over into the next item. JoinFilesProcess picks split sets from ListBoxArchives,
' gathers their numbered parts into joinList and calls JoinProcess to concatenate them. The shared
' fields mergedfiles, join_result and join_error tell the tree-view helpers what to report.
Imports System.Management
Imports System.IO
Imports Microsoft.Win32
Imports System.Text
Imports Scripting
Imports System.Text.RegularExpressions
Imports System.Diagnostics
Imports System.Security.AccessControl
Imports System.Security.Permissions
Imports System.Security.Principal
Imports Par2MultiChecker.WinTaskbar.Controls
Imports System.Windows.Forms
Imports System.Drawing


Partial Public Class Par2MultiChecker
    Inherits System.Windows.Forms.Form


    Private Sub SFV_MD5_OnOutputDataReceived(
    ByVal sender As Object, ByVal e As System.Diagnostics.DataReceivedEventArgs)

        ' Mono is not safe for a control changed on another thread while the form paints, so
        ' each line is handled on the form's thread.
        If InvokeRequired Then Invoke(New DataReceivedEventHandler(AddressOf SFV_MD5_OnOutputDataReceived), sender, e) : Return
        Try

            ' Empty lines are ignored entirely, and so is every line that arrives after an abort
            ' has been flagged, so the counters stop at their last values.
            If Not String.IsNullOrEmpty(e.Data) AndAlso eDataIsAborted = False Then
                ' eData keeps the re-encoded line for SFV_MD5_TreeViewDetails and for the
                ' file-name stripping below, while the pattern checks in this method run on the
                ' raw e.Data.
                eData = EncodeDefaultStringToUTF8(e.Data)

                Try
                    If eDataIsAborted = True Then
                        Label_Status.Text = "Cancelling... Please wait..."
                        Par2ProcessInfo.Kill()
                    End If
                Catch ex As Exception
                End Try

                Try
                    ' The first run of digits directly followed by a percent sign is taken as the
                    ' current file's progress, for example "37%" out of a line such as "Scanning:
                    ' 37%".
                    Dim ProgressCheck As Match = System.Text.RegularExpressions.Regex.Match(e.Data, "\d+[%]", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                    If ProgressCheck.Success Then
                        Label_Percent.Text = "( Current: " & ProgressCheck.Value & " )"

                        ' The overall fraction is files counted so far divided by the input count
                        ' text. For example, 3 counted out of "12" gives 0.25, which is shown as
                        ' "25%".
                        Dim MainPercent As Double = Val(eData_SFV_MD5_ProgressFiles) / Val(eDataInputSliceCount)
                        Dim PercentStr As String = Format(MainPercent, "#0%")
                        ' The title is built from Label_Progress with "Progress " removed and
                        ' colons turned into dashes, then the overall percent, then the current
                        ' file's percent, then the saved base title MeText.
                        Me.Text = Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") & " " & PercentStr & " : " & ProgressCheck.Value & " - " & MeText

                        ProgressBar_Progress.Maximum = 100
                        ' Val stops at the first non-numeric character, so "37%" becomes 37. A
                        ' value outside 0 to Maximum throws, and the empty Catch swallows it.
                        ProgressBar_Progress.Value = Val(ProgressCheck.Value)

                        SetProgressBarTask(Me.Handle, ThumbnailProgressState.Normal)

                        ' The jump only leaves this Try block early, skipping the Else branch. All
                        ' of the status parsing below still runs for percentage lines.
                        GoTo NextCodeLineSkipping
                    Else
                        ' Lines without a percentage make the bar count files instead, for example
                        ' Maximum 12 and Value 3.
                        ProgressBar_Progress.Maximum = Val(eDataInputSliceCount)
                        ProgressBar_Progress.Value = Val(eData_SFV_MD5_ProgressFiles)

                    End If

                Catch ex As Exception

                End Try

NextCodeLineSkipping:
                ' The pattern strips a status prefix so that only the file name remains. For
                ' example, `   3 Complete : "a.rar"` loses its quotes and then its prefix, leaving
                ' "a.rar". The prefix must start with whitespace for the match to succeed.
                eDataFiles = "\s+\d+\s+(Missing|Broken|Misnamed|Complete|Good|Useless|Found|Damaged)\s+[:]\s+"
                eDataFinal = System.Text.RegularExpressions.Regex.Replace(eData.Replace("""", ""), eDataFiles, "", System.Text.RegularExpressions.RegexOptions.IgnoreCase)

                ' The pattern accepts both "Input File count : 12" and "Input File count: 12".
                ' Removing the matched label leaves "12". It is kept as text and turned into a
                ' number with Val wherever it is used.
                Dim InputCount As Match = System.Text.RegularExpressions.Regex.Match(e.Data, "\bInput File count\b\s+[:]\s+|\bInput File count\b[:]\s+", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                If InputCount.Success Then
                    eDataInputSliceCount = e.Data.Replace(InputCount.Value, "")
                End If

                'Slices part when complete output (Complete OR Found)
                If System.Text.RegularExpressions.Regex.Match(e.Data, "\s+(Complete|Found)\s+[:]\s+").Success Then
                    ' Complete and Found are matched case-sensitively here, unlike the later
                    ' status patterns. Each such line raises both the completed total and the
                    ' files-processed count.
                    eDataTotalCompletedFiles = eDataTotalCompletedFiles + 1
                    eData_SFV_MD5_ProgressFiles = eData_SFV_MD5_ProgressFiles + 1
                End If
                If System.Text.RegularExpressions.Regex.Match(e.Data, "\s+(Broken)\s+[:]\s+").Success Then
                    ' Broken lines that name a .par2 file are not counted. The quotes are removed
                    ' first so that a quoted name still ends with ".par2".
                    If e.Data.ToLower.Replace("""", "").EndsWith(".par2") Then
                    Else
                        eDataTotalUncompletedFiles = eDataTotalUncompletedFiles + 1
                        eData_SFV_MD5_ProgressFiles = eData_SFV_MD5_ProgressFiles + 1
                    End If
                End If

                ' Damaged lines follow the same rule as Broken: only non-.par2 files are counted
                ' as uncompleted and processed.
                If System.Text.RegularExpressions.Regex.Match(e.Data, "\s+(Damaged)\s+[:]\s+").Success Then
                    If e.Data.ToLower.Replace("""", "").EndsWith(".par2") Then
                    Else
                        eDataTotalUncompletedFiles = eDataTotalUncompletedFiles + 1
                        eData_SFV_MD5_ProgressFiles = eData_SFV_MD5_ProgressFiles + 1
                    End If
                End If

                ' Misnamed lines are counted without any extension check.
                If System.Text.RegularExpressions.Regex.Match(e.Data, "\s+(Misnamed)\s+[:]\s+").Success Then
                    eDataTotalMisnamedFiles = eDataTotalMisnamedFiles + 1
                    eData_SFV_MD5_ProgressFiles = eData_SFV_MD5_ProgressFiles + 1
                End If
                ' Missing lines are counted without any extension check, so a missing .par2 file
                ' also advances the progress.
                If System.Text.RegularExpressions.Regex.Match(e.Data, "\s+(Missing)\s+[:]\s+").Success Then
                    eDataTotalMissingFiles = eDataTotalMissingFiles + 1
                    eData_SFV_MD5_ProgressFiles = eData_SFV_MD5_ProgressFiles + 1
                End If
                ' A .par2 name is listed only when no colon remains. A line whose status prefix
                ' was not stripped still contains " : " and is left out.
                If eDataFinal.ToLower.EndsWith(".par2") AndAlso Not eDataFinal.Contains(":") Then
                    ListBoxPar2.Items.Add(eDataFinal)

                End If

                ' Found and Good are not in this pattern, so those lines add nothing to the
                ' archive lists. ListBoxArchives is the list that JoinFilesProcess later scans for
                ' split sets.
                Dim archiveStatus As Match = System.Text.RegularExpressions.Regex.Match(e.Data, "\s+(Missing|Broken|Misnamed|Complete|Damaged)\s+[:]\s+", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                If archiveStatus.Success Then
                    If Not eDataFinal.ToLower.EndsWith(".par2") Then
                        ' Only the bare file name goes here; the smart-extraction list keeps the
                        ' matched status text in front of the name.
                        ListBoxArchives.Items.Add(eDataFinal)
                        ListBoxArchivesSmartExtractions.Items.Add(archiveStatus.Value & " - " & eDataFinal)
                    End If
                End If

                ' Column 1 of the current item shows the overall percent, using the same counts
                ' and input-count division as the title.
                Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Checking ( " & Format(Val(eData_SFV_MD5_ProgressFiles) / Val(eDataInputSliceCount), "#0%") & " )"

                Try

                    ' On status lines, Label_Percent switches from "( Current: n% )" to the
                    ' overall percent alone. This decides which title branch runs below.
                    Dim statusMatch As Match = System.Text.RegularExpressions.Regex.Match(e.Data, "\s+(Missing|Broken|Misnamed|Complete|Damaged)\s+[:]\s+", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                    If statusMatch.Success Then
                        Label_Percent.Text = Format(Val(eData_SFV_MD5_ProgressFiles) / Val(eDataInputSliceCount), "#0%")
                    End If

                Catch ex As Exception
                End Try
                ' The paused state is read from the button caption. When the caption is "Resume",
                ' the title and status show "Paused" instead of counts.
                If ToolButton_PauseResume.Text = "Resume" Then
                    Label_Status.Text = "Paused"
                    Me.Text = "Paused - " & MeText
                Else
                    Label_Status.Text = "( " & Val(eData_SFV_MD5_ProgressFiles) & " / " & Val(eDataInputSliceCount) & " )"
                End If
                'Get current line and use as Progressing Title Text.
                If Label_Percent.Text.Contains("Current:") = False Then
                    Me.Text = Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") & " " & Label_Percent.Text & " - " & MeText
                Else
                    Dim MainPercent As Double = Val(eData_SFV_MD5_ProgressFiles) / Val(eDataInputSliceCount)
                    Dim PercentStr As String = Format(MainPercent, "#0%")
                    Dim postPercent As String = Label_Percent.Text.Replace("( Current: ", "").Replace(" )", "")
                    Me.Text = Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") & " " & PercentStr & " : " & postPercent & " - " & MeText
                End If
                SetProgressBarTask(Me.Handle, ThumbnailProgressState.Normal)

                ' This handler already runs on the form's thread, so Invoke runs
                ' SFV_MD5_TreeViewDetails synchronously, before the next line is handled.
                Par2TreeView.Invoke(New MethodInvoker(AddressOf SFV_MD5_TreeViewDetails))

                If ToolButton_PauseResume.Text = "Resume" Then
                    Label_Status.Text = "Paused"
                End If
            End If

        Catch ex As Exception
            ' Any exception not caught earlier ends processing of this line and is shown as a
            ' message box.
            MsgBox(ex.Message, CType(262144, MsgBoxStyle))
        End Try
    End Sub

    ''' <summary>
    ''' Interprets the latest eData line for the current item. The error checks are independent Ifs,
    ''' so one line can trigger more than one of them. Each error turns the item red, sets icon 13
    ''' and clears eDataOK, and a later "all files are complete" line can set eDataOK back to True.
    ''' </summary>
    Friend Sub SFV_MD5_TreeViewDetails()

        If eData.Contains("valid file is not found") Then
            With Par2ListView.Items(Par2ItemsNumber)
                .SubItems(1).Text = "Checksum file is not valid!"
                .ForeColor = Color.Red
            End With
            With Par2TreeView.Nodes(Par2ItemsNumber)
                .ImageIndex = 13
                .Nodes.Add("Checksum file is not valid!").ImageIndex = 13
                .ForeColor = Color.Red
            End With
            eDataOK = False
            Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
        End If

        If eData.Contains("checksum file is not found") Then
            With Par2ListView.Items(Par2ItemsNumber)
                .SubItems(1).Text = "Checksum file is not found!"
                .ForeColor = Color.Red
            End With
            With Par2TreeView.Nodes(Par2ItemsNumber)
                .ImageIndex = 13
                .Nodes.Add("Checksum file is not found!").ImageIndex = 13
                .ForeColor = Color.Red
            End With
            eDataOK = False
            Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
        End If
        If eData.Contains("file format is unknown") Then
            With Par2ListView.Items(Par2ItemsNumber)
                .SubItems(1).Text = "File format is unknown!"
                .ForeColor = Color.Red
            End With
            With Par2TreeView.Nodes(Par2ItemsNumber)
                .ImageIndex = 13
                .Nodes.Add("File format is unknown!").ImageIndex = 13
                .ForeColor = Color.Red
            End With
            eDataOK = False
            Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
        End If
        ' Only the no-space form "Input File count: 0" is recognised here as an empty checksum
        ' file.
        If eData.Contains("Input File count: 0") Then
            With Par2ListView.Items(Par2ItemsNumber)
                .SubItems(1).Text = "Checksum file is empty!"
                .ForeColor = Color.Red
            End With
            With Par2TreeView.Nodes(Par2ItemsNumber)
                .ImageIndex = 13
                .Nodes.Add("Checksum file is empty!").ImageIndex = 13
                .ForeColor = Color.Red
            End With
            eDataOK = False
            Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
        End If

        ' Because this is an If/ElseIf chain, each line adds at most one child node and the first
        ' status that matches wins. Complete uses icon 4, Broken, Damaged and Misnamed use icon 5,
        ' and Missing uses icon 6.
        If Regex.IsMatch(eData.Replace("""", ""), "(Complete)\s+[:]\s+", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal & " - Complete.").ImageIndex = 4
        ElseIf Regex.IsMatch(eData.Replace("""", ""), "(Broken)\s+[:]\s+", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal & " - Incomplete").ImageIndex = 5
        ElseIf Regex.IsMatch(eData.Replace("""", ""), "(Damaged)\s+[:]\s+", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal & " - Incomplete").ImageIndex = 5
        ElseIf Regex.IsMatch(eData.Replace("""", ""), "(Misnamed)\s+[:]\s+", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal & " - Misnamed.").ImageIndex = 5
        ElseIf Regex.IsMatch(eData.Replace("""", ""), "(Missing)\s+[:]\s+", System.Text.RegularExpressions.RegexOptions.IgnoreCase) Then
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal & " - Missing.").ImageIndex = 6
        End If


        ' A summary line counts the item as uncompleted and puts the line itself into column 1,
        ' with "files are incomplete." reworded.
        If eData.Contains(" files are incomplete.") = True Or eData.Contains("Files Missing or Damaged") = True Then
            Done_Uncompleted = Done_Uncompleted + 1
            With Par2ListView.Items(Par2ItemsNumber)
                .SubItems(1).Text = eData.Replace("files are incomplete.", "Files are ( incomplete / missing )")
                .ForeColor = Color.Red
            End With
            With Par2TreeView.Nodes(Par2ItemsNumber)
                .ForeColor = Color.Red
                .ImageIndex = 13
            End With
            eDataOK = False
            Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
        End If
        ' When Par2fileExists is False, every handled line rewrites column 1 to "File not found!",
        ' and the success branch is never reached.
        If Par2fileExists = True Then
            If eData.Contains("All files are complete.") = True Or eData.Contains("All Files Complete") Then
                Done_Completed = Done_Completed + 1
                With Par2ListView.Items(Par2ItemsNumber)
                    .SubItems(1).Text = "All files are correct."
                    .ForeColor = Color.Green
                End With
                With Par2TreeView.Nodes(Par2ItemsNumber)
                    .Nodes.Add("All files are correct.").ImageIndex = 12
                    .ForeColor = Color.Green
                    .ImageIndex = 12
                End With
                eDataOK = True
                Par2ListView.Items(Par2ItemsNumber).ImageIndex = 12
                ' Column 5 is marked "OK" only on the success summary.
                Par2ListView.Items(Par2ItemsNumber).SubItems(5).Text = "OK"
            End If
        Else
            With Par2ListView.Items(Par2ItemsNumber)
                .SubItems(1).Text = "File not found!"
            End With
        End If

        Par2TreeView.Refresh()
        ' With auto-scroll on, the item's node is expanded and its last child scrolled into view,
        ' which follows the newest result.
        If MainExpandScrollDetails = True Then
            Par2TreeView.Nodes(Par2ItemsNumber).Expand()
            If Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Count > 0 Then
                Par2TreeView.Nodes(Par2ItemsNumber).Nodes(Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Count - 1).EnsureVisible()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets all per-item parsing and join state. The output handler only ever adds to its
    ''' counters, so this must run before each new item or the totals would mix. AdditionalFilesNode
    ''' is set to -1 rather than 0, so that no node index is in effect.
    ''' </summary>
    Friend Sub ClearAllControls()
        OperationSkipped = False
        ListBoxArchives.Items.Clear()
        ListBoxArchivesSmartExtractions.Items.Clear()
        ListBoxPar2.Items.Clear()
        ListBoxPar2Vol.Items.Clear()
        ListBoxSplitted.Items.Clear()
        ZipListBox.Items.Clear()
        mergedfiles = ""
        joinList.Items.Clear()
        splitedFilesList.Items.Clear()
        eData = ""
        eDataPar2 = ""
        eDataSlice = ""
        eDataSlicePar2 = ""
        eDataFinal = ""
        eDataInputSliceCount = ""
        eDataTotalFiles = ""
        eDataTotalRecoveryBlocksAvailable = ""
        eDataTotalCompletedFiles = 0
        eDataTotalUncompletedFiles = 0
        eDataTotalMisnamedFiles = 0
        eDataTotalMissingFiles = 0
        eDataTotalRepaired = 0
        eDataSliceProgress = ""
        eDataSliceProgressTotal = 0
        eDataTotalBlocksNeeded = ""
        InputFileSlicelost = 0
        eDataTryToRepair = False
        eDataInvalidPar2 = False
        ExceedPars = False
        ArchivesType = ""
        TotalEntriesCount = 0
        IsThereIsSplittedFiles = False
        eData_SFV_MD5_ProgressFiles = 0
        PAR2RecoveryFilesCount = 0
        AdditionalFilesNode = -1
        AdditionalFilesCount = 0
        AdditionalFilesBlocks = 0
        IsAdditionalFilesFound = False
        AdditionalFilesList.Clear()
        SplitedBlocks = 0
        SplitedName = ""
        eDataOK = False
        VerifyRepair = False
    End Sub

    ''' <summary>
    ''' Switches the form's progress bar between marquee and continuous styles according to
    ''' IsMarquee. The taskbar progress state is changed only when EnableTaskBar is True, and any
    ''' error is ignored.
    ''' </summary>
    Sub ProgressBar_InvokeMethod()
        On Error Resume Next
        If EnableTaskBar = True Then
            If IsMarquee = True Then
                SetProgressBarTask(Me.Handle, ThumbnailProgressState.Indeterminate) 'Marquee
                ProgressBar_Progress.Style = ProgressBarStyle.Marquee
            Else
                ProgressBar_Progress.Style = ProgressBarStyle.Continuous
                SetProgressBarTask(Me.Handle, ThumbnailProgressState.Normal)
            End If
        Else
            If IsMarquee = True Then
                ProgressBar_Progress.Style = ProgressBarStyle.Marquee
            Else
                ProgressBar_Progress.Style = ProgressBarStyle.Continuous
            End If
        End If
    End Sub


    ''' <summary>
    ''' Checks whether a set with this base name is already listed. ListBox.FindString is a
    ''' case-insensitive prefix search, so "movie" finds "Movie.001" through the added dot. An empty
    ''' search string returns False.
    ''' </summary>
    Private Function FindMySpecificString_SplitedFiles(ByVal searchString As String, ByVal lbox As ListBox) As Boolean
        Dim found As Boolean = False
        Dim index As Integer
        If searchString = String.Empty Then
            Return found
        End If
        index = lbox.FindString(searchString & ".")
        If index <> -1 Then
            found = True
        Else
            found = False
        End If
        Return found
    End Function

    Private Sub JoinFilesProcess()


        file_joined = False
        Dim i As Integer

        ' The first pass builds one entry per split set. For example, with "movie.000" and
        ' "movie.001" both listed, the second is rejected because "movie." is already present.
        For i = 0 To ListBoxArchives.Items.Count - 1
            If FindMySpecificString_SplitedFiles(Path.GetFileNameWithoutExtension(ListBoxArchives.Items(i).ToString), splitedFilesList) = False Then
                If Regex.IsMatch(ListBoxArchives.Items(i).ToString, "(.000|.001)$", RegexOptions.IgnoreCase) Then
                    splitedFilesList.Items.Add(ListBoxArchives.Items(i).ToString)
                End If
            End If
        Next

        For i = 0 To splitedFilesList.Items.Count - 1

            join_result = ""
            join_error = ""
            mergedfiles = ""
            joinList.Items.Clear()

            Dim f As String = splitedFilesList.Items(i).ToString
            ' The list entries hold bare names, so the folder is taken from the item's path in
            ' column 2.
            Dim SplittedFile As String = Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text) & "\" & f

            Dim FolderPath As String = Path.GetDirectoryName(SplittedFile)
            ' Only the top level of that folder is searched, so parts in subfolders are never
            ' joined.
            Dim FilesCollection As System.Collections.ObjectModel.ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(FolderPath, FileIO.SearchOption.SearchTopLevelOnly, "*.*")

            For Each fname As String In FilesCollection.OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase)
                ' Parts are top-level files with the same base name, ignoring case, and a numeric
                ' extension; they are joined in name order, which GetFiles does not give everywhere.
                If Path.GetFileNameWithoutExtension(fname).ToLower = Path.GetFileNameWithoutExtension(f).ToLower Then
                    ' Only names with a purely numeric last extension are accepted. For example,
                    ' "movie.avi.001", "movie.avi.002" and "movie.avi.003" all share the base
                    ' "movie.avi" and are joined in that order, while "movie.avi.sfv" is not.
                    If Regex.IsMatch(fname, "(\.\d+)$", RegexOptions.IgnoreCase) Then
                        joinList.Items.Add(fname)
                    End If
                End If
            Next

            ' A set with no parts on disk is passed over without any message.
            If joinList.Items.Count = 0 Then
            Else

                ProgressBar_Progress.Value = 0
                ' Each part is worth 1024 steps, so four parts give a Maximum of 4096.
                ProgressBar_Progress.Maximum = joinList.Items.Count * 1024


                ' In Auto mode the set name must contain one of the pipe-separated strings,
                ' trimmed and compared without case. For example, "show | film" matches
                ' "My.Show.Part". When no strings are configured, Exit Sub leaves the whole
                ' routine, so no later set is joined and no completion is reported.
                If JoinSplitedFiles.JoinType = JoinSplitedFiles.JoinSetting.Auto Then
                    Dim IsAutoStringFound As Boolean = False
                    If JoinSplitedFiles.AutoContains = "" Then
                        Exit Sub
                    Else
                        Dim i4Auto As Integer

                        ' Only the current split set's name is matched against the strings.
                        For i4Auto = i To i
                            Dim SplitedFilesname As String = Path.GetFileNameWithoutExtension(splitedFilesList.Items(i4Auto).ToString)
                            For Each AtoString As String In JoinSplitedFiles.AutoContains.Split("|"c)
                                AtoString = AtoString.Trim
                                If SplitedFilesname.ToLower.Contains(AtoString.ToLower) Then
                                    IsAutoStringFound = True
                                    Exit For
                                End If
                            Next
                        Next
                        If IsAutoStringFound = False Then
                            join_result = "Joining files was skipped: Auto join matches no strings."
                            Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewJoiningEachFileUpdateResult))
                            Continue For
                        End If
                    End If
                End If

                ' file_joined makes sure the "Joining Files..." header node and the bar reset
                ' happen only for the first set actually joined in a run.
                If file_joined = False Then
                    ProgressBar_Progress.Value = 0
                    ProgressBar_Progress.Maximum = joinList.Items.Count * 1024
                    SetProgressBarTask(Me.Handle, ThumbnailProgressState.Normal)

                    Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewJoining))
                    Label_Status.Text = "Joining Files..."
                End If
                file_joined = True


                Dim splitedfile As String = splitedFilesList.Items(i).ToString
                ' The output goes to the item's folder unless another location is chosen. A chosen
                ' folder that does not exist falls back to the item's folder without any message.
                Dim outputdir As String = Path.GetDirectoryName(Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text)
                If JoinSplitedFiles.SameLocation = False Then
                    If Directory.Exists(JoinSplitedFiles.AnotherLocationPath) Then
                        outputdir = JoinSplitedFiles.AnotherLocationPath
                    End If
                End If

                ' The output name is the set name minus its numeric extension, so "movie.avi.001"
                ' becomes "movie.avi".
                Dim outputname As String = Path.GetFileNameWithoutExtension(splitedfile)


                mergedfiles = outputdir & "\" & outputname


                ' An existing output file is handled by the JoinOverwrite setting: Skip records a
                ' result and moves on, Rename picks a free name, and Overwrite removes the old
                ' file.
                If File.Exists(mergedfiles) Then

                    If JoinSplitedFiles.JoinOverwrite = JoinSplitedFiles.JoinMethod.Skip Then
                        join_result = "Joining files was skipped: file already exists."
                        Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewJoiningEachFileUpdateResult))
                        Continue For
                    ElseIf JoinSplitedFiles.JoinOverwrite = JoinSplitedFiles.JoinMethod.Rename Then
                        Dim suffixNumber As Integer = 1
                        Dim newtargetfile As String = mergedfiles
                        ' Each candidate name is built from the original name. For example, if
                        ' "movie.avi" is taken, the loop tries "movie_(1).avi", then
                        ' "movie_(2).avi", and so on until a name is free.
                        Do Until File.Exists(newtargetfile) = False
                            newtargetfile = outputdir & "\" & Path.GetFileNameWithoutExtension(mergedfiles) & "_(" & suffixNumber & ")" & Path.GetExtension(mergedfiles)
                            suffixNumber = suffixNumber + 1
                        Loop
                        mergedfiles = newtargetfile
                    ElseIf JoinSplitedFiles.JoinOverwrite = JoinSplitedFiles.JoinMethod.Overwrite Then
                        ' Depending on DeletePermanently, the old file goes to the Recycle Bin or
                        ' is deleted outright.
                        If DeletePermanently = False Then
                            My.Computer.FileSystem.DeleteFile(mergedfiles, FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                        Else
                            System.IO.File.Delete(mergedfiles)
                        End If
                    End If
                End If


                ' The node shows the final output name, including any rename suffix, so
                ' mergedfiles must be settled before this call.
                Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewJoiningEachFile))
                JoinProcess(mergedfiles)
                ' DeleteSplitedFilesAfterJoining is called only when JoinProcess left join_error
                ' empty.
                If join_error = "" Then
                    DeleteSplitedFilesAfterJoining()
                End If
            End If
        Next
        ' Nothing is reported when no split set was found.
        If splitedFilesList.Items.Count > 0 Then
            ' join_result and join_error are reset for each set, so a skip or a join error in the
            ' last set suppresses the completion message.
            If join_result = "" And join_error = "" Then
                ProgressBar_Progress.Value = ProgressBar_Progress.Maximum
                SetProgressBarTask(Me.Handle, ThumbnailProgressState.Normal)
                Label_Percent.Text = "100%"
                Me.Text = Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") & " " & Label_Percent.Text & " Joining - " & MeText
                Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewJoiningComplete))
                Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Join Complete."
                Label_Status.Text = "Join Complete."
            End If
        End If

    End Sub

    ''' <summary>
    ''' Concatenates every file in joinList, in list order, into outputfile. Each part is opened
    ''' with FileShare.None, so a part in use elsewhere makes the open fail and sends control to the
    ''' Catch.
    ''' </summary>
    Private Sub JoinProcess(ByVal outputfile As String)

        Dim sourcefile As FileStream
        Dim i As Integer


        Try
            ' FileMode.Create truncates any file already at this path. This matters for the Skip
            ' and Rename cases only in that they have already moved away from an existing name.
            Using ofile As FileStream = New FileStream(outputfile, FileMode.Create, FileAccess.Write, FileShare.None)
                For i = 0 To joinList.Items.Count - 1
                    'Write bytes of each archive
                    sourcefile = New FileStream(joinList.Items(i).ToString, FileMode.Open, FileAccess.Read, FileShare.None)
                    Try
                        ' The whole part is streamed onto the end of the output before the next
                        ' part is opened.
                        sourcefile.CopyTo(ofile)
                        ' Progress is set after part i is written, so with 4 parts (Maximum 4096)
                        ' the first pass shows 1024, or 25%, and the last 4096, or 100%.
                        ProgressBar_Progress.Value = (i + 1) * 1024
                        SetProgressBarTask(Me.Handle, ThumbnailProgressState.Normal)

                    Finally

                        If sourcefile IsNot Nothing Then
                            sourcefile.Dispose()
                        End If
                    End Try
                    'Just to be more user-friendly, I'll show the user the progress percentage:
                    Label_Percent.Text = Format(ProgressBar_Progress.Value / ProgressBar_Progress.Maximum, "#0%")
                    ' The title shows the join percent, for example "50%" after two of four parts.
                    Me.Text = Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") & " " & Label_Percent.Text & " Joining - " & MeText
                Next

            End Using
        Catch ex As Exception
            ' On failure the partly written output is removed; the error text keeps the parts
            ' from being deleted.
            If File.Exists(outputfile) Then File.Delete(outputfile)
            ' join_error stops the completion message and the deletion of parts in
            ' JoinFilesProcess. The bar is then filled so that it does not stay partway.
            join_error = ex.Message
            Par2TreeView.Invoke(New MethodInvoker(AddressOf TreeViewJoiningError))
            Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Join Error!"
            ProgressBar_Progress.Value = ProgressBar_Progress.Maximum
        End Try
    End Sub

    ''' <summary>
    ''' Adds the single header node (icon 8) that starts the join section under the current item,
    ''' and sets the item's status text to joining.
    ''' </summary>
    Friend Sub TreeViewJoining()
        Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Joining Files..."
        Label_Status.Text = "Joining Files..."
        Dim joinNode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Joining Files...  ( Splited-Files )")
        joinNode.ImageIndex = 8
        If MainExpandScrollDetails = True Then
            joinNode.EnsureVisible()
        End If
    End Sub

    ''' <summary>
    ''' Adds one node (icon 7) per output file, named after the current value of mergedfiles.
    ''' </summary>
    Friend Sub TreeViewJoiningEachFile()
        Dim joinNode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(Path.GetFileName(mergedfiles))
        joinNode.ImageIndex = 7
        If MainExpandScrollDetails = True Then
            joinNode.EnsureVisible()
        End If
    End Sub

    ''' <summary>
    ''' Adds the closing node (icon 8) for the join section and sets both status texts to "Join
    ''' Complete.".
    ''' </summary>
    Friend Sub TreeViewJoiningComplete()
        Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Join Complete."
        Label_Status.Text = "Join Complete."
        Dim joinNode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Join Complete.  ( Splited-Files )")
        joinNode.ImageIndex = 8
        If MainExpandScrollDetails = True Then
            joinNode.EnsureVisible()
        End If
    End Sub


End Class
