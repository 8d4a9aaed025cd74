''' <summary>
''' Shows the totals held in Par2MultiChecker's Done_ counters when the dialog loads, and sets every
''' one of those counters back to zero when OK is clicked, just before the dialog closes.
''' </summary>
Public Class DoneDialog

    Private Sub DoneDialog_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Copies the main window's on-top setting, so the dialog does not sit behind a window that
        ' stays on top; otherwise TopMost is turned off.
        If Par2MultiChecker.TopMost = True Then
            Me.TopMost = True
            Me.TopLevel = True
        Else
            Me.TopMost = False
        End If
        ' Each label joins its caption with the current counter, and the & operator turns the
        ' number into text, so a value of 3 gives "Completed: 3".
        Label_Completed.Text = "Completed: " & Par2MultiChecker.Done_Completed
        Label_Repaired.Text = "Repaired: " & Par2MultiChecker.Done_Repaired
        Label_Extracted.Text = "Extracted: " & Par2MultiChecker.Done_Extracted
        Label_FolderMoved.Text = "Folder Moved: " & Par2MultiChecker.Done_FolderMoved
        Label_FolderRenamed.Text = "Folder Renamed:  " & Par2MultiChecker.Done_FolderRenamed
        Label_Uncompleted.Text = "Uncompleted: " & Par2MultiChecker.Done_Uncompleted
        Label_Corrupted.Text = "Corrupted: " & Par2MultiChecker.Done_Corrupted
        Label_ExtractionFailed.Text = "Extraction Failed: " & Par2MultiChecker.Done_ExtractionFailed
        Label_FolderMoveError.Text = "Folder Move Error: " & Par2MultiChecker.Done_FolderMoveError
        Label_FolderRenameError.Text = "Folder Rename Error: " & Par2MultiChecker.Done_FolderRenameError
        Label_PAR2FileNotExist.Text = "File Not Exist: " & Par2MultiChecker.Done_PAR2FileNotExist
        Label_Cancelled.Text = "Cancelled: " & Par2MultiChecker.Done_Cancelled
    End Sub

    Private Sub Button_OK_Click(sender As System.Object, e As System.EventArgs) Handles Button_OK.Click
        ' Resets all twelve counters before closing, so the next summary starts counting from
        ' zero.
        Par2MultiChecker.Done_Completed = 0
        Par2MultiChecker.Done_Repaired = 0
        Par2MultiChecker.Done_Extracted = 0
        Par2MultiChecker.Done_FolderMoved = 0
        Par2MultiChecker.Done_FolderRenamed = 0
        Par2MultiChecker.Done_Uncompleted = 0
        Par2MultiChecker.Done_Corrupted = 0
        Par2MultiChecker.Done_ExtractionFailed = 0
        Par2MultiChecker.Done_FolderMoveError = 0
        Par2MultiChecker.Done_FolderRenameError = 0
        Par2MultiChecker.Done_PAR2FileNotExist = 0
        Par2MultiChecker.Done_Cancelled = 0
        Me.Close()
    End Sub
End Class
