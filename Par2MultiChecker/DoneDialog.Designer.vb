<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DoneDialog
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label_Completed = New System.Windows.Forms.Label()
        Me.GroupBox_Successfully = New System.Windows.Forms.GroupBox()
        Me.Label_FolderRenamed = New System.Windows.Forms.Label()
        Me.Label_FolderMoved = New System.Windows.Forms.Label()
        Me.Label_Extracted = New System.Windows.Forms.Label()
        Me.Label_Repaired = New System.Windows.Forms.Label()
        Me.GroupBox_Unsuccessfully = New System.Windows.Forms.GroupBox()
        Me.Label_Cancelled = New System.Windows.Forms.Label()
        Me.Label_PAR2FileNotExist = New System.Windows.Forms.Label()
        Me.Label_FolderRenameError = New System.Windows.Forms.Label()
        Me.Label_FolderMoveError = New System.Windows.Forms.Label()
        Me.Label_ExtractionFailed = New System.Windows.Forms.Label()
        Me.Label_Corrupted = New System.Windows.Forms.Label()
        Me.Label_Uncompleted = New System.Windows.Forms.Label()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.GroupBox_Successfully.SuspendLayout()
        Me.GroupBox_Unsuccessfully.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label_Completed
        '
        Me.Label_Completed.AutoSize = True
        Me.Label_Completed.Location = New System.Drawing.Point(6, 23)
        Me.Label_Completed.Name = "Label_Completed"
        Me.Label_Completed.Size = New System.Drawing.Size(62, 13)
        Me.Label_Completed.TabIndex = 0
        Me.Label_Completed.Text = "Completed:"
        '
        'GroupBox_Successfully
        '
        Me.GroupBox_Successfully.BackColor = System.Drawing.Color.White
        Me.GroupBox_Successfully.Controls.Add(Me.Label_FolderRenamed)
        Me.GroupBox_Successfully.Controls.Add(Me.Label_FolderMoved)
        Me.GroupBox_Successfully.Controls.Add(Me.Label_Extracted)
        Me.GroupBox_Successfully.Controls.Add(Me.Label_Repaired)
        Me.GroupBox_Successfully.Controls.Add(Me.Label_Completed)
        Me.GroupBox_Successfully.ForeColor = System.Drawing.Color.Green
        Me.GroupBox_Successfully.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox_Successfully.Name = "GroupBox_Successfully"
        Me.GroupBox_Successfully.Size = New System.Drawing.Size(362, 88)
        Me.GroupBox_Successfully.TabIndex = 2
        Me.GroupBox_Successfully.TabStop = False
        Me.GroupBox_Successfully.Text = "Successfully :"
        '
        'Label_FolderRenamed
        '
        Me.Label_FolderRenamed.AutoSize = True
        Me.Label_FolderRenamed.Location = New System.Drawing.Point(137, 44)
        Me.Label_FolderRenamed.Name = "Label_FolderRenamed"
        Me.Label_FolderRenamed.Size = New System.Drawing.Size(89, 13)
        Me.Label_FolderRenamed.TabIndex = 4
        Me.Label_FolderRenamed.Text = "Folder Renamed:"
        '
        'Label_FolderMoved
        '
        Me.Label_FolderMoved.AutoSize = True
        Me.Label_FolderMoved.Location = New System.Drawing.Point(137, 23)
        Me.Label_FolderMoved.Name = "Label_FolderMoved"
        Me.Label_FolderMoved.Size = New System.Drawing.Size(76, 13)
        Me.Label_FolderMoved.TabIndex = 3
        Me.Label_FolderMoved.Text = "Folder Moved:"
        '
        'Label_Extracted
        '
        Me.Label_Extracted.AutoSize = True
        Me.Label_Extracted.Location = New System.Drawing.Point(6, 65)
        Me.Label_Extracted.Name = "Label_Extracted"
        Me.Label_Extracted.Size = New System.Drawing.Size(58, 13)
        Me.Label_Extracted.TabIndex = 2
        Me.Label_Extracted.Text = "Extracted:"
        '
        'Label_Repaired
        '
        Me.Label_Repaired.AutoSize = True
        Me.Label_Repaired.Location = New System.Drawing.Point(6, 44)
        Me.Label_Repaired.Name = "Label_Repaired"
        Me.Label_Repaired.Size = New System.Drawing.Size(54, 13)
        Me.Label_Repaired.TabIndex = 1
        Me.Label_Repaired.Text = "Repaired:"
        '
        'GroupBox_Unsuccessfully
        '
        Me.GroupBox_Unsuccessfully.Controls.Add(Me.Label_Cancelled)
        Me.GroupBox_Unsuccessfully.Controls.Add(Me.Label_PAR2FileNotExist)
        Me.GroupBox_Unsuccessfully.Controls.Add(Me.Label_FolderRenameError)
        Me.GroupBox_Unsuccessfully.Controls.Add(Me.Label_FolderMoveError)
        Me.GroupBox_Unsuccessfully.Controls.Add(Me.Label_ExtractionFailed)
        Me.GroupBox_Unsuccessfully.Controls.Add(Me.Label_Corrupted)
        Me.GroupBox_Unsuccessfully.Controls.Add(Me.Label_Uncompleted)
        Me.GroupBox_Unsuccessfully.ForeColor = System.Drawing.Color.Red
        Me.GroupBox_Unsuccessfully.Location = New System.Drawing.Point(12, 106)
        Me.GroupBox_Unsuccessfully.Name = "GroupBox_Unsuccessfully"
        Me.GroupBox_Unsuccessfully.Size = New System.Drawing.Size(362, 88)
        Me.GroupBox_Unsuccessfully.TabIndex = 3
        Me.GroupBox_Unsuccessfully.TabStop = False
        Me.GroupBox_Unsuccessfully.Text = "Unsuccessfully :"
        '
        'Label_Cancelled
        '
        Me.Label_Cancelled.AutoSize = True
        Me.Label_Cancelled.Location = New System.Drawing.Point(278, 23)
        Me.Label_Cancelled.Name = "Label_Cancelled"
        Me.Label_Cancelled.Size = New System.Drawing.Size(57, 13)
        Me.Label_Cancelled.TabIndex = 6
        Me.Label_Cancelled.Text = "Cancelled:"
        '
        'Label_PAR2FileNotExist
        '
        Me.Label_PAR2FileNotExist.AutoSize = True
        Me.Label_PAR2FileNotExist.Location = New System.Drawing.Point(137, 65)
        Me.Label_PAR2FileNotExist.Name = "Label_PAR2FileNotExist"
        Me.Label_PAR2FileNotExist.Size = New System.Drawing.Size(99, 13)
        Me.Label_PAR2FileNotExist.TabIndex = 5
        Me.Label_PAR2FileNotExist.Text = "PAR2 file not Exist:"
        '
        'Label_FolderRenameError
        '
        Me.Label_FolderRenameError.AutoSize = True
        Me.Label_FolderRenameError.Location = New System.Drawing.Point(137, 44)
        Me.Label_FolderRenameError.Name = "Label_FolderRenameError"
        Me.Label_FolderRenameError.Size = New System.Drawing.Size(110, 13)
        Me.Label_FolderRenameError.TabIndex = 4
        Me.Label_FolderRenameError.Text = "Folder Rename Error:"
        '
        'Label_FolderMoveError
        '
        Me.Label_FolderMoveError.AutoSize = True
        Me.Label_FolderMoveError.Location = New System.Drawing.Point(137, 23)
        Me.Label_FolderMoveError.Name = "Label_FolderMoveError"
        Me.Label_FolderMoveError.Size = New System.Drawing.Size(97, 13)
        Me.Label_FolderMoveError.TabIndex = 3
        Me.Label_FolderMoveError.Text = "Folder Move Error:"
        '
        'Label_ExtractionFailed
        '
        Me.Label_ExtractionFailed.AutoSize = True
        Me.Label_ExtractionFailed.Location = New System.Drawing.Point(6, 65)
        Me.Label_ExtractionFailed.Name = "Label_ExtractionFailed"
        Me.Label_ExtractionFailed.Size = New System.Drawing.Size(91, 13)
        Me.Label_ExtractionFailed.TabIndex = 2
        Me.Label_ExtractionFailed.Text = "Extraction Failed:"
        '
        'Label_Corrupted
        '
        Me.Label_Corrupted.AutoSize = True
        Me.Label_Corrupted.Location = New System.Drawing.Point(6, 44)
        Me.Label_Corrupted.Name = "Label_Corrupted"
        Me.Label_Corrupted.Size = New System.Drawing.Size(60, 13)
        Me.Label_Corrupted.TabIndex = 1
        Me.Label_Corrupted.Text = "Corrupted:"
        '
        'Label_Uncompleted
        '
        Me.Label_Uncompleted.AutoSize = True
        Me.Label_Uncompleted.Location = New System.Drawing.Point(6, 23)
        Me.Label_Uncompleted.Name = "Label_Uncompleted"
        Me.Label_Uncompleted.Size = New System.Drawing.Size(70, 13)
        Me.Label_Uncompleted.TabIndex = 0
        Me.Label_Uncompleted.Text = "Uncompleted:"
        '
        'Button_OK
        '
        Me.Button_OK.Location = New System.Drawing.Point(299, 205)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(75, 23)
        Me.Button_OK.TabIndex = 4
        Me.Button_OK.Text = "OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'DoneDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(386, 239)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.GroupBox_Unsuccessfully)
        Me.Controls.Add(Me.GroupBox_Successfully)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(392, 268)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(392, 268)
        Me.Name = "DoneDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Done"
        Me.GroupBox_Successfully.ResumeLayout(False)
        Me.GroupBox_Successfully.PerformLayout()
        Me.GroupBox_Unsuccessfully.ResumeLayout(False)
        Me.GroupBox_Unsuccessfully.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label_Completed As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Successfully As System.Windows.Forms.GroupBox
    Friend WithEvents Label_Extracted As System.Windows.Forms.Label
    Friend WithEvents Label_Repaired As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Unsuccessfully As System.Windows.Forms.GroupBox
    Friend WithEvents Label_ExtractionFailed As System.Windows.Forms.Label
    Friend WithEvents Label_Corrupted As System.Windows.Forms.Label
    Friend WithEvents Label_Uncompleted As System.Windows.Forms.Label
    Friend WithEvents Button_OK As System.Windows.Forms.Button
    Friend WithEvents Label_FolderRenamed As System.Windows.Forms.Label
    Friend WithEvents Label_FolderMoved As System.Windows.Forms.Label
    Friend WithEvents Label_FolderRenameError As System.Windows.Forms.Label
    Friend WithEvents Label_FolderMoveError As System.Windows.Forms.Label
    Friend WithEvents Label_PAR2FileNotExist As System.Windows.Forms.Label
    Friend WithEvents Label_Cancelled As System.Windows.Forms.Label
End Class
