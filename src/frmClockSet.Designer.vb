<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmClockSet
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
    Friend WithEvents lblTagTime As System.Windows.Forms.Label
    Friend WithEvents btnSetClock As System.Windows.Forms.Button
    Friend WithEvents dtpManualTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblPCTime As System.Windows.Forms.Label
    Friend WithEvents chkManual As System.Windows.Forms.CheckBox
    Friend WithEvents chkInfoDelay As System.Windows.Forms.CheckBox
    Friend WithEvents txtTagTimeOfDay As System.Windows.Forms.TextBox
    Friend WithEvents txtPCTime As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblTagTime = New System.Windows.Forms.Label()
        Me.btnSetClock = New System.Windows.Forms.Button()
        Me.dtpManualTime = New System.Windows.Forms.DateTimePicker()
        Me.lblPCTime = New System.Windows.Forms.Label()
        Me.chkManual = New System.Windows.Forms.CheckBox()
        Me.chkInfoDelay = New System.Windows.Forms.CheckBox()
        Me.txtTagTimeOfDay = New System.Windows.Forms.TextBox()
        Me.txtPCTime = New System.Windows.Forms.TextBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblTagTime
        '
        Me.lblTagTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTagTime.Location = New System.Drawing.Point(38, 17)
        Me.lblTagTime.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTagTime.Name = "lblTagTime"
        Me.lblTagTime.Size = New System.Drawing.Size(88, 19)
        Me.lblTagTime.TabIndex = 1
        Me.lblTagTime.Text = "Tag Time"
        Me.lblTagTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnSetClock
        '
        Me.btnSetClock.Location = New System.Drawing.Point(219, 101)
        Me.btnSetClock.Margin = New System.Windows.Forms.Padding(4)
        Me.btnSetClock.Name = "btnSetClock"
        Me.btnSetClock.Size = New System.Drawing.Size(75, 28)
        Me.btnSetClock.TabIndex = 2
        Me.btnSetClock.Text = "Apply"
        Me.btnSetClock.UseVisualStyleBackColor = True
        '
        'dtpManualTime
        '
        Me.dtpManualTime.CustomFormat = "dd/MM/yyyy HH:mm:ss"
        Me.dtpManualTime.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpManualTime.Location = New System.Drawing.Point(134, 45)
        Me.dtpManualTime.Margin = New System.Windows.Forms.Padding(4)
        Me.dtpManualTime.Name = "dtpManualTime"
        Me.dtpManualTime.ShowUpDown = True
        Me.dtpManualTime.Size = New System.Drawing.Size(145, 22)
        Me.dtpManualTime.TabIndex = 3
        '
        'lblPCTime
        '
        Me.lblPCTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPCTime.Location = New System.Drawing.Point(26, 60)
        Me.lblPCTime.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPCTime.Name = "lblPCTime"
        Me.lblPCTime.Size = New System.Drawing.Size(100, 20)
        Me.lblPCTime.TabIndex = 4
        Me.lblPCTime.Text = "PC Time"
        Me.lblPCTime.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkManual
        '
        Me.chkManual.AutoSize = True
        Me.chkManual.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkManual.Location = New System.Drawing.Point(13, 106)
        Me.chkManual.Margin = New System.Windows.Forms.Padding(4)
        Me.chkManual.Name = "chkManual"
        Me.chkManual.Size = New System.Drawing.Size(155, 20)
        Me.chkManual.TabIndex = 5
        Me.chkManual.Text = "Set Time Manually"
        Me.chkManual.UseVisualStyleBackColor = True
        '
        'chkInfoDelay
        '
        Me.chkInfoDelay.AutoSize = True
        Me.chkInfoDelay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInfoDelay.Location = New System.Drawing.Point(13, 151)
        Me.chkInfoDelay.Margin = New System.Windows.Forms.Padding(4)
        Me.chkInfoDelay.Name = "chkInfoDelay"
        Me.chkInfoDelay.Size = New System.Drawing.Size(198, 20)
        Me.chkInfoDelay.TabIndex = 6
        Me.chkInfoDelay.Text = "Cancel auto form closure"
        Me.chkInfoDelay.UseVisualStyleBackColor = True
        '
        'txtTagTimeOfDay
        '
        Me.txtTagTimeOfDay.BackColor = System.Drawing.Color.White
        Me.txtTagTimeOfDay.Location = New System.Drawing.Point(134, 15)
        Me.txtTagTimeOfDay.Margin = New System.Windows.Forms.Padding(4)
        Me.txtTagTimeOfDay.Name = "txtTagTimeOfDay"
        Me.txtTagTimeOfDay.ReadOnly = True
        Me.txtTagTimeOfDay.Size = New System.Drawing.Size(145, 22)
        Me.txtTagTimeOfDay.TabIndex = 7
        Me.txtTagTimeOfDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtPCTime
        '
        Me.txtPCTime.BackColor = System.Drawing.Color.White
        Me.txtPCTime.Location = New System.Drawing.Point(134, 60)
        Me.txtPCTime.Margin = New System.Windows.Forms.Padding(4)
        Me.txtPCTime.Name = "txtPCTime"
        Me.txtPCTime.ReadOnly = True
        Me.txtPCTime.Size = New System.Drawing.Size(145, 22)
        Me.txtPCTime.TabIndex = 8
        Me.txtPCTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(219, 146)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 28)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmClockSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(316, 192)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.txtPCTime)
        Me.Controls.Add(Me.txtTagTimeOfDay)
        Me.Controls.Add(Me.chkInfoDelay)
        Me.Controls.Add(Me.chkManual)
        Me.Controls.Add(Me.lblPCTime)
        Me.Controls.Add(Me.dtpManualTime)
        Me.Controls.Add(Me.btnSetClock)
        Me.Controls.Add(Me.lblTagTime)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmClockSet"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
