Imports System.IO

''' <summary>What DragDropFiles queues: the path shared by the command line, a second start, a drop and Ctrl+F / Ctrl+D.</summary>
Public Class QueueTests

    ''' <summary>
    ''' Builds a "queue" folder under the test's data folder and returns it, so a test can queue the
    ''' whole folder. The files are written empty, so the outcomes these tests check depend only on
    ''' the file names.
    ''' </summary>
    Private Shared Function Folder(ByVal app As App, ByVal ParamArray names As String()) As String
        Dim dir As String = Path.Combine(app.Data, "queue")
        Directory.CreateDirectory(dir)
        For Each name As String In names
            File.WriteAllText(Path.Combine(dir, name), "")
        Next
        Return dir
    End Function

    Private Shared Function Queued(ByVal app As App) As String()
        ' Reads the file name from sub-item 2 of each list row in row order. The tests compare
        ' whole arrays, so the order of the rows is part of what they check.
        Return app.Form.Par2ListView.Items.Cast(Of ListViewItem)().Select(Function(i) Path.GetFileName(i.SubItems(2).Text)).ToArray()
    End Function

    <Fact>
    Public Sub AFolderQueuesOneEntryPerSetWithoutVolumeSampleAndSubsFiles()
        Using app As New App()
            ' Of the six names, only the plain movie.par2 is expected. The volumes, the -sample
            ' and .subs sets and the .sfv file are all left out while both drop options are at
            ' their defaults.
            app.Queue(Folder(app, "movie.par2", "movie.vol00+01.par2", "movie.vol01+02.par2", "movie-sample.par2", "movie.subs.par2", "movie.sfv"))
            Assert.Equal({"movie.par2"}, Queued(app))
            Assert.Equal("Waiting...", app.Status(0))
            ' The status label counts the queued entries in total and by kind (PAR2, SFV, MD5).
            Assert.Equal("Queued files : ( 1 ) - PAR2 ( 1 ) - SFV ( 0 ) - MD5 ( 0 )", app.Form.Label_Status.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ASetOfVolumesAloneQueuesItsFirstVolume()
        Using app As New App()
            app.Queue(Folder(app, "movie.vol01+02.par2", "movie.vol00+01.par2"))
            ' The pattern accepts either volume name. The test does not fix which of the two
            ' counts as the first.
            Assert.Matches("^movie\.vol0\d\+0\d\.par2$", Assert.Single(Queued(app)))
        End Using
    End Sub

    <Fact>
    Public Sub TheSubsAndChecksumOptionsQueueThoseFilesAndTwoSetsInAFolderAreMarked()
        Using app As New App()
            app.Form.MainDropSubFiles = True
            app.Form.MainDropSFVMD5Files = True
            app.Queue(Folder(app, "movie.par2", "movie.subs.par2", "movie-sample.par2", "extra.sfv", "other.md5"))
            ' With both options on, the subs set and the two checksum files are queued but the
            ' sample set is still left out. The rows come out in name order, not in the order the
            ' files were created.
            Assert.Equal({"extra.sfv", "movie.par2", "movie.subs.par2", "other.md5"}, Queued(app))
            Assert.Equal("Duplicated Folder!", app.Form.Par2ListView.Items(0).SubItems(4).Text)
            ' Only rows 0 and 3, extra.sfv and other.md5, are checked for the "Duplicated Folder!"
            ' mark in sub-item 4.
            Assert.Equal("Duplicated Folder!", app.Form.Par2ListView.Items(3).SubItems(4).Text)
        End Using
    End Sub

    <Fact>
    Public Sub AFileQueuedAgainIsFlaggedAndNotAddedTwice()
        Using app As New App()
            Dim dir As String = Folder(app, "movie.par2")
            app.Queue(dir)
            ' This queues the file that was already queued through its folder. The list keeps one
            ' row, and the error shown on the status label gives the count of repeats.
            app.Queue(Path.Combine(dir, "movie.par2"))
            Assert.Single(Queued(app))
            Assert.Equal("1 file(s) are already exist in the queued list!", app.Form.ErrorProvider1.GetError(app.Form.Label_Status))
        End Using
    End Sub

    <Fact>
    Public Sub IncludeSubfoldersQueuesTheSetsBelowADroppedFolder()
        Using app As New App()
            For Each name As String In {"one", "two"}
                Directory.CreateDirectory(Path.Combine(app.Data, "top", name))
                File.WriteAllText(Path.Combine(app.Data, "top", name, name & ".par2"), "")
            Next
            ' The add step ends on the form's thread, as a drop's does.
            Dim completedOn As Integer = 0
            ' completedOn stays 0 until the handler runs, so the wait below can tell that the
            ' completion event has fired.
            AddHandler app.Form.Par2BackgroundWorkerDragDrop.RunWorkerCompleted, Sub() completedOn = Threading.Thread.CurrentThread.ManagedThreadId
            ' The folder goes into SubFoldersListBox before the worker starts. The test relies on
            ' the worker taking its folders from that list.
            app.Form.SubFoldersListBox.Items.Add(Path.Combine(app.Data, "top"))
            app.Form.BackgroundWorker_SubFolders.RunWorkerAsync()
            ' The wait ends only when there are two rows, both workers are idle and the completion
            ' handler has run. Waiting for the row count alone could end before the add step
            ' finishes.
            Assert.True(App.RunUntil(Function() app.Form.Par2ListView.Items.Count = 2 AndAlso Not app.Form.BackgroundWorker_SubFolders.IsBusy AndAlso Not app.Form.Par2BackgroundWorkerDragDrop.IsBusy AndAlso completedOn <> 0))
            Assert.Equal({"one.par2", "two.par2"}, Queued(app))
            ' The completion handler ran on the test's own thread, which owns the form, rather
            ' than on a worker thread.
            Assert.Equal(Threading.Thread.CurrentThread.ManagedThreadId, completedOn)
        End Using
    End Sub

End Class
