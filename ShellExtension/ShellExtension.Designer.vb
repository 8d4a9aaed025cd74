<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ShellExtension
    Inherits System.Windows.Forms.Form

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

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label_Description = New System.Windows.Forms.Label()
        Me.Label_Usage = New System.Windows.Forms.Label()
        Me.Button_Close = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label_Description
        '
        Me.Label_Description.AutoSize = True
        Me.Label_Description.Location = New System.Drawing.Point(12, 15)
        Me.Label_Description.Name = "Label_Description"
        Me.Label_Description.Text = "Registers or unregisters the Explorer context menu of a program." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Run it from the command line:"
        '
        'Label_Usage
        '
        Me.Label_Usage.AutoSize = True
        Me.Label_Usage.Location = New System.Drawing.Point(12, 55)
        Me.Label_Usage.Name = "Label_Usage"
        Me.Label_Usage.Text = "ShellExtension.exe <LIB> ""<EXE>"" Register|Unregister"
        '
        'Button_Close
        '
        Me.Button_Close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_Close.Location = New System.Drawing.Point(313, 85)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(75, 23)
        Me.Button_Close.Text = "Close"
        '
        'ShellExtension
        '
        Me.AcceptButton = Me.Button_Close
        Me.CancelButton = Me.Button_Close
        Me.ClientSize = New System.Drawing.Size(400, 120)
        Me.Controls.Add(Me.Label_Description)
        Me.Controls.Add(Me.Label_Usage)
        Me.Controls.Add(Me.Button_Close)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ShellExtension"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Shell Extension"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label_Description As System.Windows.Forms.Label
    Friend WithEvents Label_Usage As System.Windows.Forms.Label
    Friend WithEvents Button_Close As System.Windows.Forms.Button
End Class
