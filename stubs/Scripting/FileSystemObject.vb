' Stand-in for the Windows scripting runtime's Scripting.FileSystemObject (COM), which the program
' creates with CreateObject to read a folder's size. There is no COM here: CreateObject finds this
' class by its ProgId. The size is summed from the folder's files, subfolders included.
Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("Scripting.FileSystemObject")>
Public Class FileSystemObject

    Public Function GetFolder(ByVal folderPath As String) As Folder
        Return New Folder(folderPath)
    End Function

End Class

Public Class Folder

    Private ReadOnly folder As DirectoryInfo

    Friend Sub New(ByVal folderPath As String)
        folder = New DirectoryInfo(folderPath)
        If Not folder.Exists Then Throw New DirectoryNotFoundException(folderPath)
    End Sub

    Public ReadOnly Property Size As Long
        Get
            Return folder.GetFiles("*", SearchOption.AllDirectories).Sum(Function(f) f.Length)
        End Get
    End Property

End Class
