Imports Ionic.Zip
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Text

Partial Public Class Par2MultiChecker
    Inherits System.Windows.Forms.Form

#Region "Update Declarations"

#End Region

#Region "Codez"
    ''' <summary>
    ''' Shared TripleDES provider used by both license checks. Each decrypt sets its Key from
    ''' MD5Hash just before use, and the provider is cleared afterwards.
    ''' </summary>
    Private Shared DES As New TripleDESCryptoServiceProvider
    ''' <summary>
    ''' Shared MD5 provider behind MD5Hash. VerifyPortable and Verify clear and dispose it after a
    ''' successful decrypt, and clear it when the decrypt fails.
    ''' </summary>
    Private Shared MD5 As New MD5CryptoServiceProvider
    ''' <summary>
    ''' Starts True. The verify routines set it False on the limited path and True after a license
    ''' key decrypts.
    ''' </summary>
    Public Shared IsUnlimitedItems As Boolean = True
    Public Shared VerifyOnly As Boolean = False
    Public Shared FolderRenamingListbox As New ListBox
    ''' <summary>
    ''' Encodes str as UTF-16 little-endian and appends Hex of each byte with no zero padding. So
    ''' "a" (bytes 61 00) becomes "610", and the output length depends on the byte values. GetHash
    ''' compares this form against the .dat text.
    ''' </summary>
    Private Function getHex(ByVal str As String) As String
        Dim encoding As New System.Text.UnicodeEncoding()
        Dim stringBuilder As New StringBuilder()
        For Each b As Byte In encoding.GetBytes(str)
            stringBuilder.Append(Hex(b))
        Next
        Return stringBuilder.ToString()
    End Function
    ''' <summary>
    ''' Writes two uppercase hex digits per byte, so "AB" in ASCII gives "4142". The verify routines
    ''' use it to turn a drive serial into the machine code that is compared with the license Code
    ''' entry.
    ''' </summary>
    Public Shared Function ConvertStringToHex(ByVal input As String, ByVal encoding As System.Text.Encoding) As String
        Dim inputBytes As Byte() = encoding.GetBytes(input)
        Dim hex As New StringBuilder(inputBytes.Length * 2)
        For Each b As Byte In inputBytes
            hex.AppendFormat("{0:X2}", b)
        Next
        Return hex.ToString()
    End Function
    ''' <summary>
    ''' Inverse of ConvertStringToHex for the same encoding: "4142" gives bytes 41 and 42 and
    ''' decodes back to "AB". It expects pairs of hex digits. An odd length makes the last
    ''' Substring(i, 2) throw, and a non-hex pair makes Convert.ToByte throw.
    ''' </summary>
    Public Shared Function ConvertHexToString(ByVal hexInput As String, ByVal encoding As System.Text.Encoding) As String
        Dim numberChars As Integer = hexInput.Length
        ' The array holds half as many bytes as there are characters: 4 characters give upper
        ' bound 1, which is two bytes.
        Dim bytes As Byte() = New Byte(CInt((numberChars / 2) - 1)) {}
        For i As Integer = 0 To numberChars - 1 Step 2
            bytes(CInt(i / 2)) = Convert.ToByte(hexInput.Substring(i, 2), 16)
        Next
        Return encoding.GetString(bytes)
    End Function
    ''' <summary>
    ''' ASCII encoding turns every non-ASCII character into '?', so strings that differ only in such
    ''' characters hash alike. The 16-byte digest is used directly as a two-key TripleDES key.
    ''' </summary>
    Public Shared Function MD5Hash(ByVal value As String) As Byte()
        Return MD5.ComputeHash(System.Text.ASCIIEncoding.ASCII.GetBytes(value))
    End Function
    ''' <summary>
    ''' Adds the first two characters of each drive letter string (for example "C:") to HDDDrives in
    ''' index order. Verify uses list position i as the HDiskInfo drive index. A drive whose lookup
    ''' throws is skipped silently.
    ''' </summary>
    Private Sub GetHDDsToList()
        For i As Integer = 0 To HDiskInfo.GetDriveCount() - 1
            Try
                HDDDrives.Items.Add(HDiskInfo.GetDriveLetter(CByte(i)).Substring(0, 2))
            Catch ex As Exception

            End Try
        Next
    End Sub
    ''' <summary>
    ''' Portable-mode check: the settings and license files sit beside the executable. The machine
    ''' code comes from the drive the program runs from. The license unlocks only when its Code
    ''' entry equals that code and its Key decrypts.
    ''' </summary>
    Private Sub VerifyPortable()
        IsPortableLic = True
        StoreSettingsPath = My.Application.Info.DirectoryPath & "\" & "Par2MultiChecker.ini"
        Dim Code As String = String.Empty
        Dim UserName As String = String.Empty
        Dim EMail As String = String.Empty
        Dim Serial As String = String.Empty
        Dim Key As String = String.Empty
        Dim PlainText As String
        ' For example, "E:\Apps" gives root "E:\", which becomes "E:" once the backslash is
        ' removed. That matches the Substring(0, 2) drive letters compared below.
        Dim rootPath As String = System.IO.Path.GetPathRoot(My.Application.Info.DirectoryPath).Replace("\", "").ToUpper.Trim
        ' After this loop, HDDDrives holds at most the drive the program runs from.
        HDDDrives.Items.Clear()
        For i As Integer = 0 To HDiskInfo.GetDriveCount() - 1
            Try
                If rootPath = HDiskInfo.GetDriveLetter(CByte(i)).Substring(0, 2).ToUpper.Trim Then
                    HDDDrives.Items.Add(HDiskInfo.GetDriveLetter(CByte(i)).Substring(0, 2).ToUpper)
                    ' Each match overwrites Code, so the last matching drive wins.
                    Code = ConvertStringToHex(HDiskInfo.GetSerialNumber(CShort(i)), System.Text.Encoding.Default).ToString()
                    Me.Code = Code
                End If
            Catch ex As Exception

            End Try
        Next
        Try
            ' The .lic path is made by replacing the file name in StoreSettingsPath, so
            ' StoreSettingsPath must end in "\Par2MultiChecker.ini" for the file to be found. All
            ' four values come from section RegInfo of that INI-style file.
            If My.Computer.FileSystem.FileExists(Me.StoreSettingsPath.Replace("\Par2MultiChecker.ini", "\Par2MultiChecker.lic")) = True Then
                UserName = INIClass.INIRead(Me.StoreSettingsPath.Replace("\Par2MultiChecker.ini", "\Par2MultiChecker.lic"), "RegInfo", "UserName")
                EMail = INIClass.INIRead(Me.StoreSettingsPath.Replace("\Par2MultiChecker.ini", "\Par2MultiChecker.lic"), "RegInfo", "Email")
                Serial = INIClass.INIRead(Me.StoreSettingsPath.Replace("\Par2MultiChecker.ini", "\Par2MultiChecker.lic"), "RegInfo", "Code")
                Key = INIClass.INIRead(Me.StoreSettingsPath.Replace("\Par2MultiChecker.ini", "\Par2MultiChecker.lic"), "RegInfo", "Key")
            Else
                ' With no license file, the program runs in limited mode and all four fields get
                ' the same placeholder text.
                Par2MultiChecker.IsUnlimitedItems = False
                UserName = "Free Limited Version"
                EMail = "Free Limited Version"
                Serial = "Free Limited Version"
                Key = "Free Limited Version"
            End If
        Catch ex As Exception
        End Try
        ' Or means a single blank entry is enough to treat the license file as absent.
        If String.IsNullOrEmpty(UserName) = True Or String.IsNullOrEmpty(EMail) = True Or String.IsNullOrEmpty(Serial) = True Or String.IsNullOrEmpty(Key) = True Then
            UserName = "Free Limited Version"
            EMail = "Free Limited Version"
            Serial = "Free Limited Version"
            Key = "Free Limited Version"
        End If
        Try
            ' Unlocking needs the stored Code to equal this drive's hex serial. The placeholder
            ' text contains letters outside 0-9 and A-F, so it can never equal ConvertStringToHex
            ' output.
            If Code = Serial Then
                PlainText = UserName + EMail + Serial
                Dim CipherText As String = Key
                ' The TripleDES key is MD5 of UserName, EMail and Serial joined in that order. A
                ' Key made from any other values will normally fail the padding check in
                ' TransformFinalBlock and throw.
                DES.Key = MD5Hash(PlainText)
                DES.Mode = CipherMode.ECB
                Dim buffer As Byte() = System.Convert.FromBase64String(CipherText)
                ' Acceptance rests on this decrypt completing; the decrypted text is not
                ' inspected, only cleared. Invalid Base64 or bad padding jumps to the Catch below.
                Dim str As String = System.Text.ASCIIEncoding.ASCII.GetString(DES.CreateDecryptor.TransformFinalBlock(buffer, 0, buffer.Length))
                DES.Clear()
                MD5.Clear()
                MD5.Dispose()
                PlainText = String.Empty
                str = String.Empty
                Array.Clear(buffer, 0, buffer.Length)
                ' On success, the title and IsUnlimitedItems are updated, and UnlockDialog is
                ' filled in with its inputs and unlock button disabled.
                Me.Text = "Par2MultiChecker - Ultimate Edition - Unlimited Version"
                Par2MultiChecker.IsUnlimitedItems = True
                UnlockDialog.Text = "Unlocked - Thank you for supporting Par2MultiChecker"
                UnlockDialog.TextBox_UserName.Text = UserName
                UnlockDialog.TextBox_EmailAddress.Text = EMail
                UnlockDialog.TextBox_RegistrationCode.Text = Serial
                UnlockDialog.TextBox_UnlockKey.Text = Key
                UnlockDialog.Button_UnlockIt.Enabled = False
                UnlockDialog.TextBox_UserName.Enabled = False
                UnlockDialog.TextBox_EmailAddress.Enabled = False
                UnlockDialog.TextBox_RegistrationCode.Enabled = False
                UnlockDialog.TextBox_UnlockKey.Enabled = False
                Me.Code = Serial
                UnlockDialog.TextBox_RegistrationCode.Text = Serial
                ' The Contains checks keep repeated runs from logging the same lines twice. The
                ' separator is added only together with a new UserName line.
                If Me.ListBoxLogger.Items.Contains("UserName: " & UserName) = False Then
                    Me.ListBoxLogger.Items.Add("-----------------------------------------------------------------------------------------------------------------------------")
                    Me.ListBoxLogger.Items.Add("UserName: " & UserName)
                End If
                If Me.ListBoxLogger.Items.Contains("Email: " & EMail) = False Then Me.ListBoxLogger.Items.Add("Email: " & EMail)
                If Me.ListBoxLogger.Items.Contains("Code: " & Serial) = False Then Me.ListBoxLogger.Items.Add("Code: " & Serial)
                If Me.ListBoxLogger.Items.Contains("Key: " & Key) = False Then
                    Me.ListBoxLogger.Items.Add("Key: " & Key)
                End If

            Else
                ' Code and Serial differ, so the program stays in limited mode.
                Par2MultiChecker.IsUnlimitedItems = False
            End If
        Catch ex As Exception
            ' On failure, only the providers are cleared; the flag, title and dialog are not
            ' changed here.
            DES.Clear()
            MD5.Clear()
        End Try
    End Sub

    ''' <summary>
    ''' Installed-mode check. It reads the .lic file next to StoreSettingsPath and derives a machine
    ''' code from the system drive for logging. It then compares the license Code with the hex
    ''' serial of each drive listed in HDDDrives. An exception outside the per-drive tries lands in
    ''' the outer Catch.
    ''' </summary>
    Private Sub Verify()
        Dim Code As String = ""
        Dim UserName As String = ""
        Dim EMail As String = ""
        Dim Serial As String = ""
        Dim Key As String = ""
        Dim PlainText As String
        Dim SystemRoot As String = ""
        Try
            If My.Computer.FileSystem.FileExists(Me.StoreSettingsPath.Replace("\Par2MultiChecker.ini", "\Par2MultiChecker.lic")) = True Then
                UserName = INIClass.INIRead(Me.StoreSettingsPath.Replace("\Par2MultiChecker.ini", "\Par2MultiChecker.lic"), "RegInfo", "UserName")
                EMail = INIClass.INIRead(Me.StoreSettingsPath.Replace("\Par2MultiChecker.ini", "\Par2MultiChecker.lic"), "RegInfo", "Email")
                Serial = INIClass.INIRead(Me.StoreSettingsPath.Replace("\Par2MultiChecker.ini", "\Par2MultiChecker.lic"), "RegInfo", "Code")
                Key = INIClass.INIRead(Me.StoreSettingsPath.Replace("\Par2MultiChecker.ini", "\Par2MultiChecker.lic"), "RegInfo", "Key")
            Else
                Par2MultiChecker.IsUnlimitedItems = False
                UserName = "Free Limited Version"
                EMail = "Free Limited Version"
                Serial = "Free Limited Version"
                Key = "Free Limited Version"
            End If
            If String.IsNullOrEmpty(UserName) = True Or String.IsNullOrEmpty(EMail) = True Or String.IsNullOrEmpty(Serial) = True Or String.IsNullOrEmpty(Key) = True Then
                UserName = "Free Limited Version"
                EMail = "Free Limited Version"
                Serial = "Free Limited Version"
                Key = "Free Limited Version"
            End If

            Try
                SystemRoot = ""
                ' The Windows folder root, for example "C:\Windows" giving "c:" after removing the
                ' backslash and lowercasing, is searched for in each HDDDrives entry.
                SystemRoot = Environment.GetFolderPath(Environment.SpecialFolder.Windows).ToString()
                For i As Integer = 0 To HDDDrives.Items.Count - 1
                    If HDDDrives.Items(i).ToString.Trim <> "" Then
                        If HDDDrives.Items(i).ToString.ToLower.Contains(System.IO.Path.GetPathRoot(SystemRoot).Replace("\", "").ToLower) Then
                            Try
                                ' Index i of HDDDrives is passed straight to GetSerialNumber as
                                ' the drive index.
                                Code = ConvertStringToHex(HDiskInfo.GetSerialNumber(CShort(i)), System.Text.Encoding.Default).ToString
                                Exit For
                            Catch ex As Exception

                            End Try
                        End If
                    End If
                Next

            Catch ex As Exception

            End Try

            If String.IsNullOrEmpty(Code) Then
                ' If no entry matched the system drive, drive index 0 supplies the code. An
                ' exception here goes to the outer Catch.
                Code = ConvertStringToHex(HDiskInfo.GetSerialNumber(0), System.Text.Encoding.Default).ToString()
                If Me.ListBoxLogger.Items.Contains("SysCode: " & Code) = False Then
                    Me.ListBoxLogger.Items.Add("SysCode: " & Code)
                End If
            Else
                If Me.ListBoxLogger.Items.Contains("SysCode: " & Code) = False Then
                    Me.ListBoxLogger.Items.Add("SysCode: " & Code)
                End If
            End If

            ' Each drive has its own Try, so a failing serial lookup or failed decrypt moves on to
            ' the next drive. The first drive whose code equals Serial and whose Key decrypts
            ' unlocks the program and ends the loop.
            For i As Integer = 0 To HDDDrives.Items.Count - 1
                Try
                    If Serial = ConvertStringToHex(HDiskInfo.GetSerialNumber(CShort(i)), System.Text.Encoding.Default).ToString Then
                        PlainText = UserName + EMail + Serial
                        Dim CipherText As String = Key
                        DES.Key = MD5Hash(PlainText)
                        DES.Mode = CipherMode.ECB
                        Dim buffer As Byte() = System.Convert.FromBase64String(CipherText)
                        Dim str As String = System.Text.ASCIIEncoding.ASCII.GetString(DES.CreateDecryptor.TransformFinalBlock(buffer, 0, buffer.Length))
                        DES.Clear()
                        ' Unlike VerifyPortable, this path also disposes DES.
                        DES.Dispose()
                        MD5.Clear()
                        MD5.Dispose()
                        PlainText = String.Empty
                        str = String.Empty
                        Array.Clear(buffer, 0, buffer.Length)
                        Me.Text = "Par2MultiChecker - Ultimate Edition - Unlimited Version"

                        Par2MultiChecker.IsUnlimitedItems = True

                        UnlockDialog.Text = "Unlocked - Thank you for supporting Par2MultiChecker"
                        UnlockDialog.TextBox_UserName.Text = UserName
                        UnlockDialog.TextBox_EmailAddress.Text = EMail
                        UnlockDialog.TextBox_RegistrationCode.Text = Serial
                        UnlockDialog.TextBox_UnlockKey.Text = Key
                        UnlockDialog.Button_UnlockIt.Enabled = False
                        UnlockDialog.TextBox_UserName.Enabled = False
                        UnlockDialog.TextBox_EmailAddress.Enabled = False
                        UnlockDialog.TextBox_RegistrationCode.Enabled = False
                        UnlockDialog.TextBox_UnlockKey.Enabled = False
                        Me.Code = Serial
                        UnlockDialog.TextBox_RegistrationCode.Text = Serial
                        If Me.ListBoxLogger.Items.Contains("UserName: " & UserName) = False Then
                            Me.ListBoxLogger.Items.Add("-----------------------------------------------------------------------------------------------------------------------------")
                            Me.ListBoxLogger.Items.Add("UserName: " & UserName)
                        End If
                        If Me.ListBoxLogger.Items.Contains("Email: " & EMail) = False Then Me.ListBoxLogger.Items.Add("Email: " & EMail)
                        If Me.ListBoxLogger.Items.Contains("Code: " & Serial) = False Then Me.ListBoxLogger.Items.Add("Code: " & Serial)
                        If Me.ListBoxLogger.Items.Contains("Key: " & Key) = False Then
                            Me.ListBoxLogger.Items.Add("Key: " & Key)
                        End If
                        Exit For
                    End If
                Catch ex As Exception
                End Try
            Next

            If Par2MultiChecker.IsUnlimitedItems = False Then
                ' In the limited branch, Me.Code gets the machine code computed above rather than
                ' the license Code, and the unlock button is enabled.
                Me.Code = Code
                ' A Serial made only of spaces is replaced by the machine code before it is
                ' logged.
                If Serial.Trim(New Char() {CChar(" ")}) = "" Then Serial = Code
                Me.Text = "Par2MultiChecker - Ultimate Edition - Limited Version!"
                Par2MultiChecker.IsUnlimitedItems = False
                UnlockDialog.Text = "Unlock"
                If Me.ListBoxLogger.Items.Contains("UserName: " & UserName) = False Then
                    Me.ListBoxLogger.Items.Add("-----------------------------------------------------------------------------------------------------------------------------")
                    Me.ListBoxLogger.Items.Add("UserName: " & UserName)
                End If
                If Me.ListBoxLogger.Items.Contains("Email: " & EMail) = False Then Me.ListBoxLogger.Items.Add("Email: " & EMail)
                If Me.ListBoxLogger.Items.Contains("Code: " & Serial) = False Then Me.ListBoxLogger.Items.Add("Code: " & Serial)
                If Me.ListBoxLogger.Items.Contains("Key: " & Key) = False Then Me.ListBoxLogger.Items.Add("Key: " & Key)
                UnlockDialog.Button_UnlockIt.Enabled = True
                Serial = Code
            End If
        Catch ex As Exception
            ' Reached when code outside the per-drive tries throws, such as the drive-0 serial
            ' lookup. The state is reset to limited with the same logging.
            Me.Code = Code
            If Serial.Trim(New Char() {CChar(" ")}) = "" Then Serial = Code
            DES.Clear()
            MD5.Clear()
            Me.Text = "Par2MultiChecker - Ultimate Edition - Limited Version!"
            Par2MultiChecker.IsUnlimitedItems = False
            UnlockDialog.Text = "Unlock"
            If Me.ListBoxLogger.Items.Contains("UserName: " & UserName) = False Then
                Me.ListBoxLogger.Items.Add("UserName: " & UserName)
            End If
            If Me.ListBoxLogger.Items.Contains("Email: " & EMail) = False Then Me.ListBoxLogger.Items.Add("Email: " & EMail)
            If Me.ListBoxLogger.Items.Contains("Code: " & Serial) = False Then Me.ListBoxLogger.Items.Add("Code: " & Serial)
            If Me.ListBoxLogger.Items.Contains("Key: " & Key) = False Then Me.ListBoxLogger.Items.Add("Key: " & Key)
            ' The invalid-key notice is logged only when a license file exists, and only once.
            If My.Computer.FileSystem.FileExists(Me.StoreSettingsPath.Replace("\Par2MultiChecker.ini", "\Par2MultiChecker.lic")) = True AndAlso Me.ListBoxLogger.Items.Contains("License Key is Invalid!") = False Then
                Me.ListBoxLogger.Items.Add("-----------------------------------------------------------------------------------------------------------------------------")
                Me.ListBoxLogger.Items.Add("License Key is Invalid!")
            End If
            UnlockDialog.Button_UnlockIt.Enabled = True
            Serial = Code
        End Try
    End Sub

    ''' <summary>
    ''' Takes a file path, not text, and hashes the whole file content with SHA-512. It returns 128
    ''' lowercase hex characters: 64 bytes at two digits each.
    ''' </summary>
    Public Function getSHA512Hash(ByVal input As String) As String
        Dim fs As New FileStream(input, FileMode.Open, FileAccess.Read, FileShare.Read)
        Dim hash() As Byte = SHA512.Create().ComputeHash(fs)
        Dim result As New StringBuilder()
        For i As Integer = 0 To hash.Length - 1
            result.Append(hash(i).ToString("x2"))
        Next
        Return result.ToString()
    End Function
    ''' <summary>
    ''' Shows an error and ends the process when the running executable's file name is not exactly
    ''' "Par2MultiChecker.exe". Any exception during the check is handled the same way. End stops
    ''' the application right after Close.
    ''' </summary>
    Private Sub GetName()
        Try
            If System.IO.Path.GetFileName(System.Windows.Forms.Application.ExecutablePath) <> "Par2MultiChecker.exe" Then
                Me.ListBoxLogger.Items.Add("Failed to start Par2MultiChecker!")
                MsgBox("Failed to start Par2MultiChecker!" & vbNewLine & "Please try to Re-install Par2MultiChecker", MsgBoxStyle.Critical, "Fatal Error!")
                Me.Close()
                End
            End If
        Catch ex As Exception
            Me.ListBoxLogger.Items.Add("Failed to start Par2MultiChecker!")
            MsgBox("Failed to start Par2MultiChecker!" & vbNewLine & "Please try to Re-install Par2MultiChecker", MsgBoxStyle.Critical, "Fatal Error!")
            Me.Close()
            End
        End Try
    End Sub
    ''' <summary>
    ''' Compares the executable's SHA-512 with the text stored in Par2MultiChecker.dat beside it. It
    ''' ends the process on a mismatch, a missing file or any read error.
    ''' </summary>
    Private Sub GetHash()
        Dim RealHash As String
        Dim YourHash As String
        Try
            RealHash = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\" & "Par2MultiChecker.dat")
            YourHash = getSHA512Hash(My.Application.Info.DirectoryPath & "\" & "Par2MultiChecker.exe")
            ' getHex re-encodes the 128-character digest as UTF-16. Each character gives its code
            ' byte (30-39 or 61-66, two digits) plus a zero byte ("0"), so '0' becomes "300" and
            ' the result is 384 characters. The .dat text must equal this exactly, with no
            ' trailing newline.
            Dim HexA As String = getHex(YourHash)
            If HexA <> RealHash Then
                Me.ListBoxLogger.Items.Add("Failed to start Par2MultiChecker!")
                MsgBox("Failed to start Par2MultiChecker!" & vbNewLine & "Please try to Re-install Par2MultiChecker", MsgBoxStyle.Critical, "Fatal Error!")
                Me.Close()
                End
            End If
        Catch ex As Exception
            Me.ListBoxLogger.Items.Add("Failed to start Par2MultiChecker!")
            MsgBox("Failed to start Par2MultiChecker!" & vbNewLine & "Please try to Re-install Par2MultiChecker", MsgBoxStyle.Critical, "Fatal Error!")
            Me.Close()
            End
        End Try
    End Sub
#End Region


End Class
