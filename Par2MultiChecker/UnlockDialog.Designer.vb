<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UnlockDialog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox_RegistrationInfo = New System.Windows.Forms.GroupBox()
        Me.TextBox_RegistrationCode = New System.Windows.Forms.TextBox()
        Me.TextBox_EmailAddress = New System.Windows.Forms.TextBox()
        Me.TextBox_UserName = New System.Windows.Forms.TextBox()
        Me.Label_RegistrationCode = New System.Windows.Forms.Label()
        Me.Label_EmailAddress = New System.Windows.Forms.Label()
        Me.Label_UserName = New System.Windows.Forms.Label()
        Me.GroupBox_UnlockKey = New System.Windows.Forms.GroupBox()
        Me.TextBox_UnlockKey = New System.Windows.Forms.TextBox()
        Me.Button_UnlockIt = New System.Windows.Forms.Button()
        Me.Button_Close = New System.Windows.Forms.Button()
        Me.Button_2WaystoUnlockHow = New System.Windows.Forms.Button()
        Me.GroupBox_RegistrationInfo.SuspendLayout()
        Me.GroupBox_UnlockKey.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox_RegistrationInfo
        '
        Me.GroupBox_RegistrationInfo.Controls.Add(Me.TextBox_RegistrationCode)
        Me.GroupBox_RegistrationInfo.Controls.Add(Me.TextBox_EmailAddress)
        Me.GroupBox_RegistrationInfo.Controls.Add(Me.TextBox_UserName)
        Me.GroupBox_RegistrationInfo.Controls.Add(Me.Label_RegistrationCode)
        Me.GroupBox_RegistrationInfo.Controls.Add(Me.Label_EmailAddress)
        Me.GroupBox_RegistrationInfo.Controls.Add(Me.Label_UserName)
        Me.GroupBox_RegistrationInfo.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox_RegistrationInfo.Name = "GroupBox_RegistrationInfo"
        Me.GroupBox_RegistrationInfo.Size = New System.Drawing.Size(399, 110)
        Me.GroupBox_RegistrationInfo.TabIndex = 7
        Me.GroupBox_RegistrationInfo.TabStop = False
        Me.GroupBox_RegistrationInfo.Text = "Registration Info :"
        '
        'TextBox_RegistrationCode
        '
        Me.TextBox_RegistrationCode.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_RegistrationCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox_RegistrationCode.ForeColor = System.Drawing.Color.Black
        Me.TextBox_RegistrationCode.Location = New System.Drawing.Point(114, 76)
        Me.TextBox_RegistrationCode.Name = "TextBox_RegistrationCode"
        Me.TextBox_RegistrationCode.ReadOnly = True
        Me.TextBox_RegistrationCode.Size = New System.Drawing.Size(274, 20)
        Me.TextBox_RegistrationCode.TabIndex = 5
        '
        'TextBox_EmailAddress
        '
        Me.TextBox_EmailAddress.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_EmailAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox_EmailAddress.Enabled = False
        Me.TextBox_EmailAddress.ForeColor = System.Drawing.Color.Black
        Me.TextBox_EmailAddress.Location = New System.Drawing.Point(114, 50)
        Me.TextBox_EmailAddress.Name = "TextBox_EmailAddress"
        Me.TextBox_EmailAddress.Size = New System.Drawing.Size(274, 20)
        Me.TextBox_EmailAddress.TabIndex = 4
        '
        'TextBox_UserName
        '
        Me.TextBox_UserName.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox_UserName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextBox_UserName.Enabled = False
        Me.TextBox_UserName.ForeColor = System.Drawing.Color.Black
        Me.TextBox_UserName.Location = New System.Drawing.Point(114, 24)
        Me.TextBox_UserName.Name = "TextBox_UserName"
        Me.TextBox_UserName.Size = New System.Drawing.Size(274, 20)
        Me.TextBox_UserName.TabIndex = 3
        '
        'Label_RegistrationCode
        '
        Me.Label_RegistrationCode.AutoSize = True
        Me.Label_RegistrationCode.Location = New System.Drawing.Point(8, 78)
        Me.Label_RegistrationCode.Name = "Label_RegistrationCode"
        Me.Label_RegistrationCode.Size = New System.Drawing.Size(100, 13)
        Me.Label_RegistrationCode.TabIndex = 4
        Me.Label_RegistrationCode.Text = "Registration Code :"
        '
        'Label_EmailAddress
        '
        Me.Label_EmailAddress.AutoSize = True
        Me.Label_EmailAddress.Location = New System.Drawing.Point(8, 52)
        Me.Label_EmailAddress.Name = "Label_EmailAddress"
        Me.Label_EmailAddress.Size = New System.Drawing.Size(77, 13)
        Me.Label_EmailAddress.TabIndex = 1
        Me.Label_EmailAddress.Text = "Email Address:"
        '
        'Label_UserName
        '
        Me.Label_UserName.AutoSize = True
        Me.Label_UserName.Location = New System.Drawing.Point(8, 26)
        Me.Label_UserName.Name = "Label_UserName"
        Me.Label_UserName.Size = New System.Drawing.Size(66, 13)
        Me.Label_UserName.TabIndex = 0
        Me.Label_UserName.Text = "User Name :"
        '
        'GroupBox_UnlockKey
        '
        Me.GroupBox_UnlockKey.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox_UnlockKey.Controls.Add(Me.TextBox_UnlockKey)
        Me.GroupBox_UnlockKey.Enabled = False
        Me.GroupBox_UnlockKey.Location = New System.Drawing.Point(12, 128)
        Me.GroupBox_UnlockKey.Margin = New System.Windows.Forms.Padding(10)
        Me.GroupBox_UnlockKey.Name = "GroupBox_UnlockKey"
        Me.GroupBox_UnlockKey.Padding = New System.Windows.Forms.Padding(10)
        Me.GroupBox_UnlockKey.Size = New System.Drawing.Size(399, 0)
        Me.GroupBox_UnlockKey.TabIndex = 8
        Me.GroupBox_UnlockKey.TabStop = False
        Me.GroupBox_UnlockKey.Text = "Unlock Key :"
        Me.GroupBox_UnlockKey.Visible = False
        '
        'TextBox_UnlockKey
        '
        Me.TextBox_UnlockKey.BackColor = System.Drawing.Color.White
        Me.TextBox_UnlockKey.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox_UnlockKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox_UnlockKey.Enabled = False
        Me.TextBox_UnlockKey.ForeColor = System.Drawing.Color.Black
        Me.TextBox_UnlockKey.Location = New System.Drawing.Point(10, 23)
        Me.TextBox_UnlockKey.Multiline = True
        Me.TextBox_UnlockKey.Name = "TextBox_UnlockKey"
        Me.TextBox_UnlockKey.Size = New System.Drawing.Size(379, 0)
        Me.TextBox_UnlockKey.TabIndex = 6
        '
        'Button_UnlockIt
        '
        Me.Button_UnlockIt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_UnlockIt.Location = New System.Drawing.Point(228, 138)
        Me.Button_UnlockIt.Name = "Button_UnlockIt"
        Me.Button_UnlockIt.Size = New System.Drawing.Size(116, 23)
        Me.Button_UnlockIt.TabIndex = 1
        Me.Button_UnlockIt.Text = "Unlock it!"
        Me.Button_UnlockIt.UseVisualStyleBackColor = True
        '
        'Button_Close
        '
        Me.Button_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Close.Location = New System.Drawing.Point(350, 138)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(61, 23)
        Me.Button_Close.TabIndex = 0
        Me.Button_Close.Text = "Close"
        Me.Button_Close.UseVisualStyleBackColor = True
        '
        'Button_2WaystoUnlockHow
        '
        Me.Button_2WaystoUnlockHow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_2WaystoUnlockHow.Location = New System.Drawing.Point(12, 138)
        Me.Button_2WaystoUnlockHow.Name = "Button_2WaystoUnlockHow"
        Me.Button_2WaystoUnlockHow.Size = New System.Drawing.Size(210, 23)
        Me.Button_2WaystoUnlockHow.TabIndex = 2
        Me.Button_2WaystoUnlockHow.Text = "Get a License"
        Me.Button_2WaystoUnlockHow.UseVisualStyleBackColor = True
        '
        'UnlockDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(423, 176)
        Me.Controls.Add(Me.Button_2WaystoUnlockHow)
        Me.Controls.Add(Me.Button_Close)
        Me.Controls.Add(Me.Button_UnlockIt)
        Me.Controls.Add(Me.GroupBox_UnlockKey)
        Me.Controls.Add(Me.GroupBox_RegistrationInfo)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(425, 205)
        Me.Name = "UnlockDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Unlock"
        Me.GroupBox_RegistrationInfo.ResumeLayout(False)
        Me.GroupBox_RegistrationInfo.PerformLayout()
        Me.GroupBox_UnlockKey.ResumeLayout(False)
        Me.GroupBox_UnlockKey.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox_RegistrationInfo As System.Windows.Forms.GroupBox
    Friend WithEvents Label_RegistrationCode As System.Windows.Forms.Label
    Friend WithEvents Label_EmailAddress As System.Windows.Forms.Label
    Friend WithEvents Label_UserName As System.Windows.Forms.Label
    Friend WithEvents TextBox_RegistrationCode As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_EmailAddress As System.Windows.Forms.TextBox
    Friend WithEvents TextBox_UserName As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox_UnlockKey As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox_UnlockKey As System.Windows.Forms.TextBox
    Friend WithEvents Button_UnlockIt As System.Windows.Forms.Button
    Friend WithEvents Button_Close As System.Windows.Forms.Button
    Friend WithEvents Button_2WaystoUnlockHow As System.Windows.Forms.Button
End Class
