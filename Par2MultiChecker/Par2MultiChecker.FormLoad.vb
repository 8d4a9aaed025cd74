' Brings the main window up: the Load handler logs system, privilege and licence details to
' ListBoxLogger, restores the SettingsDialog options section by section, reapplies the saved
' window geometry and hands paths from the command line to DragDropFiles. Shown runs after Load;
' it enables Clear, can press Start automatically, and starts BackgroundWorker_Updates. That
' worker's DoWork only fills AvailableVersion, AvailableVersionInfo and IsAvailable, which
' RunWorkerCompleted then reads on the UI thread to offer a download. SetProgressBarTask copies a
' progress state onto the taskbar button and the in-window ProgressBar_Progress.
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.ComponentModel

Partial Public Class Par2MultiChecker
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' With On Error Resume Next in force, a statement that throws is skipped and the load goes on,
    ''' so a bad stored value or a failed call leaves that one control or field unchanged instead of
    ''' stopping the form.
    ''' </summary>
    Private Sub Par2MultiChecker_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

' Every load starts limited, and this handler only ever sets the flag back to False, so a True
' value read further down can come only from the calls made in between, such as Verify.
IsUnlimitedItems = False

LoadMe()

                             GetName()
                             GetFile()

                             GetHash()
                             GetHDDsToList()

Dim getInstalledTitle As String


 Dim stringArch As String

    ' Defaults to x86 and switches to x64 only when the operating system is 64-bit; the bitness of
    ' this process plays no part, so a 32-bit process on 64-bit Windows still logs x64.
    stringArch = "x86"

    If Environment.Is64BitOperatingSystem = True Then

        stringArch = "x64"

    Else

        stringArch = "x86"

    End If


  ListBoxLogger.Items.Add("-----------------------------------------------------------------------------------------------------------------------------")
     ' One log line joins the OS name and version, the arch from above, the platform text and the
     ' total RAM passed through FormatSize.
     ListBoxLogger.Items.Add(GetOSName() & " - " & GetOSVer() & " (" & stringArch & ")" & " - ( " & My.Computer.Info.OSPlatform & " )" & " - Physical Memory " & FormatSize(My.Computer.Info.TotalPhysicalMemory))
     ListBoxLogger.Items.Add("-----------------------------------------------------------------------------------------------------------------------------")

' Verify runs here, after the system line is logged, and again at the end of the load once
' settings and command-line files are in place.
Verify()

                             ListBoxLogger.Items.Add("-----------------------------------------------------------------------------------------------------------------------------")

					 ' The privilege check and its log line happen only when the OS name contains
					 ' one of these three strings; on any other name nothing is written between
					 ' the two rules of dashes.
					 If GetOSName.Contains("Windows 7") = True Or GetOSName.Contains("Windows Vista") = True Or GetOSName.Contains("Windows 8") = True Then

                             Dim currentIdentity As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
                             Dim currentPrincipal As System.Security.Principal.WindowsPrincipal = New System.Security.Principal.WindowsPrincipal(currentIdentity)

                             ' IsInRole tests the token this process runs with, so with UAC on, an
                             ' administrator account that was not elevated is reported as User.
                             If currentPrincipal.IsInRole(System.Security.Principal.WindowsBuiltInRole.Administrator) Then
							 '------------------------------------------------------------------------------------------------------------------------------
                                Dim enableLua = My.Computer.Registry.GetValue("HKEY_LOCAL_MACHINE\Software\Microsoft\Windows\CurrentVersion\Policies\System", "EnableLUA", "Default Value")
                                ' A stored EnableLUA of 0 is read as UAC switched off; any other
                                ' number logs the plain admin line.
                                If Not (enableLua = 0) Then
                                    ListBoxLogger.Items.Add("Running as Admin...")
                                Else
                                    ListBoxLogger.Items.Add("Running as Admin ( UAC is Disabled )")
                                End If

							 '------------------------------------------------------------------------------------------------------------------------------
                             Else
                             ListBoxLogger.Items.Add("Running as User...")
                             End If

                             End If

     ListBoxLogger.Items.Add("-----------------------------------------------------------------------------------------------------------------------------")


        ' IsPortableLic only picks the product name that goes into the start line below.
        If Me.IsPortableLic = True Then
            getInstalledTitle = "Par2MultiChecker Portable"
        Else
            getInstalledTitle = "Par2MultiChecker"
        End If

    If IsUnlimitedItems = False Then
        ' String.Format gets no arguments, so it returns the text unchanged and Replace swaps in
        ' the title; a portable limited run logs "Starting Par2MultiChecker Portable v2.21 with
        ' the Limited Version!".
        ListBoxLogger.Items.Add(String.Format("Starting %Par2MultiChecker% v2.21 with the Limited Version!").Replace("%Par2MultiChecker%", getInstalledTitle))
    Else
        ListBoxLogger.Items.Add(String.Format("Starting %Par2MultiChecker% v2.21 with the Unlimited Version").Replace("%Par2MultiChecker%", getInstalledTitle))
    End If

                             ListBoxLogger.Items.Add("-----------------------------------------------------------------------------------------------------------------------------")

       ' The logged path is the application folder plus a fixed exe name, not the name of the file
       ' actually running.
       ListBoxLogger.Items.Add("Program Path: " & My.Application.Info.DirectoryPath & "\Par2MultiChecker.exe")

                             ListBoxLogger.Items.Add("-----------------------------------------------------------------------------------------------------------------------------")
                             ListBoxLogger.Items.Add("Settings Path: "  & Me.StoreSettingsPath)
                             ListBoxLogger.Items.Add("-----------------------------------------------------------------------------------------------------------------------------")


                             ' The text box takes Code before the hex serial below can overwrite
                             ' it, so the Unlock dialog shows the stored code.
                             UnlockDialog.TextBox_RegistrationCode.Text = Code

                             ' This test and the one on Code apply the same limited title and
                             ' flags; a text box turns Nothing into an empty string, so a missing
                             ' code is caught by either.
                             If String.IsNullOrEmpty (UnlockDialog.TextBox_RegistrationCode.Text) Then
                                 Me.Text = "Par2MultiChecker - Ultimate Edition - Limited Version!"
                                 IsUnlimitedItems = False
                                 UnlockDialog.Text = "Unlock"
                             End If


                             If String.IsNullOrEmpty (Code) Then

                                 Me.Text = "Par2MultiChecker - Ultimate Edition - Limited Version!"

                                 IsUnlimitedItems = False
                                 UnlockDialog.Text = "Unlock"

                             End If

    ' While still limited, Code is replaced by the hex form of the first disk's serial in the
    ' system default encoding; the text box filled above keeps the earlier value.
    If Not IsUnlimitedItems = True Then
        Code = ConvertStringToHex(HDiskInfo.GetSerialNumber(0), System.Text.Encoding.Default)
    End If


                            ' The details panel starts hidden; MainShowDetails, checked after the
                            ' settings are loaded, can open it again.
                            ToolButton_Details.Image     = My.Resources.hide
                            SplitContainer1.Panel2Collapsed = True
    ' Val reads only the first character of OSVersion, so a version beginning "6.1" gives 6 and
    ' both views get the explorer theme and double buffering.
    If Val(My.Computer.Info.OSVersion.Substring (0, 1)) >= 6 Then
    VistaThemes.SetWindowTheme(Par2ListView.Handle, "explorer", vbNullString)
    VistaThemes.SendMessage(Par2ListView.Handle, VistaThemes.LVM_SETEXTENDEDLISTVIEWSTYLE, VistaThemes.LVS_EX.LVS_EX_DOUBLEBUFFER, VistaThemes.LVS_EX.LVS_EX_DOUBLEBUFFER)
    VistaThemes.SetWindowTheme(Par2TreeView.Handle, "explorer", vbNullString)
    VistaThemes.SendMessage(Par2TreeView.Handle, VistaThemes.LVM_SETEXTENDEDLISTVIEWSTYLE, VistaThemes.LVS_EX.LVS_EX_DOUBLEBUFFER, VistaThemes.LVS_EX.LVS_EX_DOUBLEBUFFER)
    End If

                             ' Each LoadCheckState, LoadTextState, LoadNumericState and
                             ' LoadComboBox call takes one SettingsDialog control plus a section
                             ' name, matching the INI sections read further down, so the dialog's
                             ' controls are set before the form is shown.
                             LoadCheckState(SettingsDialog.CheckBox_GUI_DragDropAll                          , "MainSettings")
                             LoadCheckState(SettingsDialog.CheckBox_GUI_DragDropSubs                         , "MainSettings")
                             LoadCheckState(SettingsDialog.CheckBox_GUI_DragDropSFVMD5                       , "MainSettings")
                             LoadCheckState(SettingsDialog.CheckBox_GUI_ShowDetails                          , "MainSettings")
                             LoadCheckState(SettingsDialog.CheckBox_GUI_ExpandScrollDetails                  , "MainSettings")
                             LoadCheckState(SettingsDialog.CheckBox_GUI_CollapseDetails                      , "MainSettings")

                             LoadCheckState(SettingsDialog.CheckBox_GUI_PushStart                            , "MainSettings")
                             ' The same checkbox is loaded a second time only to keep its Boolean
                             ' result in MainStartScan, which the Shown handler reads to decide on
                             ' the auto-start.
                             MainStartScan = LoadCheckState(SettingsDialog.CheckBox_GUI_PushStart            , "MainSettings")
                             LoadCheckState(SettingsDialog.CheckBox_GUI_ShowOnTop                            , "MainSettings")
                             LoadCheckState(SettingsDialog.CheckBox_GUI_RememberSizeLocation                 , "MainSettings")
                             LoadCheckState(SettingsDialog.CheckBox_GUI_ShowDoneDialog                       , "MainSettings")
                             LoadCheckState(SettingsDialog.CheckBox_GUI_FlashPlayBeepSound                   , "MainSettings")
                             LoadCheckState(SettingsDialog.CheckBox_GUI_SnapToScreenBorder                   , "MainSettings")
                             LoadCheckState(SettingsDialog.CheckBox_GUI_Use2Process                   , "MainSettings")


                             LoadCheckState(SettingsDialog.CheckBox_IncludeFilesInSubFolders                 , "MainSettings")
                           LoadComboBox(SettingsDialog.ComboBox_VerificationLevel            ,"MainSettings")
                           LoadComboBox(SettingsDialog.ComboBox_PAR2Operation            ,"MainSettings")
                             ' A True result points Par2HashFiles at a Par2HashFiles folder inside
                             ' a Par2MultiChecker folder in the user's roaming application data,
                             ' trailing backslash included; otherwise Par2HashFiles keeps the
                             ' value it already had.
                             If LoadCheckState(SettingsDialog.CheckBox_GUI_StoreHashInAppData               , "Par2HashFiles") = True Then
                             Par2HashFiles = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\Par2MultiChecker\" & "Par2HashFiles\"
                             End If


' Delete
                             LoadCheckState(SettingsDialog.CheckBox_Delete_PAR2Files                         , "DeleteSettings")
                             LoadCheckState(SettingsDialog.CheckBox_Delete_PAR2VolFiles                      , "DeleteSettings")
                             LoadCheckState(SettingsDialog.CheckBox_Delete_SplitedFiles                      , "DeleteSettings")
                             LoadCheckState(SettingsDialog.CheckBox_Delete_RARArchives                       , "DeleteSettings")
                             LoadCheckState(SettingsDialog.CheckBox_Delete_UnwantedExtensions                , "DeleteSettings")
                             LoadCheckState(SettingsDialog.CheckBox_Delete_AllFilesAfterUnRAR                , "DeleteSettings")
                             LoadCheckState(SettingsDialog.CheckBox_Delete_Permanently                       , "DeleteSettings")
                             LoadCheckState(SettingsDialog.CheckBox_Delete_ForceUnwantedExtensions           , "DeleteSettings")
                             LoadTextState(SettingsDialog.TextBox_Delete_UnwantedExtensions                  , "DeleteSettings")
                             LoadCheckState(SettingsDialog.CheckBox_Delete_ZIPFiles                          , "DeleteSettings")
                             LoadCheckState(SettingsDialog.CheckBox_Delete_AdditionalFiles                   , "DeleteSettings")


                             LoadCheckState(SettingsDialog.CheckBox_Monitor_PushStart                        , "MonitorSettings")
                             LoadCheckState(SettingsDialog.CheckBox_Monitor_SearchPath                       , "MonitorSettings")
                             LoadNumericState(SettingsDialog.NumericUpDown_Monitor_ScanMinutes               , "MonitorSettings")
                             LoadNumericState(SettingsDialog.NumericUpDown_Monitor_PathMinutes               , "MonitorSettings")
                             LoadTextState(SettingsDialog.TextBox_Monitor_Path                               , "MonitorSettings")


                             LoadCheckState(SettingsDialog.CheckBox_RARExtraction_AutoExtract                , "RARExtractionSettings")
                             LoadTextState(SettingsDialog.TextBox_RARExtraction_Contains                     , "RARExtractionSettings")
                             LoadCheckState(SettingsDialog.CheckBox_RARExtraction_SamePath                   , "RARExtractionSettings")
                             LoadCheckState(SettingsDialog.CheckBox_RARExtraction_AnotherPath                , "RARExtractionSettings")
                             LoadTextState(SettingsDialog.TextBox_RARExtraction_Path                         , "RARExtractionSettings")
                             LoadCheckState(SettingsDialog.CheckBox_RARExtraction_AppendFolderName           , "RARExtractionSettings")
                             LoadCheckState(SettingsDialog.CheckBox_RARExtraction_AppendAchiveName           , "RARExtractionSettings")
                             LoadCheckState(SettingsDialog.CheckBox_RARExtraction_JustAsIs                   , "RARExtractionSettings")

                             LoadCheckState(SettingsDialog.CheckBox_RARExtraction_RenameExtractedFiles       , "RARExtractionSettings")
                             LoadCheckState(SettingsDialog.CheckBox_RARExtraction_EnableSmartExtractions     , "RARExtractionSettings")
                             LoadTextState(SettingsDialog.TextBox_RARExtraction_UnwantedCharacters           , "RARExtractionSettings")
                             LoadTextState(SettingsDialog.TextBox_RARExtraction_RARPasswords                 , "RARExtractionSettings")

                             LoadCheckState(SettingsDialog.CheckBox_FolderSettings_Move                      , "FolderMoveSettings")
                             LoadTextState(SettingsDialog.TextBox_FolderSettings_MovePath                    , "FolderMoveSettings")


                             LoadCheckState(SettingsDialog.CheckBox_FolderSettings_RenameAddSize             , "FolderRenameSettings")
                             LoadCheckState(SettingsDialog.CheckBox_FolderSettings_UnwantedCharacters        , "FolderRenameSettings")
                             LoadCheckState(SettingsDialog.CheckBox_FolderSettings_FixGroupNames             , "FolderRenameSettings")
                             LoadTextState(SettingsDialog.TextBox_FolderSettings_UnwantedCharacters          , "FolderRenameSettings")

                             LoadCheckState(SettingsDialog.RadioButton_Zip_None                              , "ZIPExtractionSettings")
                             LoadCheckState(SettingsDialog.RadioButton_Zip_UnzipToSamePath                   , "ZIPExtractionSettings")
                             LoadCheckState(SettingsDialog.RadioButton_Zip_UnzipToAnotherPath                , "ZIPExtractionSettings")
                             LoadTextState(SettingsDialog.TextBox_Zip_UnzipPath                              , "ZIPExtractionSettings")

                             LoadCheckState(SettingsDialog.RadioButton_Zip_AppendFolder                      , "ZIPExtractionSettings")
                             LoadCheckState(SettingsDialog.RadioButton_Zip_AppendArchive                     , "ZIPExtractionSettings")
                             LoadCheckState(SettingsDialog.RadioButton_Zip_JustAsIs                          , "ZIPExtractionSettings")
                             LoadCheckState(SettingsDialog.CheckBox_Zip_SmartUnzip                           , "ZIPExtractionSettings")
                             LoadTextState(SettingsDialog.TextBox_Zip_PasswordList                           , "ZIPExtractionSettings")

                             ' The update option is read from MainSettings even though it is
                             ' loaded after the other sections; Shown checks its Checked state to
                             ' start the update worker.
                             LoadCheckState(SettingsDialog.CheckBox_Updates_Automatically               , "MainSettings")


                             LoadCheckState(SettingsDialog.CheckBox_Join_Auto               , "JoinSettings")
                             LoadCheckState(SettingsDialog.CheckBox_Join_All               , "JoinSettings")
                             LoadTextState(SettingsDialog.TextBox_Join_Contains               , "JoinSettings")
                             LoadCheckState(SettingsDialog.CheckBox_Join_Path               , "JoinSettings")
                             LoadTextState(SettingsDialog.TextBox_Join_Path               , "JoinSettings")
                             LoadCheckState(SettingsDialog.RadioButton_Join_OverwriteRename_Skip               , "JoinSettings")
                             LoadCheckState(SettingsDialog.RadioButton_Join_OverwriteRename_Rename               , "JoinSettings")
                             LoadCheckState(SettingsDialog.RadioButton_Join_OverwriteRename_Overwrite               , "JoinSettings")

                             ' Load Contex menu strip state
                             LoadContextMenuStrip()


                             ' A non-portable run disables the AppData option and forces it on, so
                             ' only a portable run lets the user turn it off.
                             If Me.IsPortable = True Then

                             SettingsDialog.CheckBox_GUI_StoreHashInAppData.Enabled = True

                             Else

                             SettingsDialog.CheckBox_GUI_StoreHashInAppData.Enabled = False
                             SettingsDialog.CheckBox_GUI_StoreHashInAppData.Checked = True

                             End If

                             ' Geometry is restored only when MainRememberFormSize is set; every
                             ' value comes back from the INI as text and is converted implicitly
                             ' when assigned.
                             If Me.MainRememberFormSize = True Then

                                 Dim Location As String
                                 Dim Size As String
                                 Dim WindowSt As String
                                 Dim X As String
                                 Dim Width As String
                                 Dim Y As String
                                 Dim Height As String

                                 ' The regexes below expect Location as "{X=..,Y=..}" text and
                                 ' Size as "{Width=..,Height=..}" text.
                                 Location = INIClass.INIRead(StoreSettingsPath, "MainSettings", "Location")
                                 Size = INIClass.INIRead(StoreSettingsPath, "MainSettings", "Size")
                                 WindowSt = INIClass.INIRead(StoreSettingsPath, "MainSettings", "WindowState")

                                 ' Only the first match is used and a position keeps its minus
                                 ' sign, so "{X=-8,Y=120}" gives X "-8" and Y "120"; a size loses
                                 ' it; a missing key gives an empty string.
                                 X = Regex.Match(Location, "X=\d+|X=-\d+").Value.Replace("X=", "")
                                 Y = Regex.Match(Location, "Y=\d+|Y=-\d+").Value.Replace("Y=", "")
                                 Width = Regex.Match(Size, "Width=\d+|Width=-\d+").Value.Replace("Width=", "").Replace("-", "")
                                 Height = Regex.Match(Size, "Height=\d+|Height=-\d+").Value.Replace("Height=", "").Replace("-", "")


                                 ' An empty X, Y, Width or Height fails to convert, so that line
                                 ' is skipped and the designer location or size stays.
                                 ' Mono centres a CenterScreen form after Load, so a restored
                                 ' location is placed by hand.
                                 If X <> "" AndAlso Y <> "" Then Me.StartPosition = FormStartPosition.Manual
                                 Me.Location = New System.Drawing.Size(X, Y)
                                 Me.Size = New System.Drawing.Size(Width, Height)

                                 ' A saved Minimized state comes back as Normal, so the window
                                 ' does not open minimized; any other text leaves WindowState as
                                 ' it is.
                                 If WindowSt = "Normal" Then
                                     WindowState = FormWindowState.Normal
                                 ElseIf WindowSt = "Maximized" Then
                                     WindowState = FormWindowState.Maximized
                                 ElseIf WindowSt = "Minimized" Then
                                     WindowState = FormWindowState.Normal
                                 End If

                                 Dim Par_Col_Size As String

                                 Par_Col_Size = INIClass.INIRead(StoreSettingsPath, "MainSettings", "ColumnsSize")

                                 ' Column 0 takes the stored width; an empty or non-numeric value
                                 ' fails to convert and the error handler skips the line.
                                 Par2ListView.Columns.Item(0).Width = Par_Col_Size
                                 ' A width of -2 makes the ListView size the column to its header,
                                 ' and the last column also fills the remaining width; it is set
                                 ' again at the end of the load, after the window size may have
                                 ' changed.
                                 Par2ListView.Columns.Item(1).Width = -2

                             End If


                             If Me.MainShowDetails = True Then
                                 SplitContainer1.Panel2Collapsed = False
                                 ToolButton_Details.Text = "Hide Details"
                                 ToolButton_Details.Image = My.Resources.show
                             End If

                             Me.TopMost = Me.MainOnTop

                             ' Any arguments replace the contents of the three lists, so files
                             ' from the command line are handled on their own.
                             If My.Application.CommandLineArgs.Count > 0 Then
                                 SubFoldersListBox.Items.Clear()
                                 ListBoxDropped.Items.Clear()
                                 ListBoxPar2Draged.Items.Clear()
                                 For Each arg In My.Application.CommandLineArgs
                                     If File.Exists(arg) Or Directory.Exists(arg) Then
                                         ListBoxDropped.Items.Add(arg)
                                     Else
                                         ' An argument that is not an existing file or folder is
                                         ' split on semicolons: "C:\a;C:\b;" adds "C:\a" and
                                         ' "C:\b" and drops the empty last part, and the parts are
                                         ' not checked for existence.
                                         For Each pathPart In arg.Split(";")
                                             If Not pathPart = "" Then ListBoxDropped.Items.Add(pathPart)
                                         Next
                                     End If
                                 Next

                             ' DragDropFiles is called only inside this block, so a start without
                             ' arguments queues no files here.
                             DragDropFiles()

                             End If

       ' Update repaints the list view at once, before the second Verify.
       Par2ListView.Update()


       Verify()

                             Par2ListView.Columns.Item(1).Width = -2

                             ' MeText keeps the title as it stands last, after the limited-version
                             ' text and the second Verify.
                             MeText = Me.Text


    End Sub

    ''' <summary>
    ''' Runs after Load, once the form is visible; its own On Error Resume Next keeps a failure in
    ''' one step from stopping the auto-start or the update check.
    ''' </summary>
    Private Sub Par2MultiChecker_Shown(sender As Object, e As EventArgs) Handles Me.Shown
    On Error Resume Next


                             SettingsDialog.LoadGroupsName()

                             ' Clear and the auto-start both depend on the list holding items, as
                             ' it can after Load has handled the command-line files.
                             If Par2ListView.Items.Count > 0 Then

                             ToolButton_Clear.Enabled = True

                             If MainStartScan = True Then
                             ' PerformClick is repeated as long as Start stays enabled, so the
                             ' loop ends only once a click leaves the button disabled.
                             Do While ToolButton_Start.Enabled = True
                                 ToolButton_Start.PerformClick()
                             Loop
                             End If

                             Else

                                 ToolButton_Clear.Enabled = False

                             End If

    ' An opacity of exactly 0 is raised to fully opaque here; any other value is left as it is.
    If Me.Opacity = 0 Then Me.Opacity = 1

                             ' The update check runs off the UI thread through the worker, so the
                             ' window stays responsive while the server is queried.
                             If SettingsDialog.CheckBox_Updates_Automatically.Checked = True Then
                                 BackgroundWorker_Updates.RunWorkerAsync()
                             End If


    End Sub

    ''' <summary>
    ''' Runs on a worker thread and only fills shared fields. Any failure, such as an unreachable
    ''' server, is swallowed and IsAvailable keeps its earlier value, so no prompt appears unless it
    ''' was already True.
    ''' </summary>
    Private Sub BackgroundWorker_Updates_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorker_Updates.DoWork
        Try
            Dim wc     As Net.WebClient = New Net.WebClient()
                ' The header goes out with each download this client makes.
                wc.Headers.Add("user-agent", "Mozilla/4.0 (compatible; MSIE 6.0; Windows NT 5.2; .NET CLR 1.0.3705;)")

            Dim reader As StreamReader
            Dim stream As Stream
            Dim serverText As String

                ' The file name is appended straight to UpdateServer, so that setting must end
                ' with a path separator.
                stream = wc.OpenRead(My.Settings.UpdateServer & "version.txt")
            reader     = New StreamReader(stream)
            serverText = reader.ReadToEnd()

                AvailableVersion = serverText

            ' The whole server text must equal "2.21" exactly; any other text, including "2.21"
            ' followed by a line break, counts as a new version, and its notes are fetched from
            ' versioninfo.txt.
            If serverText = "2.21" Then
            IsAvailable = False
            Else

            ' The first reader is closed before the stream variable is reused for the second
            ' download.
            reader.Close()
            stream = wc.OpenRead(My.Settings.UpdateServer & "versioninfo.txt")
            reader = New StreamReader(stream)
            serverText = reader.ReadToEnd()

            IsAvailable     = True
            AvailableVersionInfo = serverText

            End If

            ' The stream and reader opened last are closed here.
            stream.Close()
            reader.Close()

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread after DoWork ends; while IsAvailable is False nothing is shown.
    ''' </summary>
    Private Sub BackgroundWorker_Updates_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker_Updates.RunWorkerCompleted
        If IsAvailable = True Then

        Dim DownloadNowYN As DialogResult
        ' For example, version text "2.30" with notes "Fixes" gives "A new update is found:
        ' v2.30", a blank line, then "Fixes".
        Dim updateMessage = "A new update is found: v" & AvailableVersion & vbCrLf & vbCrLf & AvailableVersionInfo
            DownloadNowYN = MessageBox.Show(updateMessage & vbCrLf & vbCrLf & "Do you want to download it?", "New Update!", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

        If DownloadNowYN = Windows.Forms.DialogResult.Yes Then

            Try
            ' AvailableVersion goes into the file name of the download address exactly as read
            ' from version.txt.
            Process.Start("https://updates.example/par2multichecker/download/Par2MultiChecker_v" & AvailableVersion & "_UE_setup.rar")
            Catch ex As Exception
            MsgBox("Cannot open URL to download!" & vbCrLf & vbCrLf & "Please visit the site to download the new update.")
            Finally
            ' Finally closes the main form whether or not the address opened, but only after a
            ' Yes; answering No leaves the program running.
            Close()
            End Try

            End If

        End If
    End Sub

    ''' <summary>
    ''' Sets the taskbar button state for handle and recolours ProgressBar_Progress to match; the
    ''' taskbar fraction is taken from the bar's current Value and Maximum, not from the caller.
    ''' </summary>
    Private Sub SetProgressBarTask(ByVal handle As IntPtr, ByVal progressState As WinTaskbar.Controls.ThumbnailProgressState)
    ' Errors from the taskbar calls are skipped, so the repaint at the end still runs.
    On Error Resume Next

    ' With the taskbar on, Error, Normal and Paused also pass Value out of Maximum to the button,
    ' so 30 of 120 shows a quarter; Indeterminate and NoProgress set only the state.
    If EnableTaskBar = True Then

      Select Case progressState
        Case WinTaskbar.Controls.ThumbnailProgressState.Error

            WinTaskbar.Controls.Windows7Taskbar.SetProgressState(handle, progressState)
            WinTaskbar.Controls.Windows7Taskbar.SetProgressValue(handle, (ProgressBar_Progress.Value), (ProgressBar_Progress.Maximum))

            ' The in-window bar takes the error colour only in this case and the paused colour
            ' only in the Paused case; every other state sets it to Normal.
            WinTaskbar.Controls.Windows7Taskbar.SetProgressBarState(ProgressBar_Progress.Handle, WinTaskbar.Controls.ProgressBarState.Error)
        Case WinTaskbar.Controls.ThumbnailProgressState.Indeterminate
            WinTaskbar.Controls.Windows7Taskbar.SetProgressState(handle, progressState)

            WinTaskbar.Controls.Windows7Taskbar.SetProgressBarState(ProgressBar_Progress.Handle, WinTaskbar.Controls.ProgressBarState.Normal)
        Case WinTaskbar.Controls.ThumbnailProgressState.NoProgress

            WinTaskbar.Controls.Windows7Taskbar.SetProgressState(handle, progressState)
            WinTaskbar.Controls.Windows7Taskbar.SetProgressBarState(ProgressBar_Progress.Handle, WinTaskbar.Controls.ProgressBarState.Normal)
        Case WinTaskbar.Controls.ThumbnailProgressState.Normal
            WinTaskbar.Controls.Windows7Taskbar.SetProgressState(handle, progressState)
            WinTaskbar.Controls.Windows7Taskbar.SetProgressValue(handle, (ProgressBar_Progress.Value), (ProgressBar_Progress.Maximum))
            WinTaskbar.Controls.Windows7Taskbar.SetProgressBarState(ProgressBar_Progress.Handle, WinTaskbar.Controls.ProgressBarState.Normal)
        Case WinTaskbar.Controls.ThumbnailProgressState.Paused
            WinTaskbar.Controls.Windows7Taskbar.SetProgressState(handle, progressState)
            WinTaskbar.Controls.Windows7Taskbar.SetProgressValue(handle, (ProgressBar_Progress.Value), (ProgressBar_Progress.Maximum))
            WinTaskbar.Controls.Windows7Taskbar.SetProgressBarState(ProgressBar_Progress.Handle, WinTaskbar.Controls.ProgressBarState.Paused)
      End Select

    Else

      ' With the taskbar turned off, its progress is always cleared, and only the in-window bar
      ' colour follows progressState.
      WinTaskbar.Controls.Windows7Taskbar.SetProgressState(handle, WinTaskbar.Controls.ThumbnailProgressState.NoProgress)

      Select Case progressState
        Case WinTaskbar.Controls.ThumbnailProgressState.Error
            WinTaskbar.Controls.Windows7Taskbar.SetProgressBarState(ProgressBar_Progress.Handle, WinTaskbar.Controls.ProgressBarState.Error)
        Case WinTaskbar.Controls.ThumbnailProgressState.Indeterminate
            WinTaskbar.Controls.Windows7Taskbar.SetProgressBarState(ProgressBar_Progress.Handle, WinTaskbar.Controls.ProgressBarState.Normal)
        Case WinTaskbar.Controls.ThumbnailProgressState.NoProgress
            WinTaskbar.Controls.Windows7Taskbar.SetProgressBarState(ProgressBar_Progress.Handle, WinTaskbar.Controls.ProgressBarState.Normal)
        Case WinTaskbar.Controls.ThumbnailProgressState.Normal
            WinTaskbar.Controls.Windows7Taskbar.SetProgressBarState(ProgressBar_Progress.Handle, WinTaskbar.Controls.ProgressBarState.Normal)
        Case WinTaskbar.Controls.ThumbnailProgressState.Paused
            WinTaskbar.Controls.Windows7Taskbar.SetProgressBarState(ProgressBar_Progress.Handle, WinTaskbar.Controls.ProgressBarState.Paused)

      End Select

    End If

    ' DoEvents lets pending window messages run so the bar repaints during long work on the UI
    ' thread; it can also let other handlers, such as button clicks, run before this method
    ' returns.
    System.Windows.Forms.Application.DoEvents()
    ProgressBar_Progress.Update()
    ProgressBar_Progress.Refresh()
    End Sub

	
End Class
