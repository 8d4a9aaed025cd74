' Holds the state of a Windows Forms window: public option fields that start off, empty or at 1,
' integer outcome counters that start at zero, private working fields, and several ListBox objects
' used as plain in-memory lists. Field initializers run when an instance is built, after the base
' Form constructor and before InitializeComponent in New, so every ListBox and default value
' already exists when the designer setup runs. Dispose releases the designer component container
' and then the base form.
Imports unziplibs


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Par2MultiChecker
    Inherits System.Windows.Forms.Form

#Region "Declarations"

    ''' <summary>
    ''' Designer container for components that need disposal; Dispose only touches it when it is not
    ''' Nothing.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
    Private AnotherScan As Boolean = False
    Public StoreSettingsInAppData As Boolean = False
    Public StoreSettingsPath As String = ""
    Private IsPortableLic As Boolean = False
    ''' <summary>
    ''' Has no initializer, so it starts at 0 like every other uninitialized Integer here.
    ''' </summary>
    Private LimitedPar2ListView As Integer
    Public Code As String = ""
    ''' <summary>
    ''' These ListBox fields are built with New at construction and are not added to any control
    ''' collection in this declaration, so they act as ordered string lists even though they are
    ''' visual controls.
    ''' </summary>
    Public ListBoxLogger As New System.Windows.Forms.ListBox
    Public HDDDrives As New System.Windows.Forms.ListBox
    Public IsPortable As Boolean = False
    Public SubFoldersListBox As New System.Windows.Forms.ListBox
    ''' <summary>
    ''' Kept as text rather than a number, with "/vl0" as the starting value.
    ''' </summary>
    Public VerificationLevel As String = "/vl0"
    Public MeText As String = ""
    Private IsAvailable As Boolean
    Private AvailableVersion As String
    Private AvailableVersionInfo As String
    Private EnableTaskBar As Boolean = True
    Public MainDropVolSampleSub As Boolean = False
    Public MainDropSubFiles As Boolean = False
    Public MainDropSFVMD5Files As Boolean = False
    Public MainCreateHash As Boolean = False
    Public MainReCheckHash As Boolean = False
    Public MainExpandScrollDetails As Boolean = False
    Public MainCollapseDetails As Boolean = False
    Public MainOnTop As Boolean = False
    Public MainShowDetails As Boolean = False
    Public MainStartScan As Boolean = False
    Public MainShowDone As Boolean = False
    Public MainRememberFormSize As Boolean = False
    Public MainPlayBeepSound As Boolean = False
    Public SnapToDesktopScreen As Boolean = False
    Public Use2Process As Boolean = False
    Public DeletePar2 As Boolean = False
    Public DeletePar2VolumeFiles As Boolean = False
    Public DeleteSplited As Boolean = False
    Public DeleteRar As Boolean = False
    Public DeleteUnwanted As Boolean = False
    Public DeleteUnwantedExtentions As String = ""
    Public DeletePermanently As Boolean = False
    Public DeleteAllFiles As Boolean = False
    Public DeleteZip As Boolean = False
    Public DeleteAdditional As Boolean = False
    Public ForceDeleteUnwanted As Boolean = False
    Public MonitorPar2 As Boolean = False
    ''' <summary>
    ''' Both monitor time values start at 1, not 0, unlike the outcome counters below.
    ''' </summary>
    Public MonitorPar2Time As Integer = 1
    Public MonitorPath As Boolean = False
    Public MonitorPathTime As Integer = 1
    Public MonitorFolderPath As String = ""
    Public RARAutoExtract As Boolean = False
    Public RARAutoExtractNames As String = ""
    Public RARExtractSameLocation As Boolean = False
    Public RARExtractToOtherLocation As Boolean = False
    Public RARExtractToOtherLocationPath As String = ""
    Public RARAppendFoldername As Boolean = False
    Public RARAppendArchiveName As Boolean = False
    Public RARJustAsIs As Boolean = False
    Public RARRenameExtractedFiles As Boolean = False
    Public RARRenameExtractedFilesCharacters As String = ""
    Public RAREnableSmartExtractions As Boolean = False
    Public RARPassList As String = ""
    Public MoveFolderTo As Boolean = False
    Public MoveFolderToPath As String = ""
    Public FolderRename As Boolean = False
    Public FolderRenameRemoveUnwantedCharacters As Boolean = False
    Public FolderRenameRemoveUnwantedCharactersList As String = ""
    Public FolderRenameFixGroups As Boolean = False
    Public IncludeSubFolders As Boolean = False
    Public ZIPExtract As Boolean = False
    Public ZIPExtractToSameLocation As Boolean = False
    Public ZIPExtractToAnotherLocation As Boolean = False
    Public ZIPExtractToAnotherLocationPath As String = ""
    Public ZIPAppendFoldername As Boolean = False
    Public ZIPAppendArchiveName As Boolean = False
    Public ZIPJustAsIs As Boolean = False
    Public ZIPEnableSmartExtractions As Boolean = False
    Public ZIPPassList As String = ""
    ''' <summary>
    ''' The Done_ counters all start at zero for each new form instance; nothing here resets them,
    ''' so any reset between runs has to be done explicitly.
    ''' </summary>
    Public Done_Completed As Integer = 0
    Public Done_Repaired As Integer = 0
    Public Done_Extracted As Integer = 0
    Public Done_FolderMoved As Integer = 0
    Public Done_FolderRenamed As Integer = 0
    Public Done_Uncompleted As Integer = 0
    Public Done_Corrupted As Integer = 0
    Public Done_ExtractionFailed As Integer = 0
    Public Done_FolderMoveError As Integer = 0
    Public Done_FolderRenameError As Integer = 0
    Public Done_PAR2FileNotExist As Integer = 0
    Public Done_Cancelled As Integer = 0
    Private FilePath As String
    Private FileName As String
    Private DirPath As String
    Private DirName As String
    Public ListBoxPar2Draged As New System.Windows.Forms.ListBox
    Public ListBoxDropped As New System.Windows.Forms.ListBox
    Private iQueuedPAR2 As Integer = 0
    Private iQueuedSFV As Integer = 0
    Private iQueuedMD5 As Integer = 0
    Private ExistsFiles As Integer = 0
    Private eData_SFV_MD5_ProgressFiles As Integer
    ''' <summary>
    ''' Chr(34) is the double-quote character, held as a one-character string so it can be
    ''' concatenated around text.
    ''' </summary>
    Private QuotationMark As String = Chr(34)
    Private Par2FilePath As String = ""
    Private Par2ListViewStatus As String = ""
    Private Par2ListView_TotalItemCount As Integer = 0
    Private Par2ItemsNumber As Integer = 0
    ''' <summary>
    ''' Stays Nothing until a process is assigned, so any member access before that throws.
    ''' </summary>
    Private Par2ProcessInfo As System.Diagnostics.Process
    Private Par2fileExists As Boolean
    ''' <summary>
    ''' Evaluated once at construction from the application directory; a directory of D:\Tools gives
    ''' D:\Tools\Par2HashFiles\, and the trailing backslash lets a file name be appended directly.
    ''' </summary>
    Public Par2HashFiles As String = My.Application.Info.DirectoryPath & "\Par2HashFiles\"
    Private ReadyToRepair As Boolean = False
    Public IsMarquee As Boolean = False
    Private splitedFilesList As New System.Windows.Forms.ListBox
    Private joinList As New System.Windows.Forms.ListBox
    Private mergedfiles As String
    Private join_error As String
    Private join_result As String
    Private file_joined As Boolean = False
    Private ExceedPars As Boolean
    ''' <summary>
    ''' The eData fields have no initializers, so the String ones start as Nothing rather than an
    ''' empty string, and comparisons or concatenations should allow for that.
    ''' </summary>
    Private eData As String
    Private eDataFiles As String
    Private eDataPar2 As String
    Private eDataSlice As String
    Private eDataSlicePar2 As String
    Private eDataFinal As String
    Private eDataInputSliceCount As String
    Private eDataTotalFiles As String
    Private eDataTotalCompletedFiles As Integer
    Private eDataTotalUncompletedFiles As Integer
    Private eDataTotalMisnamedFiles As Integer
    Private eDataTotalMissingFiles As Integer
    Private eDataTotalRepaired As Integer
    Private eDataNotEnoughSpace As String
    Private eDataNotEnoughSpaceToCreate As String
    Private eDataTotalBlocksNeeded As String
    Private eDataTotalRecoveryBlocksAvailable As String
    Private eDataSliceProgress As String
    Private eDataSliceProgressTotal As Integer
    Private eDataOK As Boolean
    Private eDataIsAborted As Boolean
    Private eDataInvalidPar2 As Boolean
    Private ListBoxPar2 As New System.Windows.Forms.ListBox
    Private ListBoxPar2Vol As New System.Windows.Forms.ListBox
    Private ListBoxArchives As New System.Windows.Forms.ListBox
    Private ListBoxSplitted As New System.Windows.Forms.ListBox
    Private ListBoxArchivesSmartExtractions As New System.Windows.Forms.ListBox
    Private eDataTryToRepair As Boolean
    Private PAR2RecoveryFilesCount As Integer
    Private SplitPar2Data As Boolean
    Private IsThereIsSplittedFiles As Boolean = False
    Private InputFileSlicelost As Integer
    Private VerifyRepair As Boolean = False
    ''' <summary>
    ''' An untyped ArrayList, so items come back as Object and need a cast.
    ''' </summary>
    Private AdditionalFilesList As ArrayList = New ArrayList()
    ''' <summary>
    ''' Starts at -1, outside the range of zero-based indexes, while the related count and block
    ''' fields start at 0.
    ''' </summary>
    Private AdditionalFilesNode As Integer = -1
    Private AdditionalFilesCount As Integer = 0
    Private AdditionalFilesBlocks As Integer = 0
    Private IsAdditionalFilesFound As Boolean = False
    Private SplitedName As String = ""
    Private SplitedBlocks As Integer = 0
    ''' <summary>
    ''' Dim at class level declares Private fields, so these behave the same as the Private
    ''' declarations above.
    ''' </summary>
    Dim DeletingInfo As String = ""
    Dim DeletingFilesCount As Integer
    Dim FolderMovingErrNum As Integer = 0
    Dim FolderMovedOK As Integer = 0
    Dim FolderErrorDescription As String = ""
    Dim ErrorRenaming As String = ""
    Dim FolderRenamed As String
    ''' <summary>
    ''' Declared with no type, so it is Object and holds whatever value is assigned, resolved late
    ''' at run time.
    ''' </summary>
    Dim DirSize
    Dim SearchTerm As String = ""
    Dim SearchURL As String = ""
    Dim ArchivesType As String
    Dim ARCHIVE_ERROR As Boolean
    Dim OperationSkipped As Boolean
    Dim ExtractionsPaused As Boolean
    ''' <summary>
    ''' Starts as Nothing, so an instance must be created and assigned before any member is used.
    ''' </summary>
    Dim RarDecompressor As Decompressor = Nothing
    Dim UnRARListBox As New System.Windows.Forms.ListBox
    Private ExtractedRARCount As Integer
    Private ErrorsNum As Integer
    Private ArchiveCRCErrors As String
    Private ExtractedFailedRARCount As Integer
    Private Extracted As String
    Private ExtractedAndRenamed As String
    Private IsRar As Boolean
    Private Iszip As Boolean
    Private UpdateProgress As Integer = 0
    ''' <summary>
    ''' The retry flag starts False and its error text starts empty.
    ''' </summary>
    Private _retrypass As Boolean = False
    Private _retrypasserror As String = ""
    Private SmartOperationIsOK As Boolean = False
    Dim ZipUndeleteListBox As New System.Windows.Forms.ListBox
    Dim ZipListBox As New System.Windows.Forms.ListBox
    ''' <summary>
    ''' Public so code outside the form can read or set the entry totals; both start at 0.
    ''' </summary>
    Public TotalEntriesCount As Integer
    Public CurrentEntriesCount As Integer
    Dim zipname As String = ""
    Private ZIPErrors As Boolean = False
    Private ZIPSmartOperationIsOK As Boolean = False

#End Region

#Region "Components"

    ''' <summary>
    ''' WithEvents lets methods bind to these objects with Handles clauses; assigning a new instance
    ''' to one of these fields moves those handlers to the new object.
    ''' </summary>
    Friend WithEvents ContextMenuItem_Down As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Each BackgroundWorker runs its DoWork handler on a thread-pool thread, so form controls must
    ''' not be touched directly from inside that handler.
    ''' </summary>
    Friend WithEvents BackgroundWorker_SubFolders As System.ComponentModel.BackgroundWorker
    Friend WithEvents Label_Percent As System.Windows.Forms.Label
    Friend WithEvents Label_Progress As System.Windows.Forms.Label
    Friend WithEvents Label_Status As System.Windows.Forms.Label
    Friend WithEvents ProgressBar_Progress As System.Windows.Forms.ProgressBar
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label_Scanning As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel3 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents ContextMenuItem_DeleteHash As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents BackgroundWorker_Updates As System.ComponentModel.BackgroundWorker


#End Region

    ''' <summary>
    ''' InitializeComponent creates and lays out the designer controls; the fields above are already
    ''' initialized when it runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' DebuggerNonUserCode makes the debugger step over this method by default.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Form is always disposed, even if disposing the container
        ' throws.
        Try
            ' When disposing is False, the call comes from finalization, and other managed objects
            ' must not be touched, so only the base class runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Passes the same flag on so the Form releases its own handle and child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
