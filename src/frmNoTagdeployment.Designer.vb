<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNoTagdeployment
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
        Me.TagTypeGroupBox = New System.Windows.Forms.GroupBox
        Me.TagTypeComboBox = New System.Windows.Forms.ComboBox
        Me.lblTagTypetxt = New System.Windows.Forms.Label
        Me.MemoryGroupBox = New System.Windows.Forms.GroupBox
        Me.MemoryComboBox = New System.Windows.Forms.ComboBox
        Me.lblmem = New System.Windows.Forms.Label
        Me.GroupBoxFastLog = New System.Windows.Forms.GroupBox
        Me.chkboxFastlog = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnApply = New System.Windows.Forms.Button
        Me.btncancel = New System.Windows.Forms.Button
        Me.TagTypeGroupBox.SuspendLayout()
        Me.MemoryGroupBox.SuspendLayout()
        Me.GroupBoxFastLog.SuspendLayout()
        Me.SuspendLayout()
        '
        'TagTypeGroupBox
        '
        Me.TagTypeGroupBox.BackColor = System.Drawing.Color.White
        Me.TagTypeGroupBox.Controls.Add(Me.TagTypeComboBox)
        Me.TagTypeGroupBox.Controls.Add(Me.lblTagTypetxt)
        Me.TagTypeGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TagTypeGroupBox.Location = New System.Drawing.Point(24, 12)
        Me.TagTypeGroupBox.Name = "TagTypeGroupBox"
        Me.TagTypeGroupBox.Size = New System.Drawing.Size(185, 74)
        Me.TagTypeGroupBox.TabIndex = 0
        Me.TagTypeGroupBox.TabStop = False
        Me.TagTypeGroupBox.Text = "Type of Tag"
        '
        'TagTypeComboBox
        '
        Me.TagTypeComboBox.FormattingEnabled = True
        Me.TagTypeComboBox.Location = New System.Drawing.Point(9, 35)
        Me.TagTypeComboBox.Name = "TagTypeComboBox"
        Me.TagTypeComboBox.Size = New System.Drawing.Size(160, 23)
        Me.TagTypeComboBox.TabIndex = 1
        '
        'lblTagTypetxt
        '
        Me.lblTagTypetxt.AutoSize = True
        Me.lblTagTypetxt.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTagTypetxt.Location = New System.Drawing.Point(6, 17)
        Me.lblTagTypetxt.Name = "lblTagTypetxt"
        Me.lblTagTypetxt.Size = New System.Drawing.Size(163, 15)
        Me.lblTagTypetxt.TabIndex = 0
        Me.lblTagTypetxt.Text = "Please choose your Tag type"
        '
        'MemoryGroupBox
        '
        Me.MemoryGroupBox.BackColor = System.Drawing.Color.White
        Me.MemoryGroupBox.Controls.Add(Me.MemoryComboBox)
        Me.MemoryGroupBox.Controls.Add(Me.lblmem)
        Me.MemoryGroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MemoryGroupBox.Location = New System.Drawing.Point(24, 101)
        Me.MemoryGroupBox.Name = "MemoryGroupBox"
        Me.MemoryGroupBox.Size = New System.Drawing.Size(230, 77)
        Me.MemoryGroupBox.TabIndex = 1
        Me.MemoryGroupBox.TabStop = False
        Me.MemoryGroupBox.Text = "Type of Tag"
        '
        'MemoryComboBox
        '
        Me.MemoryComboBox.FormattingEnabled = True
        Me.MemoryComboBox.Location = New System.Drawing.Point(9, 39)
        Me.MemoryComboBox.Name = "MemoryComboBox"
        Me.MemoryComboBox.Size = New System.Drawing.Size(160, 23)
        Me.MemoryComboBox.TabIndex = 1
        '
        'lblmem
        '
        Me.lblmem.AutoSize = True
        Me.lblmem.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblmem.Location = New System.Drawing.Point(6, 21)
        Me.lblmem.Name = "lblmem"
        Me.lblmem.Size = New System.Drawing.Size(220, 15)
        Me.lblmem.TabIndex = 0
        Me.lblmem.Text = "Please choose your Tag's memory size"
        '
        'GroupBoxFastLog
        '
        Me.GroupBoxFastLog.BackColor = System.Drawing.Color.White
        Me.GroupBoxFastLog.Controls.Add(Me.chkboxFastlog)
        Me.GroupBoxFastLog.Controls.Add(Me.Label1)
        Me.GroupBoxFastLog.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxFastLog.Location = New System.Drawing.Point(24, 194)
        Me.GroupBoxFastLog.Name = "GroupBoxFastLog"
        Me.GroupBoxFastLog.Size = New System.Drawing.Size(226, 89)
        Me.GroupBoxFastLog.TabIndex = 2
        Me.GroupBoxFastLog.TabStop = False
        Me.GroupBoxFastLog.Text = "Fast log Availble"
        '
        'chkboxFastlog
        '
        Me.chkboxFastlog.AutoSize = True
        Me.chkboxFastlog.Location = New System.Drawing.Point(9, 60)
        Me.chkboxFastlog.Name = "chkboxFastlog"
        Me.chkboxFastlog.Size = New System.Drawing.Size(139, 19)
        Me.chkboxFastlog.TabIndex = 1
        Me.chkboxFastlog.Text = "Dive Log Enabled"
        Me.chkboxFastlog.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(182, 30)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Please choose if your tag would " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "have fast log capability"
        '
        'btnApply
        '
        Me.btnApply.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnApply.Location = New System.Drawing.Point(24, 306)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(77, 25)
        Me.btnApply.TabIndex = 3
        Me.btnApply.Text = "Apply"
        Me.btnApply.UseVisualStyleBackColor = True
        '
        'btncancel
        '
        Me.btncancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btncancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btncancel.Location = New System.Drawing.Point(173, 306)
        Me.btncancel.Name = "btncancel"
        Me.btncancel.Size = New System.Drawing.Size(77, 25)
        Me.btncancel.TabIndex = 4
        Me.btncancel.Text = "Cancel"
        Me.btncancel.UseVisualStyleBackColor = True
        '
        'FrmNoTagdeployment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btncancel
        Me.ClientSize = New System.Drawing.Size(281, 362)
        Me.ControlBox = False
        Me.Controls.Add(Me.btncancel)
        Me.Controls.Add(Me.btnApply)
        Me.Controls.Add(Me.GroupBoxFastLog)
        Me.Controls.Add(Me.MemoryGroupBox)
        Me.Controls.Add(Me.TagTypeGroupBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FrmNoTagdeployment"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "FrmNoTagdeployment"
        Me.TagTypeGroupBox.ResumeLayout(False)
        Me.TagTypeGroupBox.PerformLayout()
        Me.MemoryGroupBox.ResumeLayout(False)
        Me.MemoryGroupBox.PerformLayout()
        Me.GroupBoxFastLog.ResumeLayout(False)
        Me.GroupBoxFastLog.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TagTypeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TagTypeComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents lblTagTypetxt As System.Windows.Forms.Label
    Friend WithEvents MemoryGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents MemoryComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents lblmem As System.Windows.Forms.Label
    Friend WithEvents GroupBoxFastLog As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkboxFastlog As System.Windows.Forms.CheckBox
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents btncancel As System.Windows.Forms.Button
End Class
