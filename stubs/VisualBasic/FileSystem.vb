' Stand-in for My.Computer.FileSystem (Visual Basic's FileSystemProxy), compiled into the program. Under
' Mono, FileSystemProxy.DeleteFile hands the file to DeleteDirectory, which throws
' DirectoryNotFoundException for a file that exists. Here DeleteFile and DeleteDirectory with
' RecycleOption.SendToRecycleBin move the file or folder to the user's trash as the desktop does
' (freedesktop.org trash: $XDG_DATA_HOME/Trash, by default ~/.local/share/Trash, with files/ and
' info/<name>.trashinfo); every other member the program calls hands on to
' Microsoft.VisualBasic.FileIO.FileSystem.
Imports System.Collections.ObjectModel
Imports System.IO
Imports Microsoft.VisualBasic.FileIO
Imports VBFileSystem = Microsoft.VisualBasic.FileIO.FileSystem

Namespace My

    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property FileSystem As New FileSystemStandIn
    End Class

    Friend Class FileSystemStandIn

        Public ReadOnly Property SpecialDirectories As New Microsoft.VisualBasic.FileIO.SpecialDirectories

        Public Sub CopyFile(ByVal sourceFileName As String, ByVal destinationFileName As String, ByVal overwrite As Boolean)
            VBFileSystem.CopyFile(sourceFileName, destinationFileName, overwrite)
        End Sub

        Public Sub CreateDirectory(ByVal directory As String)
            VBFileSystem.CreateDirectory(directory)
        End Sub

        ''' <summary>
        ''' When recycling, showUI is ignored here, so no dialog or cancel option ever appears; the
        ''' Visual Basic method can show progress and confirmation dialogs for UIOption.AllDialogs.
        ''' </summary>
        Public Sub DeleteDirectory(ByVal directory As String, ByVal showUI As UIOption, ByVal recycle As RecycleOption)
            If recycle = RecycleOption.SendToRecycleBin Then
                If Not IO.Directory.Exists(directory) Then Throw New DirectoryNotFoundException(directory)
                MoveToTrash(directory, True)
            Else
                VBFileSystem.DeleteDirectory(directory, showUI, recycle)
            End If
        End Sub

        ''' <summary>
        ''' As with folders, showUI is ignored when the file is recycled.
        ''' </summary>
        Public Sub DeleteFile(ByVal file As String, ByVal showUI As UIOption, ByVal recycle As RecycleOption)
            If recycle = RecycleOption.SendToRecycleBin Then
                If Not IO.File.Exists(file) Then Throw New FileNotFoundException(file)
                MoveToTrash(file, False)
            Else
                VBFileSystem.DeleteFile(file, showUI, recycle)
            End If
        End Sub

        Public Function DirectoryExists(ByVal directory As String) As Boolean
            Return VBFileSystem.DirectoryExists(directory)
        End Function

        Public Function FileExists(ByVal file As String) As Boolean
            Return VBFileSystem.FileExists(file)
        End Function

        Public Function GetDriveInfo(ByVal drive As String) As DriveInfo
            Return VBFileSystem.GetDriveInfo(drive)
        End Function

        Public Function GetFiles(ByVal directory As String, ByVal searchType As Microsoft.VisualBasic.FileIO.SearchOption, ByVal ParamArray wildcards As String()) As ReadOnlyCollection(Of String)
            Return VBFileSystem.GetFiles(directory, searchType, wildcards)
        End Function

        Public Function GetParentPath(ByVal path As String) As String
            Return VBFileSystem.GetParentPath(path)
        End Function

        Public Sub MoveDirectory(ByVal sourceDirectoryName As String, ByVal destinationDirectoryName As String, ByVal overwrite As Boolean)
            VBFileSystem.MoveDirectory(sourceDirectoryName, destinationDirectoryName, overwrite)
        End Sub

        Public Function ReadAllText(ByVal file As String) As String
            Return VBFileSystem.ReadAllText(file)
        End Function

        Public Sub RenameDirectory(ByVal directory As String, ByVal newName As String)
            VBFileSystem.RenameDirectory(directory, newName)
        End Sub

        Public Sub RenameFile(ByVal file As String, ByVal newName As String)
            VBFileSystem.RenameFile(file, newName)
        End Sub

        Public Sub WriteAllText(ByVal file As String, ByVal text As String, ByVal append As Boolean)
            VBFileSystem.WriteAllText(file, text, append)
        End Sub

        Public Sub WriteAllText(ByVal file As String, ByVal text As String, ByVal append As Boolean, ByVal encoding As System.Text.Encoding)
            VBFileSystem.WriteAllText(file, text, append, encoding)
        End Sub

        ' Writes info/<name>.trashinfo (the original path and the time), then moves the item to
        ' files/<name>; a name already in the trash gets ".2", ".3" ... appended.
        Private Shared Sub MoveToTrash(ByVal item As String, ByVal isFolder As Boolean)
            Dim full As String = Path.GetFullPath(item.Replace("\"c, Path.DirectorySeparatorChar))
            Dim data As String = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
            If String.IsNullOrEmpty(data) Then data = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), ".local", "share")
            Dim files As String = IO.Directory.CreateDirectory(Path.Combine(data, "Trash", "files")).FullName
            Dim info As String = IO.Directory.CreateDirectory(Path.Combine(data, "Trash", "info")).FullName
            Dim name As String = Path.GetFileName(full)
            Dim number As Integer = 1
            Do While IO.File.Exists(Path.Combine(files, name)) OrElse IO.Directory.Exists(Path.Combine(files, name)) OrElse IO.File.Exists(Path.Combine(info, name & ".trashinfo"))
                number += 1
                name = Path.GetFileName(full) & "." & number
            Loop
            Dim infoFile As String = Path.Combine(info, name & ".trashinfo")
            IO.File.WriteAllText(infoFile, "[Trash Info]" & vbLf & "Path=" & String.Join("/", full.Split("/"c).Select(AddressOf Uri.EscapeDataString)) & vbLf & "DeletionDate=" & DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss") & vbLf)
            Try
                If isFolder Then IO.Directory.Move(full, Path.Combine(files, name)) Else IO.File.Move(full, Path.Combine(files, name))
            Catch
                ' If the move fails, the .trashinfo just written is deleted before the error is
                ' rethrown, so the trash never holds an entry without its item.
                IO.File.Delete(infoFile)
                Throw
            End Try
        End Sub

    End Class

End Namespace
