<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class GetaLic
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GetaLic))
        Me.Button_Close = New System.Windows.Forms.Button
        Me.RichTextBoxLic = New System.Windows.Forms.RichTextBox
        Me.Button_GetaLicence = New System.Windows.Forms.Button
        Me.Button_GotoSite = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Button_Close
        '
        Me.Button_Close.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button_Close.Location = New System.Drawing.Point(333, 146)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(94, 23)
        Me.Button_Close.TabIndex = 0
        Me.Button_Close.Text = "Close"
        Me.Button_Close.UseVisualStyleBackColor = True
        '
        'RichTextBoxLic
        '
        Me.RichTextBoxLic.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RichTextBoxLic.BackColor = System.Drawing.Color.White
        Me.RichTextBoxLic.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RichTextBoxLic.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.RichTextBoxLic.ForeColor = System.Drawing.Color.Black
        Me.RichTextBoxLic.Location = New System.Drawing.Point(12, 12)
        Me.RichTextBoxLic.Name = "RichTextBoxLic"
        Me.RichTextBoxLic.ReadOnly = True
        Me.RichTextBoxLic.Size = New System.Drawing.Size(415, 128)
        Me.RichTextBoxLic.TabIndex = 1
        Me.RichTextBoxLic.Text = resources.GetString("RichTextBoxLic.Text")
        '
        'Button_GetaLicence
        '
        Me.Button_GetaLicence.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_GetaLicence.Location = New System.Drawing.Point(12, 146)
        Me.Button_GetaLicence.Name = "Button_GetaLicence"
        Me.Button_GetaLicence.Size = New System.Drawing.Size(148, 23)
        Me.Button_GetaLicence.TabIndex = 2
        Me.Button_GetaLicence.Text = "Get a License"
        Me.Button_GetaLicence.UseVisualStyleBackColor = True
        '
        'Button_GotoSite
        '
        Me.Button_GotoSite.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Button_GotoSite.Location = New System.Drawing.Point(166, 146)
        Me.Button_GotoSite.Name = "Button_GotoSite"
        Me.Button_GotoSite.Size = New System.Drawing.Size(161, 23)
        Me.Button_GotoSite.TabIndex = 3
        Me.Button_GotoSite.Text = "Visit Homepage"
        Me.Button_GotoSite.UseMnemonic = False
        Me.Button_GotoSite.UseVisualStyleBackColor = True
        '
        'GetaLic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(439, 181)
        Me.Controls.Add(Me.Button_GotoSite)
        Me.Controls.Add(Me.Button_GetaLicence)
        Me.Controls.Add(Me.RichTextBoxLic)
        Me.Controls.Add(Me.Button_Close)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(445, 210)
        Me.Name = "GetaLic"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Get a License"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button_Close As System.Windows.Forms.Button
    Friend WithEvents RichTextBoxLic As System.Windows.Forms.RichTextBox
    Friend WithEvents Button_GetaLicence As System.Windows.Forms.Button
    Friend WithEvents Button_GotoSite As System.Windows.Forms.Button
End Class
