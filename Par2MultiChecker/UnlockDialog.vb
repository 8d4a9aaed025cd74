Imports System.Security.Cryptography
Imports System.Text

Public Class UnlockDialog
    Shared DES As New TripleDESCryptoServiceProvider

    Shared MD5 As New MD5CryptoServiceProvider

    Private Sub Par2MultiCheclerUnlockDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Matches the main form's TopMost setting so the dialog is not hidden behind it, and On
        ' Error Resume Next ignores any failure here.
        If Par2MultiChecker.TopMost = True Then Me.TopMost = True Else Me.TopMost = False
        Me.Focus()

    End Sub

    Private Sub Button_Close_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_Close.Click
        Me.Close()

    End Sub

    Public Shared Function MD5Hash(ByVal value As String) As Byte()

        ' The string is ASCII-encoded before hashing, so each non-ASCII character becomes '?'
        ' first. The result is always 16 bytes from the shared MD5 instance.
        Return MD5.ComputeHash(ASCIIEncoding.ASCII.GetBytes(value))

    End Function

    Private Function getHDDHex(ByVal str As String) As String

        Dim asc As New System.Text.UTF7Encoding
        Dim bytes = asc.GetBytes(str)
        Dim sb As New System.Text.StringBuilder()
        For Each b As Byte In bytes
            ' Hex does not pad, so byte 10 adds "A" and byte 31 adds "1F". Different inputs can
            ' therefore produce the same string.
            sb.Append(Hex(b))

        Next
        Return sb.ToString

    End Function

    Private Sub Button_UnlockIt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_UnlockIt.Click
        Try

            Dim openfiledialog As New System.Windows.Forms.OpenFileDialog
            With openfiledialog
                .Title = "Open Par2MultiChecker License Key"
                .Filter = "LicenseKey |Par2MultiChecker.lic"
                .RestoreDirectory = True
                .ValidateNames = True
                .Multiselect = False
                .CheckFileExists = True
                If openfiledialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                    ' Checked again because a user can type any name in the dialog. Only a file
                    ' named exactly Par2MultiChecker.lic is accepted.
                    If System.IO.Path.GetFileName(.FileName) = "Par2MultiChecker.lic" Then
                        ' Removes the ini file name from the settings path to get its folder, and
                        ' copies the key there. An existing key is overwritten.
                        My.Computer.FileSystem.CopyFile(.FileName, Par2MultiChecker.StoreSettingsPath.Replace("\Par2MultiChecker.ini", "") & "\Par2MultiChecker.lic", True)
                        Dim installlic As MsgBoxResult = MsgBox("License Key is Installed, Restart Par2MultiChecker to Verify it?", vbInformation + vbYesNo + MsgBoxStyle.MsgBoxSetForeground, "License")
                        ' Either answer disables the button. Only Yes restarts the application,
                        ' which the message says is when the key gets verified.
                        If installlic = vbNo Then
                            Button_UnlockIt.Enabled = False
                        ElseIf installlic = vbYes Then
                            Button_UnlockIt.Enabled = False
                            Application.Restart()
                        End If
                    Else
                        MsgBox("This is Not a License Key!", vbExclamation + MsgBoxStyle.MsgBoxSetForeground, "License Error")
                    End If
                End If
            End With
        Catch ex As Exception
            ' Reports any exception from the file dialog or the copy, including its message.
            MsgBox("Error While Installing License!" & vbCrLf & ex.Message, vbExclamation + MsgBoxStyle.MsgBoxSetForeground, "License Error")
        End Try
    End Sub

    Private Sub Button_2WaystoUnlockHow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button_2WaystoUnlockHow.Click
        ' Closes this dialog before GetaLic is shown modally.
        Me.Close()
        GetaLic.ShowDialog()
    End Sub

End Class
