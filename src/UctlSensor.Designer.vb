<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UctlSensor
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.OptResolution10bit = New System.Windows.Forms.RadioButton
        Me.OptResolution8bit = New System.Windows.Forms.RadioButton
        Me.OptResolution12bit = New System.Windows.Forms.RadioButton
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.OptResolution10bit)
        Me.GroupBox1.Controls.Add(Me.OptResolution8bit)
        Me.GroupBox1.Controls.Add(Me.OptResolution12bit)
        Me.GroupBox1.Controls.Add(Me.CheckBox1)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(90, 115)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "GroupBox1"
        '
        'OptResolution10bit
        '
        Me.OptResolution10bit.AutoSize = True
        Me.OptResolution10bit.Location = New System.Drawing.Point(11, 68)
        Me.OptResolution10bit.Name = "OptResolution10bit"
        Me.OptResolution10bit.Size = New System.Drawing.Size(52, 17)
        Me.OptResolution10bit.TabIndex = 2
        Me.OptResolution10bit.Text = "10 Bit"
        Me.OptResolution10bit.UseVisualStyleBackColor = True
        '
        'OptResolution8bit
        '
        Me.OptResolution8bit.AutoSize = True
        Me.OptResolution8bit.Location = New System.Drawing.Point(11, 91)
        Me.OptResolution8bit.Name = "OptResolution8bit"
        Me.OptResolution8bit.Size = New System.Drawing.Size(46, 17)
        Me.OptResolution8bit.TabIndex = 3
        Me.OptResolution8bit.Text = "8 Bit"
        Me.OptResolution8bit.UseVisualStyleBackColor = True
        '
        'OptResolution12bit
        '
        Me.OptResolution12bit.AutoSize = True
        Me.OptResolution12bit.Checked = True
        Me.OptResolution12bit.Location = New System.Drawing.Point(11, 45)
        Me.OptResolution12bit.Name = "OptResolution12bit"
        Me.OptResolution12bit.Size = New System.Drawing.Size(52, 17)
        Me.OptResolution12bit.TabIndex = 1
        Me.OptResolution12bit.TabStop = True
        Me.OptResolution12bit.Text = "12 Bit"
        Me.OptResolution12bit.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(6, 19)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(70, 17)
        Me.CheckBox1.TabIndex = 0
        Me.CheckBox1.Text = "Enableds"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'UctlSensor
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "UctlSensor"
        Me.Size = New System.Drawing.Size(87, 123)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents OptResolution12bit As System.Windows.Forms.RadioButton
    Friend WithEvents OptResolution8bit As System.Windows.Forms.RadioButton
    Friend WithEvents OptResolution10bit As System.Windows.Forms.RadioButton

End Class
