<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCommports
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
    Friend WithEvents btn_close As System.Windows.Forms.Button

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btn_close = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ComportsCombo = New System.Windows.Forms.ComboBox
        Me.lblCurrentCommPort = New System.Windows.Forms.Label
        Me.lblCurrentCommPort1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_close
        '
        Me.btn_close.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btn_close.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btn_close.Location = New System.Drawing.Point(62, 114)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(67, 23)
        Me.btn_close.TabIndex = 1
        Me.btn_close.Text = "&Close"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.ComportsCombo)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 50)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(186, 57)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Availble com ports"
        '
        'ComportsCombo
        '
        Me.ComportsCombo.FormattingEnabled = True
        Me.ComportsCombo.Location = New System.Drawing.Point(23, 19)
        Me.ComportsCombo.Name = "ComportsCombo"
        Me.ComportsCombo.Size = New System.Drawing.Size(138, 21)
        Me.ComportsCombo.TabIndex = 2
        '
        'lblCurrentCommPort
        '
        Me.lblCurrentCommPort.AutoSize = True
        Me.lblCurrentCommPort.BackColor = System.Drawing.SystemColors.Control
        Me.lblCurrentCommPort.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentCommPort.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblCurrentCommPort.Location = New System.Drawing.Point(18, 22)
        Me.lblCurrentCommPort.Name = "lblCurrentCommPort"
        Me.lblCurrentCommPort.Size = New System.Drawing.Size(114, 13)
        Me.lblCurrentCommPort.TabIndex = 2
        Me.lblCurrentCommPort.Text = "Current comm port:"
        '
        'lblCurrentCommPort1
        '
        Me.lblCurrentCommPort1.AutoSize = True
        Me.lblCurrentCommPort1.BackColor = System.Drawing.SystemColors.Control
        Me.lblCurrentCommPort1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentCommPort1.ForeColor = System.Drawing.Color.Black
        Me.lblCurrentCommPort1.Location = New System.Drawing.Point(140, 22)
        Me.lblCurrentCommPort1.Name = "lblCurrentCommPort1"
        Me.lblCurrentCommPort1.Size = New System.Drawing.Size(34, 13)
        Me.lblCurrentCommPort1.TabIndex = 3
        Me.lblCurrentCommPort1.Text = "COM"
        '
        'frmCommports
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btn_close
        Me.ClientSize = New System.Drawing.Size(211, 161)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblCurrentCommPort1)
        Me.Controls.Add(Me.lblCurrentCommPort)
        Me.Controls.Add(Me.btn_close)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCommports"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "frmCommports"
        Me.Text = "Dialog1"
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ComportsCombo As System.Windows.Forms.ComboBox
    Friend WithEvents lblCurrentCommPort As System.Windows.Forms.Label
    Friend WithEvents lblCurrentCommPort1 As System.Windows.Forms.Label
End Class
