' Turns status lines of text into entries in a per-item tree view and list view, and keeps the
' running counters and flags that the final summary reads. Par2TreeViewDetails inspects the
' current text in eData once per call. Each recognised phrase adds child nodes under the tree node
' at index Par2ItemsNumber, and can also set the status text, colour and icon of the list item at
' that index. Counters and flags build up across calls, so the same item index must stay selected
' for every line of one run. Par2TreeViewEndDetails runs after those calls and writes a summary
' from the same shared state.
Imports System.IO
Imports System.Management
Imports System.Security.Permissions
Imports System.Text.RegularExpressions
Imports System.Drawing
Partial Public Class Par2MultiChecker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each phrase test below runs on its own, so one eData line can trigger several blocks. The
    ''' exception is the status chains, where only the first branch that matches runs.
    ''' Par2ItemsNumber must be a valid index into both Par2ListView.Items and Par2TreeView.Nodes.
    ''' </summary>
    Friend Sub Par2TreeViewDetails()
        '############################################################################################################
        ' Add additional files found to TreeView - parser by code
        '############################################################################################################
        If eData.Contains("additional file :") Then
            IsAdditionalFilesFound = True
        End If

        If IsAdditionalFilesFound Then
            ' The pattern needs two whitespace-separated numbers followed by " : ". Only lines
            ' shaped like "   0   12 : "name"" are treated as additional-file entries.
            Dim AdditionalMatch As Match = Regex.Match(eData, "\s+\d+\s+\d+\s+[:]\s+")
            If AdditionalMatch.Success Then
                ' The lookbehind takes everything after the colon to the end of the line, then
                ' removes the quotes. For the sample line this gives the bare name.
                Dim AdditionalFileName As String = Regex.Match(eData, "(?<=\s+\d+\s+\d+\s+[:]\s+).+(?=$)").Value.Replace(ControlChars.Quote, "")
                ' The first left-to-right match of digits followed by a colon is the second
                ' number. In "   0   12 : x", "0" cannot match because a digit follows it, not a
                ' colon, so "12 : " matches and cleans to 12.
                Dim FileBlocks As Integer = CInt(Regex.Match(eData, "\d+\s+[:]\s+").Value.Replace(":", "").Replace(" ", ""))

                AdditionalFilesCount += 1
                AdditionalFilesBlocks += FileBlocks
                AdditionalFilesList.Add(AdditionalFileName)

                ' The first additional file creates the group node and remembers its index in
                ' AdditionalFilesNode. Later files are added under that stored index.
                If AdditionalFilesCount <= 1 Then
                    Dim AdditionalFiles As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Additional Files")
                    AdditionalFiles.ImageIndex = 7
                    ' The stored index assumes no earlier sibling of this group is removed while
                    ' the run continues.
                    AdditionalFilesNode = AdditionalFiles.Index
                    Dim tvAdditionalFiles As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes(AdditionalFilesNode).Nodes.Add(AdditionalFileName & "  - Contains ( " & FileBlocks & " ) Blocks.")
                    tvAdditionalFiles.ImageIndex = 5
                    tvAdditionalFiles.EnsureVisible()
                ElseIf AdditionalFilesCount > 1 Then
                    Dim tvAdditionalFiles As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes(AdditionalFilesNode).Nodes.Add(AdditionalFileName & "  - Contains ( " & FileBlocks & " ) Blocks.")
                    tvAdditionalFiles.ImageIndex = 5
                    tvAdditionalFiles.EnsureVisible()
                    ' The group header only gets its totals from the second file on. With a single
                    ' additional file it still reads plain "Additional Files". Example: with files
                    ' of 12 and 8 blocks it reads "( 2 Files - 20 Blocks )".
                    Par2TreeView.Nodes(Par2ItemsNumber).Nodes(AdditionalFilesNode).Text = "Additional Files - ( " & AdditionalFilesCount & " Files - " & AdditionalFilesBlocks & " Blocks )"
                End If
            End If
        End If


        '############################################################################################################
        ' Show Invalid Par2 files in treeview 
        '############################################################################################################
        If eData.Contains("valid file is not found") Then
            With Par2ListView.Items(Par2ItemsNumber)
                .SubItems(1).Text = "Invalid PAR2 file!"
                .ForeColor = Color.Red
            End With
            With Par2TreeView.Nodes(Par2ItemsNumber)
                .ImageIndex = 13
                .Nodes.Add("Invalid PAR2 file!").ImageIndex = 13
                .ForeColor = Color.Red
            End With
            eDataOK = False
            Done_Corrupted += 1
            Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
        End If


        ' These joined with Or mean that any one of the four missing-packet phrases counts the
        ' item as a corrupted recovery file.
        If eData.Contains("missing file packet") Or eData.Contains("missing main packet") Or eData.Contains("missing checksum packet") Or eData.Contains("Some packets are missing") Then
            With Par2ListView.Items(Par2ItemsNumber)
                .SubItems(1).Text = "Corrupted PAR2 file!"
                .ForeColor = Color.Red
            End With
            With Par2TreeView.Nodes(Par2ItemsNumber)
                .ImageIndex = 13
                .Nodes.Add("Corrupted PAR2 file!").ImageIndex = 13
                .ForeColor = Color.Red
            End With
            eDataOK = False
            Done_Corrupted += 1
            Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
        End If

        If eData.Contains("PAR filename is too long") Then
            With Par2ListView.Items(Par2ItemsNumber)
                .SubItems(1).Text = "PAR2 filename is too long!"
                .ForeColor = Color.Red
            End With
            With Par2TreeView.Nodes(Par2ItemsNumber)
                .ImageIndex = 13
                .Nodes.Add("PAR2 filename is too long!").ImageIndex = 13
                .ForeColor = Color.Red
            End With
            eDataOK = False
            Done_Corrupted += 1
            Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
        End If

        '############################################################################################################
        ' Parsing blocks statues details - parser by code
        '############################################################################################################
        If Regex.IsMatch(eData.Replace(ControlChars.Quote, ""), "(Complete)\s+[:]\s+", RegexOptions.IgnoreCase) AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) = False Then
            ' eDataSlice text such as "7 of 10" is shown as "7 / 10".
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal & " - Complete" & " - ( " & eDataSlice.Replace(" of ", " / ") & " ) Blocks.").ImageIndex = 4
        ElseIf Regex.IsMatch(eData.Replace(ControlChars.Quote, ""), "(Broken)\s+[:]\s+", RegexOptions.IgnoreCase) AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) = False Then
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal & " - Incomplete" & " - ( " & eDataSlice.Replace(" of ", " / ") & " ) Blocks available.").ImageIndex = 5
        ElseIf Regex.IsMatch(eData.Replace(ControlChars.Quote, ""), "(Damaged)\s+[:]\s+", RegexOptions.IgnoreCase) AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) = False Then
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal & " - Incomplete" & " - ( " & eDataSlice.Replace(" of ", " / ") & " ) Blocks available.").ImageIndex = 5
        ElseIf Regex.IsMatch(eData.Replace(ControlChars.Quote, ""), "(Misnamed)\s+[:]\s+", RegexOptions.IgnoreCase) AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) = False Then
            ' Misnamed entries are nested under the last top-level child rather than added beside
            ' it, so the entry that came just before becomes their parent.
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes(Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Count - 1).Nodes.Add(eDataFinal & " - Misnamed" & " - ( " & eDataSlice.Replace(" of ", " / ") & " ) Blocks.").ImageIndex = 5
        ElseIf Regex.IsMatch(eData.Replace(ControlChars.Quote, ""), "(Missing)\s+[:]\s+", RegexOptions.IgnoreCase) AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) = False Then
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal & " - Missing" & " - ( " & eDataSlice.Replace(" of ", " / ") & " ) Blocks.").ImageIndex = 6
        ElseIf Regex.IsMatch(eData.Replace(ControlChars.Quote, ""), "(Good)\s+[:]\s+", RegexOptions.IgnoreCase) AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) = False Then
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal & " - Good.").ImageIndex = 1
        ElseIf Regex.IsMatch(eData.Replace(ControlChars.Quote, ""), "(Good)\s+[:]\s+", RegexOptions.IgnoreCase) AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) Then
            PAR2RecoveryFilesCount += 1
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes(0).Nodes.Add(eDataFinal & " - Good" & " - Contains " & eDataSlicePar2 & " recovery data blocks.").ImageIndex = 1
        ElseIf Regex.IsMatch(eData.Replace(ControlChars.Quote, ""), "(Useless)\s+[:]\s+", RegexOptions.IgnoreCase) AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) Then
            PAR2RecoveryFilesCount += 1
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes(0).Nodes.Add(eDataFinal & " - Useless" & " - Contains " & eDataSlicePar2 & " recovery data blocks.").ImageIndex = 1
        ElseIf Regex.IsMatch(eData.Replace(ControlChars.Quote, ""), "(Broken)\s+[:]\s+", RegexOptions.IgnoreCase) AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) Then
            ' When ExceedPars is set, broken and damaged recovery files are neither listed nor
            ' counted. Good and useless ones are still listed and counted.
            If ExceedPars = False Then
                PAR2RecoveryFilesCount += 1
                Par2TreeView.Nodes(Par2ItemsNumber).Nodes(0).Nodes.Add(eDataFinal & " - Broken" & " - Contains " & eDataSlicePar2 & " recovery data blocks.").ImageIndex = 2
            End If
        ElseIf Regex.IsMatch(eData.Replace(ControlChars.Quote, ""), "(Damaged)\s+[:]\s+", RegexOptions.IgnoreCase) AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) Then
            If ExceedPars = False Then
                PAR2RecoveryFilesCount += 1
                Par2TreeView.Nodes(Par2ItemsNumber).Nodes(0).Nodes.Add(eDataFinal & " - Damaged" & " - Contains " & eDataSlicePar2 & " recovery data blocks.").ImageIndex = 2
            End If
        End If

        '############################################################################################################
        ' Real PAR2 recovery files count
        '############################################################################################################
        Par2TreeView.Nodes(Par2ItemsNumber).Nodes(0).Text = "PAR2 Recovery Files - ( " & PAR2RecoveryFilesCount & " Files - " & eDataTotalRecoveryBlocksAvailable & " Blocks )"

        '############################################################################################################
        ' Splitted files detection - parser by code
        '############################################################################################################
        Dim InputFileSlice As Match = Regex.Match(eData, "\bInput File Slice found\b\s+[:]\s+|\bInput File Slice found\b[:]\s+", RegexOptions.IgnoreCase)
        If Regex.IsMatch(eData.Replace(ControlChars.Quote, ""), "(Found)\s+[:]\s+", RegexOptions.IgnoreCase) AndAlso eData.Contains("Input File Slice found :") = False AndAlso InputFileSlice.Success = False Then
            ' eDataSlice must contain "of". For "3 of 10", "of" becomes "," and the spaces are
            ' removed, giving "3,10". Part (1) gives FullSlice 10 and part (0) adds 3 to
            ' SplitedBlocks. Val turns text that is not numeric into 0.
            Dim FullSlice As Integer = CInt(Val(eDataSlice.Replace("of", ",").Replace(" ", "").Split(","c)(1)))
            SplitedBlocks = CInt(SplitedBlocks + Val(eDataSlice.Replace("of", ",").Replace(" ", "").Split(","c)(0)))

            ' If the last top-level child reads "name - Missing - ...", that name becomes
            ' SplitedName. Otherwise the name from an earlier piece is kept.
            Dim missingEntry As Match = Regex.Match(Par2TreeView.Nodes(Par2ItemsNumber).Nodes(Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Count - 1).Text, "^.+ - Missing -", RegexOptions.IgnoreCase)
            If missingEntry.Success Then
                SplitedName = missingEntry.Value.Replace(" - Missing -", "")
            End If
            IsThereIsSplittedFiles = True
            ListBoxSplitted.Items.Add(eDataFinal)

            ' Each found piece is nested under the last top-level child, which is the same node
            ' inspected just above.
            Dim SplitedNode As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes(Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Count - 1).Nodes.Add(eDataFinal & " - Found Splited" & " - ( " & eDataSlice.Replace(" of ", " / ") & " ) Blocks.")
            SplitedNode.ImageIndex = 4
            SplitedNode.EnsureVisible()
            ' Nodes(1) is overwritten with the running total. For pieces of 3 and 4 blocks out of
            ' 10 named "a.bin", it reads "a.bin - ( 7 / 10 Blocks )". A second child node must
            ' already exist.
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes(1).Text = SplitedName & " - ( " & SplitedBlocks & " / " & FullSlice & " Blocks )"
        End If

        If eData.Contains("Recovery Slice count : 1") Then
            SplitPar2Data = True
        End If

        ' Second status chain for .par2 entries whose text also contains "/" followed by two
        ' spaces. The tests are case-sensitive Contains checks tried in order, so a line with both
        ' "Complete" and "Missing" is labelled Complete. Each branch sets eDataInvalidPar2, which
        ' changes the blocks-needed text in the end summary.
        If eData.Contains("Complete") AndAlso eData.Contains("/  ") AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) Then
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal & " - Complete" & " - ( " & eDataSlice.Replace(" of ", " / ") & " ) Blocks.").ImageIndex = 19
            eDataInvalidPar2 = True
        ElseIf eData.Contains("Broken") AndAlso eData.Contains("/  ") AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) Then
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal & " - Damaged" & " - ( " & eDataSlice.Replace(" of ", " / ") & " ) Blocks.").ImageIndex = 20
            eDataInvalidPar2 = True
        ElseIf eData.Contains("Damaged") AndAlso eData.Contains("/  ") AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) Then
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal & " - Damaged" & " - ( " & eDataSlice.Replace(" of ", " / ") & " ) Blocks.").ImageIndex = 20
            eDataInvalidPar2 = True
        ElseIf eData.Contains("Missing") AndAlso eData.Contains("/  ") AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) Then
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal & " - Missing" & " - ( " & eDataSlice.Replace(" of ", " / ") & " ) Blocks.").ImageIndex = 21
            eDataInvalidPar2 = True
        ElseIf eData.Contains("Misnamed") AndAlso eData.Contains("/  ") AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) Then
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal & " - Misnamed" & " - ( " & eDataSlice.Replace(" of ", " / ") & " ) Blocks.").ImageIndex = 20
            eDataInvalidPar2 = True
        End If

        '############################################################################################################
        ' ReadyToRepair - parser by code
        '############################################################################################################
        If eData.Contains("Ready to repair") AndAlso VerifyOnly = False Then
            ReadyToRepair = True
            Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Repairing..."
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("------------------------------------------------------------------------------------------------------------------------------------------------------").ImageIndex = 8
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Repairing...").ImageIndex = 11
            ' The window title is built from the progress label with "Progress " removed and
            ' colons turned into dashes. For example "Progress 2:5" becomes "2-5", followed by the
            ' percent label, " Repairing - " and MeText.
            Text = Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") & " " & Label_Percent.Text & " Repairing - " & MeText
        ElseIf eData.Contains("Ready to repair") AndAlso VerifyOnly = True Then
            ReadyToRepair = False
            With Par2ListView.Items(Par2ItemsNumber)
                .SubItems(1).Text = "Ready to Repair Files..."
                .ForeColor = Color.Red
                .ImageIndex = 13
            End With
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("------------------------------------------------------------------------------------------------------------------------------------------------------").ImageIndex = 8
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Ready to Repair Files...").ImageIndex = 11
            Par2TreeView.Nodes(Par2ItemsNumber).ForeColor = Color.Red
            Par2TreeView.Nodes(Par2ItemsNumber).ImageIndex = 13
            ' Only the verify-only case counts toward Done_Uncompleted. The repair case is counted
            ' later, when the repair result arrives.
            Done_Uncompleted += 1
            eDataOK = False
        End If


        If eData.Contains("Try to repair partially") AndAlso VerifyOnly = False Then
            ReadyToRepair = True
            Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Try to Repair Partially..."
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("------------------------------------------------------------------------------------------------------------------------------------------------------").ImageIndex = 8
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Try to Repair Partially").ImageIndex = 11
            ' eDataTryToRepair makes the later "Repair end." line report the item as still needing
            ' blocks instead of complete.
            eDataTryToRepair = True
            Text = Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") & " " & Label_Percent.Text & " Repairing - " & MeText
        ElseIf eData.Contains("Try to repair partially") AndAlso VerifyOnly = True Then
            ReadyToRepair = False
            Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Ready to Repair Partially..."
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("------------------------------------------------------------------------------------------------------------------------------------------------------").ImageIndex = 8
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Ready to Repair Partially...").ImageIndex = 11
            ' The verify-only partial case clears eDataOK but does not add to Done_Uncompleted or
            ' change colours, unlike the full ready-to-repair case above.
            eDataTryToRepair = False
            eDataOK = False
        End If

        '############################################################################################################
        ' Repaired files detection and Repair result statues - parser by code
        '############################################################################################################
        If Use2Process = False Then
            ' Repaired and restored lines both add one to eDataTotalRepaired and
            ' eDataTotalCompletedFiles. The icon is 4 for data files and 19 for .par2 files.
            ' "Repaired : " is removed from eDataFinal before it is shown.
            If eData.Contains("Repaired : ") AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) = False Then
                Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal.Replace("Repaired : ", "") & " - Repaired.").ImageIndex = 4
                eDataTotalRepaired += 1
                eDataTotalCompletedFiles += 1
            ElseIf eData.Contains("Repaired : ") AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) Then
                Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal.Replace("Repaired : ", "") & " - Repaired.").ImageIndex = 19
                eDataTotalRepaired += 1
                eDataTotalCompletedFiles += 1
            End If

            If eData.Contains("Restored : ") AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) = False Then
                Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal.Replace("Restored : ", "") & " - Restored.").ImageIndex = 4
                eDataTotalRepaired += 1
                eDataTotalCompletedFiles += 1
            ElseIf eData.Contains("Restored : ") AndAlso eData.ToLower.EndsWith(".par2" & ControlChars.Quote) Then
                Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add(eDataFinal.Replace("Restored : ", "") & " - Restored.").ImageIndex = 19
                eDataTotalRepaired += 1
                eDataTotalCompletedFiles += 1
            End If

            If eData.Contains("Repair end.") Then
                ' A full repair finishing counts as success for both Done_Completed and
                ' Done_Repaired.
                If eDataTryToRepair = False Then
                    With Par2ListView.Items(Par2ItemsNumber)
                        .SubItems(1).Text = "Repair complete."
                        .ForeColor = Color.Green
                    End With
                    With Par2TreeView.Nodes(Par2ItemsNumber)
                        .Nodes.Add("Repair complete.").ImageIndex = 11
                        .ForeColor = Color.Green
                        .ImageIndex = 12
                    End With
                    eDataOK = True
                    ' These three totals are zeroed so the end summary shows nothing outstanding
                    ' once the repair has succeeded.
                    eDataTotalMisnamedFiles = 0
                    eDataTotalMissingFiles = 0
                    eDataTotalUncompletedFiles = 0
                    Done_Completed += 1
                    Done_Repaired += 1
                    Par2ListView.Items(Par2ItemsNumber).ImageIndex = 12
                    Par2ListView.Items(Par2ItemsNumber).SubItems(5).Text = "OK"
                Else
                    With Par2ListView.Items(Par2ItemsNumber)
                        .SubItems(1).Text = "Need ( " & eDataTotalBlocksNeeded & " ) Blocks."
                        .ForeColor = Color.Red
                    End With
                    With Par2TreeView.Nodes(Par2ItemsNumber)
                        .Nodes.Add("Repair Complete.").ImageIndex = 11
                        .ForeColor = Color.Red
                        .ImageIndex = 13
                    End With
                    eDataOK = False
                    Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
                End If
            End If

            '############################################################################################################
            ' Not Enogth Space on the disk
            '############################################################################################################
            If eData.Contains("There is not enough space on the disk.") Then
                Done_Uncompleted += 1
                ' The stored text must stay identical to the literal compared in
                ' Par2TreeViewEndDetails. That comparison is what suppresses the blocks-needed
                ' line for this case.
                eDataNotEnoughSpace = ("There is not enough space on the disk.")
                With Par2ListView.Items(Par2ItemsNumber)
                    .SubItems(1).Text = "There is not enough space on the disk."
                    .ForeColor = Color.Red
                End With
                With Par2TreeView.Nodes(Par2ItemsNumber)
                    .Nodes.Add("There is not enough space on the disk.").ImageIndex = 13
                    .ForeColor = Color.Red
                    .ImageIndex = 13
                End With
                eDataOK = False
                Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
            End If
            If eData.Contains("cannot create work file ") Then
                eDataOK = False
                ' Keeps the rest of the line after the phrase. The status display is not changed
                ' here, only eDataOK.
                eDataNotEnoughSpaceToCreate = eData.Replace("cannot create work file ", "")
            End If
        End If

        '############################################################################################################
        ' Show Need more blocks / slices 
        '############################################################################################################
        If eData.Contains("more slice.") Or eData.Contains("more slices") Then
            Done_Uncompleted += 1
            With Par2ListView.Items(Par2ItemsNumber)
                .SubItems(1).Text = "Need ( " & eDataTotalBlocksNeeded & " ) Blocks."
                .ForeColor = Color.Red
            End With
            With Par2TreeView.Nodes(Par2ItemsNumber)
                .ForeColor = Color.Red
                .ImageIndex = 13
            End With
            eDataOK = False
            Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
        ElseIf eDataInvalidPar2 AndAlso eData.Contains("more slice.") Then
            Done_Uncompleted += 1
            With Par2ListView.Items(Par2ItemsNumber)
                .SubItems(1).Text = "Need ( " & eDataTotalBlocksNeeded & " ) Blocks."
                .ForeColor = Color.Red
            End With
            With Par2TreeView.Nodes(Par2ItemsNumber)
                .ForeColor = Color.Red
                .ImageIndex = 13
            End With
            eDataOK = False
            Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
            ' Adds " - Invalid Data" after the blocks-needed status text.
            Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text & " - Invalid Data"
        End If

        '############################################################################################################
        ' Good files in the if current folder if exist to TreeView - parser by code
        '############################################################################################################
        If eData.Contains("No need to repair.") Or eData.Contains("All Files Complete") Then
            Done_Completed += 1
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
            Par2ListView.Items(Par2ItemsNumber).SubItems(5).Text = "OK"
        End If
        ' Redraws the tree after each processed line.
        Par2TreeView.Refresh()

        '############################################################################################################
        ' Detect last item in treeview and scroll to it.
        '############################################################################################################
        If MainExpandScrollDetails Then
            Par2TreeView.Nodes(Par2ItemsNumber).Expand()
            If Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Count > 0 Then
                If Par2TreeView.Nodes(Par2ItemsNumber).Nodes(Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Count - 1).Nodes.Count > 0 Then
                    With Par2TreeView.Nodes(Par2ItemsNumber).Nodes(Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Count - 1)
                        .Nodes(.Nodes.Count - 1).EnsureVisible()
                    End With
                Else
                    Par2TreeView.Nodes(Par2ItemsNumber).Nodes(Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Count - 1).EnsureVisible()
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the closing summary for the item at Par2ItemsNumber. It uses the totals and flags
    ''' that the Par2TreeViewDetails calls left behind, so it must run after them for the same item.
    ''' </summary>
    Friend Sub Par2TreeViewEndDetails()
        '############################################################################################################
        ' Show Aborted if user press Cancel
        '############################################################################################################
        If eDataIsAborted Then
            Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Cancelled."
            Par2ListView.Items(Par2ItemsNumber).ForeColor = Color.Red
            Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
            Par2TreeView.Nodes(Par2ItemsNumber).ImageIndex = 13
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Cancelled.").ImageIndex = 14
            Par2TreeView.Nodes(Par2ItemsNumber).ForeColor = Color.Red
        End If

        '############################################################################################################
        ' Detailed result - parser by code
        '############################################################################################################
        If Par2ListView.Items(Par2ItemsNumber).SubItems(2).Text.ToLower.EndsWith(".par2") Then
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("------------------------------------------------------------------------------------------------------------------------------------------------------").ImageIndex = 8
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Total files : " & eDataTotalFiles & " - Completed : " & eDataTotalCompletedFiles & " - Incomplete : " & eDataTotalUncompletedFiles & " - Misnamed : " & eDataTotalMisnamedFiles & " - Missing : " & eDataTotalMissingFiles & " - Repaired : " & eDataTotalRepaired).ImageIndex = 7
            ' The blocks-needed line appears only when the item failed for a reason other than
            ' lack of disk space. When eDataInvalidPar2 is set, it also notes that a .par2 data
            ' file needs repair.
            If eDataOK = False AndAlso eDataNotEnoughSpace <> ("There is not enough space on the disk.") Then
                If eDataInvalidPar2 = False Then
                    Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Total blocks needed : " & eDataTotalBlocksNeeded & "  -> ( Total lost : " & InputFileSlicelost & " )").ImageIndex = 7
                Else
                    Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Total blocks needed : " & eDataTotalBlocksNeeded & "  -> ( Total lost : " & InputFileSlicelost & " ) -> Contains (damaged\missing) par2 data file that needs to be repaired.").ImageIndex = 7
                End If
            ElseIf eDataNotEnoughSpace = ("There is not enough space on the disk.") Then

            End If
            ' Added for every .par2 item, whatever the outcome.
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Total recovery blocks available : " & eDataTotalRecoveryBlocksAvailable).ImageIndex = 7
        Else
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("------------------------------------------------------------------------------------------------------------------------------------------------------").ImageIndex = 8
            ' For items that are not .par2, the total comes from eDataInputSliceCount, and
            ' misnamed and repaired counts are not shown.
            Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("Total files : " & eDataInputSliceCount & " - Completed : " & eDataTotalCompletedFiles & " - Incomplete : " & eDataTotalUncompletedFiles & " - Missing : " & eDataTotalMissingFiles).ImageIndex = 7
        End If

        ' The closing separator is added in every case. Scrolling to it depends on the same
        ' MainExpandScrollDetails setting used for per-line scrolling.
        Dim closingSeparator As TreeNode = Par2TreeView.Nodes(Par2ItemsNumber).Nodes.Add("------------------------------------------------------------------------------------------------------------------------------------------------------")
        closingSeparator.ImageIndex = 8
        If MainExpandScrollDetails Then
            closingSeparator.EnsureVisible()
        End If
    End Sub

End Class
