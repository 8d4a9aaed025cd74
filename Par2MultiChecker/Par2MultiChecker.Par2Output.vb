' Handles each line that the par2 process writes while checking and then repairing one recovery
' set, always on the form's thread. Each line is parsed with regular expressions into shared
' fields, counters, the progress bar, the window title, two list boxes, and the list view row and
' tree node at index Par2ItemsNumber. The checking handler adds up slice counts to get an overall
' percentage. The repair handler tracks the current percentage and whether the repair is being
' verified. It then calls Par2TreeViewDetailsRepair, which turns outcome lines into child nodes,
' colours, icons and Done_ counters. The detail methods read eData and eDataFinal, so a handler
' must set both for the current line before it calls them.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.Win32
Imports System.Runtime.InteropServices.Marshal
Imports System.Management
Imports Par2MultiChecker.My

Partial Public Class Par2MultiChecker
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles one line of checking output. Par2ItemsNumber must already point at an existing list
    ''' view row and tree node, because a progress line writes to both.
    ''' </summary>
    Private Sub Par2OnOutputDataReceived(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        ' Mono is not safe for a control changed on another thread while the form paints, so
        ' each line is handled on the form's thread.
        If InvokeRequired Then Invoke(New DataReceivedEventHandler(AddressOf Par2OnOutputDataReceived), sender, e) : Return
        Try
            ' Empty lines are ignored, and once eDataIsAborted is set, no further line changes any
            ' state.
            If Not String.IsNullOrEmpty(e.Data) AndAlso Not eDataIsAborted Then

                ' Only the window title changes here; the status label and the list view row keep
                ' their checking text.
                If e.Data.Contains("Ready to repair") Then
                    ReadyToRepair = True
                    Text = Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") & " " & _
                     Label_Percent.Text & " " & "Repairing" & " - " & MeText
                End If

                ' eData is the shared copy of the line that Par2TreeViewDetails and the later
                ' steps read; e.Data stays the raw text.
                eData = EncodeDefaultStringToUTF8(e.Data)

                Try
                    If eDataIsAborted Then
                        Label_Status.Text = "Cancelling..."
                        Par2ProcessInfo.Kill()
                    End If
                Catch ignored As Exception
                End Try

                ' The first pattern matches the three-number prefix of recovery-file lines. The
                ' second matches the "done/ total" prefix of data-file lines, which need
                ' whitespace after the slash.
                eDataPar2 = "\s+\d+\s+\d+\s+\d+\s+(Missing|Broken|Misnamed|Complete|Good|Useless|Found|Damaged)\s+[:]\s+"
                eDataFiles = "\s+\d+\s+\d+[/]\s+\d+\s+(Missing|Broken|Misnamed|Complete|Found|Damaged)\s+[:]\s+"

                ' Quotes are removed first, and then either prefix is stripped wherever it occurs.
                ' For example, "  3  10/ 20 Complete : "a.rar"" becomes "a.rar". A line with
                ' neither prefix is kept whole.
                eDataFinal = Regex.Replace(eData.Replace("""", ""), eDataPar2 & "|" & eDataFiles, "", RegexOptions.IgnoreCase)

                Try
                    ' A trailing percentage such as "42%" marks a per-file progress line. The
                    ' overall figure is slices counted so far over the slice total, and "#0%"
                    ' multiplies by 100, so 50 of 200 shows "25%".
                    Dim rPercent As Match = Regex.Match(e.Data, "\d+[%]$", RegexOptions.IgnoreCase)
                    If rPercent.Success Then
                        Label_Percent.Text = "( Current: " & rPercent.Value & " )"
                        Dim overallPercent = Format(Val(eDataSliceProgressTotal) / Val(eDataInputSliceCount), "#0%")
                        Text = Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") & " " & _
                     overallPercent & " : " & rPercent.Value & " - " & MeText
                        ProgressBar_Progress.Maximum = 100
                        ProgressBar_Progress.Value = Val(rPercent.Value)
                        SetProgressBarTask(Handle, WinTaskbar.Controls.ThumbnailProgressState.Normal)
                    Else
                        ProgressBar_Progress.Maximum = Val(eDataInputSliceCount)
                        ProgressBar_Progress.Value = Val(eDataSliceProgressTotal)
                    End If
                Catch ignored As Exception
                End Try

                ' Builds eDataSlicePar2 as the line without quotes and without the status word and
                ' colon. When three numbers separated by whitespace appear, only that numeric run
                ' is kept, after the replace below is applied to it.
                eDataSlicePar2 = Regex.Replace(eData.Replace("""", ""), _
                   "(Missing|Broken|Misnamed|Complete|Good|Useless|Found|Damaged)\s+[:]\s+", "", RegexOptions.IgnoreCase)

                Dim SliceOf = Regex.Match(eDataSlicePar2, "\s+\d+\s+\d+\s+\d+")
                If SliceOf.Success Then
                    eDataSlicePar2 = Regex.Replace(SliceOf.Value, _
                        "\s+\d+\s+\d+\s+[^\d+]\s+", "", RegexOptions.IgnoreCase)
                End If

                ' Produces eDataSlice as "done of total": "10/ 20" has its whitespace removed to
                ' "10/20" and then reads "10 of 20". When no "n/ n" pair is found, the empty match
                ' value leaves eDataSlice empty.
                eDataSlice = Regex.Replace(eData.Replace("""", ""), _
                   "\s+\d+\s+[^\d+(/)\s+\d+]\s+(Missing|Broken|Misnamed|Complete|Found|Damaged)\s+[:]\s+", "", RegexOptions.IgnoreCase)

                Dim sOf = Regex.Match(eDataSlice, "\d+(/)\s+\d+")
                eDataSlice = Regex.Replace(sOf.Value, "\s+", "", RegexOptions.IgnoreCase)
                If sOf.Success Then
                    eDataSlice = eDataSlice.Replace("/", " of ")
                End If

                ' The matched label, colon and spaces are cut out, leaving the count as text. For
                ' example, "Input File Slice count : 200" leaves "200", which later lines use as
                ' the divisor for every percentage.
                Dim rInputFileSliceCount As Match = Regex.Match(e.Data, "\bInput File Slice count\b\s+[:]\s+|\bInput File Slice count\b[:]\s+", RegexOptions.IgnoreCase)
                If rInputFileSliceCount.Success Then
                    ExceedPars = True
                    eDataInputSliceCount = e.Data.Replace(rInputFileSliceCount.Value, "")
                    Label_Status.Text = "( ... / " & eDataInputSliceCount & " )"
                End If

                Dim rInputFilecount As Match = Regex.Match(e.Data, "\bInput File count\b\s+[:]\s+|\bInput File count\b[:]\s+", RegexOptions.IgnoreCase)
                If rInputFilecount.Success Then
                    eDataTotalFiles = e.Data.Replace(rInputFilecount.Value, "")
                End If

                Dim rInputFileSliceLost As Match = Regex.Match(e.Data, "\bInput File Slice lost\b\s+[:]\s+|\bInput File Slice lost\b[:]\s+", RegexOptions.IgnoreCase)
                If rInputFileSliceLost.Success Then
                    ' CInt throws on anything that is not a number, and the outer Catch then shows
                    ' the message box for this line.
                    InputFileSlicelost = CInt(e.Data.Replace(rInputFileSliceLost.Value, ""))
                End If

                ' This match and the counters below are case-sensitive, unlike the other patterns.
                ' Each matching line adds one to its counter.
                Dim rTotalCompletedFiles As Match = Regex.Match(e.Data, "\s+(Complete|Found)\s+[:]\s+")
                If rTotalCompletedFiles.Success Then
                    eDataTotalCompletedFiles += 1
                End If

                Dim rTotalUncompletedFiles As Match = Regex.Match(e.Data, "\s+(Broken|Damaged)\s+[:]\s+")
                ' Broken or damaged recovery files are not counted as incomplete data files.
                If rTotalUncompletedFiles.Success Then
                    If e.Data.ToLower.Replace("""", "").EndsWith(".par2") Then

                    Else
                        eDataTotalUncompletedFiles += 1
                    End If
                End If

                Dim rTotalMisnamedFiles As Match = Regex.Match(e.Data, "\s+(Misnamed)\s+[:]\s+")
                If rTotalMisnamedFiles.Success Then
                    eDataTotalMisnamedFiles += 1
                End If

                Dim rTotalMissingFiles As Match = Regex.Match(e.Data, "\s+(Missing)\s+[:]\s+")
                If rTotalMissingFiles.Success Then
                    eDataTotalMissingFiles += 1
                End If

                If e.Data.Contains("cannot create work file ") Then
                    eDataNotEnoughSpaceToCreate = e.Data.Replace("cannot create work file ", "")
                End If

                Dim rTotalRecovered As Match = Regex.Match(e.Data, "\bRecovery Slice avail\b\s+[:]\s+|\bRecovery Slice avail\b[:]\s+", RegexOptions.IgnoreCase)
                If rTotalRecovered.Success Then
                    eDataTotalRecoveryBlocksAvailable = e.Data.Replace(rTotalRecovered.Value, "")
                End If

                ' The count is taken by stripping the words around it, so "Need 5 more slices"
                ' leaves "5". The repair handler's detail method shows this value in the "Need ( n
                ' ) Blocks." text.
                If eData.Contains("more slice.") Or eData.Contains("more slices") Then
                    eDataTotalBlocksNeeded = e.Data.Replace("Need ", "").Replace(" more slice.", "").Replace(" more slices", "")
                End If

                ' A line still containing a colon had no recognised prefix removed, so only
                ' cleanly stripped recovery file names are listed.
                If eDataFinal.ToLower.EndsWith(".par2") AndAlso Not eDataFinal.Contains(":") Then
                    ListBoxPar2.Items.Add(eDataFinal)
                End If

                'SmartExtraction ListBoxArchives Add files to extract
                Dim statusMatch As Match = Regex.Match(e.Data, "\s+(Missing|Broken|Misnamed|Complete|Damaged)\s+[:]\s+", RegexOptions.IgnoreCase)
                ' Found, Good and Useless lines are not listed for extraction. statusMatch.Value keeps its
                ' surrounding spaces and colon, so entries look like " Missing : - name".
                If statusMatch.Success AndAlso Not eDataFinal.ToLower.EndsWith(".par2") Then
                    ListBoxArchives.Items.Add(eDataFinal)
                    ListBoxArchivesSmartExtractions.Items.Add(statusMatch.Value & " - " & eDataFinal)
                End If

                ' Isolates the number before the slash on data-file lines, so "  3  10/ 20
                ' Complete : a.rar" yields "10".
                eDataSliceProgress = Regex.Replace(eData.Replace("""", ""),
                   "\s+\d+\s+[^\d+(/)]\s+\d+\s+(Missing|Broken|Misnamed|Complete|Damaged)\s+[:]\s+", "", RegexOptions.IgnoreCase)

                Dim SliceProgressOf = Regex.Match(eDataSliceProgress, "\d+(/)")
                ' Clears the value when nothing matched, so a line without "n/" adds nothing to
                ' the running total below.
                eDataSliceProgress = Regex.Replace(SliceProgressOf.Value, "\s+", "", RegexOptions.IgnoreCase)
                If SliceProgressOf.Success Then
                    eDataSliceProgress = SliceProgressOf.Value.Replace("/", "")
                    ' The total grows by each file's done count. For example, with a slice total
                    ' of 200, lines reporting 50 and 30 give 80, shown as "Checking ( 40% )" and
                    ' "( 80 / 200 )".
                    eDataSliceProgressTotal += Val(eDataSliceProgress)

                    Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Checking" _
                            & " ( " & Format(Val(eDataSliceProgressTotal) / Val(eDataInputSliceCount), "#0%") & " )"
                    Par2ListView.Items(Par2ItemsNumber).EnsureVisible()

                    Label_Percent.Text = Format((Val(eDataSliceProgressTotal) / Val(eDataInputSliceCount)), "#0%")

                    ' The pause button reads "Resume" while the process is paused, so the status
                    ' text stays "Paused" instead of the counts.
                    If ToolButton_PauseResume.Text = "Resume" Then
                        Label_Status.Text = "Paused"
                    Else
                        Label_Status.Text = "( " & Val(eDataSliceProgressTotal) & " / " & Val(eDataInputSliceCount) & " )"
                    End If

                    Text = Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") & " " & Label_Percent.Text & " - " & MeText

                    SetProgressBarTask(Handle, WinTaskbar.Controls.ThumbnailProgressState.Normal)
                End If

                ' The handler already runs on the form's thread, so this Invoke runs
                ' Par2TreeViewDetails synchronously, after every field above has been updated for
                ' this line.
                Par2TreeView.Invoke(New MethodInvoker(AddressOf Par2TreeViewDetails))

                ' This is checked last so the pause text overrides any status or title written for
                ' this line.
                If ToolButton_PauseResume.Text = "Resume" Then
                    Label_Status.Text = "Paused"
                    Text = "Paused - " & MeText
                End If
            End If
        Catch ex As Exception
            ' Any failure on one line is shown and then swallowed, so the output stream keeps
            ' delivering later lines.
            MsgBox(ex.Message, CType(262144, MsgBoxStyle))
        End Try
    End Sub

    ''' <summary>
    ''' Handles one line of repair output. It keeps the same shared fields as the checking handler
    ''' current, so that Par2TreeViewDetailsRepair can read them.
    ''' </summary>
    Private Sub Par2OnOutputDataReceivedPar2ProcessRepair(ByVal sender As Object, ByVal e As DataReceivedEventArgs)
        Dim oldLabelStatus As String
        Dim oldParItemText As String
        ' Mono is not safe for a control changed on another thread while the form paints, so
        ' each line is handled on the form's thread.
        If InvokeRequired Then Invoke(New DataReceivedEventHandler(AddressOf Par2OnOutputDataReceivedPar2ProcessRepair), sender, e) : Return
        Try
            If Not String.IsNullOrEmpty(e.Data) AndAlso Not eDataIsAborted Then
                eData = EncodeDefaultStringToUTF8(e.Data)
                Try
                    If eDataIsAborted Then
                        Label_Status.Text = "Cancelling..."
                        Par2ProcessInfo.Kill()
                    End If
                Catch ignored As Exception
                End Try

                eDataPar2 = "\s+\d+\s+\d+\s+\d+\s+(Missing|Broken|Misnamed|Complete|Good|Useless|Found|Damaged)\s+[:]\s+"
                eDataFiles = "\s+\d+\s+\d+[/]\s+\d+\s+(Missing|Broken|Misnamed|Complete|Found|Damaged)\s+[:]\s+"

                eDataFinal = Regex.Replace(eData.Replace("""", ""), eDataPar2 & "|" & eDataFiles, "", RegexOptions.IgnoreCase)

                Try
                    ' During repair, the bar is driven straight from the line's percentage, not
                    ' from slice totals.
                    Dim rPercent As Match = Regex.Match(e.Data, "\d+[%]$", RegexOptions.IgnoreCase)
                    If rPercent.Success Then
                        Label_Percent.Text = rPercent.Value
                        ProgressBar_Progress.Value = CInt(rPercent.Value.Replace("%", ""))

                        ' Clearing IsMarquee before queuing ProgressBar_InvokeMethod lets that
                        ' method see the new mode. BeginInvoke queues it, so it runs only after
                        ' this handler returns.
                        IsMarquee = False
                        ProgressBar_Progress.BeginInvoke(New InvokeDelegate(AddressOf ProgressBar_InvokeMethod))

                        SetProgressBarTask(Handle, WinTaskbar.Controls.ThumbnailProgressState.Normal)

                        Text = Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") & " " & _
                     Label_Percent.Text & " " & "Repairing" & " - " & MeText
                    End If
                Catch ignored As Exception
                End Try

                ' The current status and row text are captured first so that the non-verify branch
                ' can write them back unchanged.
                oldLabelStatus = Label_Status.Text
                oldParItemText = Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text

                ' This flag is only ever set to True in this handler. Once a "verify repair" line
                ' is seen, every later line in this handler shows "Verifying Repair..." while the
                ' flag stays set.
                If e.Data.Contains("verify repair") Then
                    VerifyRepair = True
                End If

                If VerifyRepair Then
                    VerifyRepair = True
                    Label_Status.Text = "Verifying Repair..."
                    Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = "Verifying Repair..."
                    Text = Label_Progress.Text.Replace("Progress ", "").Replace(":", "-") & " " & _
                 Label_Percent.Text & " " & "Verifying Repair... " & " - " & MeText
                Else
                    VerifyRepair = False
                    Label_Status.Text = oldLabelStatus
                    Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text = oldParItemText
                End If

                ' Runs synchronously on the form's thread, after eData and eDataFinal hold this
                ' line.
                Par2TreeView.Invoke(New MethodInvoker(AddressOf Par2TreeViewDetailsRepair))

                If ToolButton_PauseResume.Text = "Resume" Then
                    Label_Status.Text = "Paused"
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, CType(262144, MsgBoxStyle), "Error while Verify!")
        End Try
    End Sub

    ''' <summary>
    ''' Turns one repair output line, taken from eData and eDataFinal, into tree children, colours,
    ''' icons and the summary counters. It is called once per line, so any line that matches several
    ''' checks applies each of them in order.
    ''' </summary>
    Private Sub Par2TreeViewDetailsRepair()
        Try
            ' eData still has its quotes, so a recovery file is recognised by the quoted ".par2""
            ' ending. Both branches count the file as repaired and complete, and differ only in
            ' the child node's icon.
            If eData.Contains("Repaired") AndAlso eData.Contains(":") Then
                If Not eData.ToLower.EndsWith(".par2""") Then
                    Par2TreeView.Nodes.Item(Par2ItemsNumber).Nodes.Add(eDataFinal.Replace("Repaired : ", "") & " - Repaired.").ImageIndex = 4
                    eDataTotalRepaired += 1
                    eDataTotalCompletedFiles += 1
                Else
                    Par2TreeView.Nodes.Item(Par2ItemsNumber).Nodes.Add(eDataFinal.Replace("Repaired : ", "") & " - Repaired.").ImageIndex = 19
                    eDataTotalRepaired += 1
                    eDataTotalCompletedFiles += 1
                End If
            End If

            ' Restored files are handled exactly like repaired ones, using the "Restored : "
            ' label.
            If eData.Contains("Restored") AndAlso eData.Contains(":") Then
                If Not eData.ToLower.EndsWith(".par2""") Then
                    Par2TreeView.Nodes.Item(Par2ItemsNumber).Nodes.Add(eDataFinal.Replace("Restored : ", "") & " - Restored.").ImageIndex = 4
                    eDataTotalRepaired += 1
                    eDataTotalCompletedFiles += 1
                Else
                    Par2TreeView.Nodes.Item(Par2ItemsNumber).Nodes.Add(eDataFinal.Replace("Restored : ", "") & " - Restored.").ImageIndex = 19
                    eDataTotalRepaired += 1
                    eDataTotalCompletedFiles += 1
                End If
            End If

            If eData.Contains("Repair end.") Or eData.Contains("Repaired successfully") Then
                ' A completed repair resets the missing, misnamed and incomplete counters, so the
                ' set's summary shows no outstanding problems. Under eDataTryToRepair, the row
                ' instead shows the blocks still needed, in red.
                If Not eDataTryToRepair Then
                    With Par2ListView.Items(Par2ItemsNumber)
                        .SubItems(1).Text = "Repair complete."
                        .ForeColor = Color.Green
                    End With
                    With Par2TreeView.Nodes.Item(Par2ItemsNumber)
                        .Nodes.Add("Repair complete.").ImageIndex = 11
                        .ForeColor = Color.Green
                        .ImageIndex = 12
                    End With
                    eDataOK = True
                    eDataTotalMisnamedFiles = 0
                    eDataTotalMissingFiles = 0
                    eDataTotalUncompletedFiles = 0
                    Done_Completed += 1
                    Done_Repaired += 1
                    Par2ListView.Items(Par2ItemsNumber).ImageIndex = 12
                    Par2ListView.Items(Par2ItemsNumber).SubItems(5).Text = "OK"
                Else
                    'TRY TO REPAIR
                    With Par2ListView.Items(Par2ItemsNumber)
                        .SubItems(1).Text = "Need ( " & eDataTotalBlocksNeeded & " ) Blocks."
                        .ForeColor = Color.Red
                    End With
                    With Par2TreeView.Nodes.Item(Par2ItemsNumber)
                        .Nodes.Add("Repair Complete.").ImageIndex = 11
                        .ForeColor = Color.Red
                        .ImageIndex = 13
                    End With
                    eDataOK = False
                    Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
                End If
            End If

            ' A failed repair adds one to Done_Uncompleted and marks the set as not OK.
            If eData.Contains("Failed to repair") Then
                With Par2ListView.Items(Par2ItemsNumber)
                    .SubItems(1).Text = "Failed to Repair Files."
                    .ForeColor = Color.Red
                End With
                With Par2TreeView.Nodes.Item(Par2ItemsNumber)
                    .Nodes.Add("Failed to Repair Files ( not all files were repaired )").ImageIndex = 11
                    .ForeColor = Color.Red
                    .ImageIndex = 13
                End With
                Done_Uncompleted += 1
                eDataOK = False
                Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
            End If

            If eData.Contains("There is not enough space on the disk.") Then
                Done_Uncompleted += 1
                eDataNotEnoughSpace = "There is not enough space on the disk."
                With Par2ListView.Items(Par2ItemsNumber)
                    .SubItems(1).Text = "There is not enough space on the disk."
                    .ForeColor = Color.Red
                End With
                With Par2TreeView.Nodes.Item(Par2ItemsNumber)
                    .Nodes.Add("There is not enough space on the disk.").ImageIndex = 13
                    .ForeColor = Color.Red
                    .ImageIndex = 13
                End With
                eDataOK = False
                Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
            End If

            ' The work file name is stored again from eData, the copy that keeps its quotes, and
            ' the set is marked not OK.
            If eData.Contains("cannot create work file ") Then
                eDataOK = False
                eDataNotEnoughSpaceToCreate = eData.Replace("cannot create work file ", "")
            End If

            ' A "Need n more slices" line marks the set as incomplete. The block count comes from
            ' eDataTotalBlocksNeeded, which the checking handler took from a "Need n more slices"
            ' line.
            If eData.Contains("more slice.") Or eData.Contains("more slices") Then
                Done_Uncompleted += 1
                With Par2ListView.Items(Par2ItemsNumber)
                    .SubItems(1).Text = "Need ( " & eDataTotalBlocksNeeded & " ) Blocks."
                    .ForeColor = Color.Red
                End With
                With Par2TreeView.Nodes.Item(Par2ItemsNumber)
                    .ForeColor = Color.Red
                    .ImageIndex = 13
                End With
                eDataOK = False
                Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
            Else
                If eDataInvalidPar2 AndAlso eData.Contains("more slice.") Then
                    Done_Uncompleted += 1
                    With Par2ListView.Items(Par2ItemsNumber)
                        .SubItems(1).Text = "Need ( " & eDataTotalBlocksNeeded & " ) Blocks."
                        .ForeColor = Color.Red
                    End With
                    With Par2TreeView.Nodes.Item(Par2ItemsNumber)
                        .ForeColor = Color.Red
                        .ImageIndex = 13
                    End With
                    eDataOK = False
                    Par2ListView.Items(Par2ItemsNumber).ImageIndex = 13
                    Par2ListView.Items(Par2ItemsNumber).SubItems(1).Text += " - Invalid Data"
                End If
            End If

            ' Either completion message counts the set as complete and marks it OK.
            If eData.Contains("No need to repair.") Or eData.Contains("All Files Complete") Then
                Done_Completed += 1
                With Par2ListView.Items(Par2ItemsNumber)
                    .SubItems(1).Text = "All files are correct."
                    .ForeColor = Color.Green
                End With
                With Par2TreeView.Nodes.Item(Par2ItemsNumber)
                    .Nodes.Add("All files are correct.").ImageIndex = 12
                    .ForeColor = Color.Green
                    .ImageIndex = 12
                End With
                eDataOK = True
                Par2ListView.Items(Par2ItemsNumber).ImageIndex = 12
                Par2ListView.Items(Par2ItemsNumber).SubItems(5).Text = "OK"
            End If

            ' eDataOK is kept between lines, so while it stays True, each later line re-applies
            ' the green OK state. Val of an empty or non-numeric block count is 0, which passes
            ' the check. An existing "Repair complete." text is kept; anything else becomes "All
            ' files are correct."
            If Val(eDataTotalBlocksNeeded) <= 0 AndAlso eDataOK Then
                With Par2ListView.Items(Par2ItemsNumber)
                    .SubItems(1).Text = If(.SubItems(1).Text = "Repair complete.", "Repair complete.", "All files are correct.")
                    .ForeColor = Color.Green
                End With
                With Par2TreeView.Nodes.Item(Par2ItemsNumber)
                    .ForeColor = Color.Green
                    .ImageIndex = 12
                End With
                eDataOK = True
                Par2ListView.Items(Par2ItemsNumber).ImageIndex = 12
                Par2ListView.Items(Par2ItemsNumber).SubItems(5).Text = "OK"
            End If

            Par2TreeView.Refresh()
            ' With MainExpandScrollDetails set, the set's node is expanded and its newest child is
            ' scrolled into view, if it has one.
            If MainExpandScrollDetails Then
                Par2TreeView.Nodes.Item(Par2ItemsNumber).Expand()
                If Par2TreeView.Nodes.Item(Par2ItemsNumber).Nodes.Count > 0 Then
                    Par2TreeView.Nodes.Item(Par2ItemsNumber).Nodes.Item(Par2TreeView.Nodes.Item(Par2ItemsNumber).Nodes.Count - 1).EnsureVisible()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, CType(262144, MsgBoxStyle), "Error while Repair.")
        End Try
    End Sub

End Class
