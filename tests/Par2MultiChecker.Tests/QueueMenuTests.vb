Imports System.ComponentModel
Imports System.IO
Imports System.Reflection
Imports MainForm = Par2MultiChecker.Par2MultiChecker

''' <summary>The queue list's menu, the tool bar, the keys and the tray.</summary>
Public Class QueueMenuTests

    ''' <summary>
    ''' Writes an empty file at Data/&lt;name without extension&gt;/&lt;name&gt;, so "a.par2"
    ''' becomes Data/a/a.par2. Empty files are enough because these tests only handle the list and
    ''' never run a check.
    ''' </summary>
    Private Shared Function Queue(ByVal app As App, ByVal ParamArray names As String()) As String()
        Dim files As String() = names.Select(Function(n) Path.Combine(app.Data, Path.GetFileNameWithoutExtension(n), n)).ToArray()
        For Each file As String In files
            Directory.CreateDirectory(Path.GetDirectoryName(file))
            IO.File.WriteAllText(file, "")
        Next
        app.Queue(files)
        Return files
    End Function

    ''' <summary>
    ''' Returns each row's first-column text in display order.
    ''' </summary>
    Private Shared Function Names(ByVal app As App) As String()
        Return app.Form.Par2ListView.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text).ToArray()
    End Function

    ''' <summary>
    ''' Sets Selected on every row so that exactly the given row is selected. Earlier selections
    ''' must be cleared because the list allows multiple selection.
    ''' </summary>
    Private Shared Sub Select1(ByVal app As App, ByVal row As Integer)
        For Each item As ListViewItem In app.Form.Par2ListView.Items
            item.Selected = (item.Index = row)
        Next
    End Sub

    ''' <summary>
    ''' Calls the form's private ProcessCmdKey by reflection with an empty Message. This is how the
    ''' tests press a shortcut key, and it returns the boxed result.
    ''' </summary>
    Private Shared Function Key(ByVal app As App, ByVal keys As Keys) As Object
        Return GetType(MainForm).GetMethod("ProcessCmdKey", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app.Form, {New Message(), keys})
    End Function

    Private Shared Function Field(ByVal app As App, ByVal name As String) As Object
        Return GetType(MainForm).GetField(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(app.Form)
    End Function

    ''' <summary>
    ''' The queued file is named "Show.Name.vol07+08.par2". Each of the five search items must store
    ''' a different SearchURL, and each URL must query "Show.Name", the name with the volume part
    ''' and extension cut off.
    ''' </summary>
    <Fact>
    Public Sub SearchBuildsEachSitesUrlFromTheSetNameAndBrowseShowsTheFileInExplorer()
        Using app As New App()
            Dim file As String = Queue(app, "Show.Name.vol07+08.par2")(0)
            Select1(app, 0)
            Dim urls As New List(Of String)
            For Each item As ToolStripMenuItem In {app.Form.ContextMenuItem_Binsearch, app.Form.ContextMenuItem_NZBIndex, app.Form.ContextMenuItem_NZBClub, app.Form.ContextMenuItem_NZBSearch, app.Form.ContextMenuItem_MysterBin}
                item.PerformClick()
                urls.Add(CStr(Field(app, "SearchURL")))
            Next
            Assert.Equal(5, urls.Distinct().Count())
            Assert.All(urls, Sub(u) Assert.Contains("?q=Show.Name&", u))
            app.Form.ContextMenuItem_BrowseLocation.PerformClick()
            Dim log As String = Path.Combine(app.Data, "explorer.log")
            ' Browse must write "/select," followed by the file path to explorer.log within the
            ' wait limit of 20.
            Assert.True(App.RunUntil(Function() IO.File.Exists(log) AndAlso New IO.FileInfo(log).Length > 0, 20))
            Assert.Equal("/select," & file, IO.File.ReadAllText(log).Trim())
        End Using
    End Sub

    <Fact>
    Public Sub RemoveSortAndMoveChangeTheQueueOrder()
        Using app As New App()
            ' The rows are added as c, a, b, d but read back as a, b, c, d.
            Queue(app, "c.par2", "a.par2", "b.par2", "d.par2")
            Assert.Equal({"a.par2", "b.par2", "c.par2", "d.par2"}, Names(app))
            Select1(app, 3)
            ' Removing d leaves three rows. Z-A then gives c, b, a, and A-Z gives a, b, c again.
            app.Form.ContextMenuItem_RemoveFromList.PerformClick()
            app.Form.ContextMenuItem_SortZA.PerformClick()
            Assert.Equal({"c.par2", "b.par2", "a.par2"}, Names(app))
            app.Form.ContextMenuItem_SortAZ.PerformClick()
            Assert.Equal({"a.par2", "b.par2", "c.par2"}, Names(app))
            Select1(app, 0)
            ' Down moves a to row 1, and Ctrl+Down moves it to row 2.
            app.Form.ContextMenuItem_Down.PerformClick()
            Assert.Equal({"b.par2", "a.par2", "c.par2"}, Names(app))
            Key(app, Keys.Control Or Keys.Down)
            Assert.Equal({"b.par2", "c.par2", "a.par2"}, Names(app))
            ' Ctrl+Up and then the Up item bring a back to the top. Ctrl+A selects all three rows,
            ' and Delete on row 1 removes b.
            Key(app, Keys.Control Or Keys.Up)
            app.Form.ContextMenuItem_Up.PerformClick()
            Assert.Equal({"a.par2", "b.par2", "c.par2"}, Names(app))
            Key(app, Keys.Control Or Keys.A)
            Assert.Equal(3, app.Form.Par2ListView.SelectedItems.Count)
            Select1(app, 1)
            Key(app, Keys.Delete)
            Assert.Equal({"a.par2", "c.par2"}, Names(app))
        End Using
    End Sub

    <Fact>
    Public Sub TheMenuOpensOnlyOnASelectionAndOffersWhatTheRowAllows()
        Using app As New App()
            Queue(app, "a.par2")
            ' Runs the menu's Opening handler by reflection. With no row selected it must set
            ' Cancel so the menu stays shut.
            Dim opening As MethodInfo = GetType(MainForm).GetMethod("ContextMenuQueueList_Opening", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim args As New CancelEventArgs()
            opening.Invoke(app.Form, {Nothing, args})
            Assert.True(args.Cancel)
            Select1(app, 0)
            args = New CancelEventArgs()
            opening.Invoke(app.Form, {Nothing, args})
            Assert.False(args.Cancel)
            Assert.True(app.Form.ContextMenuItem_RemoveFromList.Enabled)
            Assert.False(app.Form.ContextMenuItem_SkipCurrentFile.Enabled)
            Assert.True(app.Form.ContextMenuItem_BrowseLocation.Enabled)
            Assert.True(app.Form.ContextMenuItem_SortAZ.Enabled)
            ' Changing only the status text to a checking state is enough to disable Remove for
            ' that row.
            app.Form.Par2ListView.Items(0).SubItems(1).Text = "Checking ( 5% )"
            opening.Invoke(app.Form, {Nothing, New CancelEventArgs()})
            Assert.False(app.Form.ContextMenuItem_RemoveFromList.Enabled)
            Assert.False(app.Form.ContextMenuItem_SkipCurrentFile.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ClearAllResultsAndShowFolderNamesWorkOnARunQueue()
        Using app As New App()
            app.Queue(app.MakeSet("show"))
            app.Run()
            Assert.Equal("All files are correct.", app.Status(0))
            ' A right-click on a detail line below the queue's length opens the details menu.
            Dim detail As TreeNode = app.Form.Par2TreeView.Nodes(0).Nodes(2)
            detail.EnsureVisible()
            ' EnsureVisible first makes the node's Bounds valid on screen. The right-click point,
            ' 2 pixels inside those bounds, must select that node and show the details menu.
            GetType(MainForm).GetMethod("Par2TreeView_MouseUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app.Form, {Nothing, New MouseEventArgs(MouseButtons.Right, 1, detail.Bounds.X + 2, detail.Bounds.Y + 2, 0)})
            Assert.Same(detail, app.Form.Par2TreeView.SelectedNode)
            Assert.True(app.Form.ContextMenuDetails.Visible)
            app.Form.ContextMenuDetails.Close()
            Assert.True(app.Form.Par2ListView.MultiSelect)
            Select1(app, 0)
            app.Form.ContextMenuItem_ClearAllResults.PerformClick()
            Assert.Equal("Waiting...", app.Status(0))
            app.Form.ContextMenu_ShowFolderFileName.PerformClick()
            ' Folder and file names are joined with a backslash, giving "show\set.par2".
            Assert.Equal("show\set.par2", app.Form.Par2ListView.Items(0).Text)
            Assert.Equal("Folder & File Name", app.Form.Par2ListView.Columns(0).Text)
            ' The choice is written to the settings file. Unchecking it only in memory and then
            ' calling LoadContextMenuStrip must restore True from that file.
            Assert.Contains("ContextMenu_ShowFolderFileName=True", IO.File.ReadAllText(app.Form.StoreSettingsPath))
            app.Form.ContextMenu_ShowFolderFileName.Checked = False
            app.Form.LoadContextMenuStrip()
            Assert.True(app.Form.ContextMenu_ShowFolderFileName.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub TheToolBarClearsTogglesDetailsAndOpensItsDialogs()
        Using app As New App()
            Queue(app, "a.par2")
            Dim details As String = app.Form.ToolButton_Details.Text
            app.Form.ToolButton_Details.PerformClick()
            Assert.NotEqual(details, app.Form.ToolButton_Details.Text)
            ' The details panel is collapsed exactly when the button reads Show Details.
            Assert.Equal(app.Form.ToolButton_Details.Text = "Show Details", app.Form.SplitContainer1.Panel2Collapsed)
            app.Form.ToolButton_About.PerformClick()
            app.Form.ToolButton_Settings.PerformClick()
            app.Form.ToolButton_Donate.PerformClick()
            ' The boxes open in click order, and the Donate button opens the Unlock box.
            Assert.Equal({"About", "Settings", "Unlock"}, app.Boxes)
            Assert.Contains("Version 2.21.0.0", app.BoxTexts)
            app.Form.ToolButton_Clear.PerformClick()
            Assert.Empty(Names(app))
        End Using
    End Sub

    <Fact>
    Public Sub PWhileNothingRunsShowsNoBox()
        Using app As New App()
            ' P with nothing queued or running must open no box. DoEvents lets any queued message
            ' show first.
            Key(app, Keys.P)
            Application.DoEvents()
            Assert.Empty(app.Boxes)
        End Using
    End Sub

    <Fact>
    Public Sub HHidesTheWindowToTheTrayAndTheIconBringsItBack()
        Using app As New App()
            ' H hides the form and shows the tray icon. A left click on the icon restores the
            ' window and hides the icon again, and the Hide button hides the window once more.
            Key(app, Keys.H)
            Assert.False(app.Form.Visible)
            Assert.True(app.Form.NotifyIcon1.Visible)
            GetType(MainForm).GetMethod("NotifyIcon1_MouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(app.Form, {Nothing, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)})
            Assert.True(app.Form.Visible)
            Assert.False(app.Form.NotifyIcon1.Visible)
            app.Form.ToolButton_Hide.PerformClick()
            Assert.False(app.Form.Visible)
        End Using
    End Sub

End Class
