<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBlockSetup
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
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblProgress1 = New System.Windows.Forms.Label()
        Me.lblProgress2 = New System.Windows.Forms.Label()
        Me.lblProgress3 = New System.Windows.Forms.Label()
        Me.lblProgress4 = New System.Windows.Forms.Label()
        Me.lblProgress5 = New System.Windows.Forms.Label()
        Me.Panel_ProgressBar = New System.Windows.Forms.Panel()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblDeploymentProgress = New System.Windows.Forms.Label()
        Me.BlocksTabControl = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.ToolTipVerify = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnNext = New System.Windows.Forms.Button()
        Me.btnRemoveBlock = New System.Windows.Forms.Button()
        Me.btnAddBlock = New System.Windows.Forms.Button()
        Me.btnSubmitBlock = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnBack = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BlocksTabControl.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.lblDeploymentProgress)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1029, 87)
        Me.Panel1.TabIndex = 0
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.White
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel2.Controls.Add(Me.lblProgress1)
        Me.Panel2.Controls.Add(Me.lblProgress2)
        Me.Panel2.Controls.Add(Me.lblProgress3)
        Me.Panel2.Controls.Add(Me.lblProgress4)
        Me.Panel2.Controls.Add(Me.lblProgress5)
        Me.Panel2.Controls.Add(Me.Panel_ProgressBar)
        Me.Panel2.Location = New System.Drawing.Point(3, 26)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(784, 23)
        Me.Panel2.TabIndex = 26
        '
        'lblProgress1
        '
        Me.lblProgress1.AutoSize = True
        Me.lblProgress1.BackColor = System.Drawing.Color.DodgerBlue
        Me.lblProgress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress1.ForeColor = System.Drawing.Color.Black
        Me.lblProgress1.Location = New System.Drawing.Point(1, 3)
        Me.lblProgress1.Name = "lblProgress1"
        Me.lblProgress1.Size = New System.Drawing.Size(138, 16)
        Me.lblProgress1.TabIndex = 22
        Me.lblProgress1.Text = "1:Type of deployment"
        '
        'lblProgress2
        '
        Me.lblProgress2.AutoSize = True
        Me.lblProgress2.BackColor = System.Drawing.Color.DodgerBlue
        Me.lblProgress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress2.ForeColor = System.Drawing.Color.Black
        Me.lblProgress2.Location = New System.Drawing.Point(170, 3)
        Me.lblProgress2.Name = "lblProgress2"
        Me.lblProgress2.Size = New System.Drawing.Size(140, 16)
        Me.lblProgress2.TabIndex = 21
        Me.lblProgress2.Text = "2: Mission Parameters"
        '
        'lblProgress3
        '
        Me.lblProgress3.AutoSize = True
        Me.lblProgress3.BackColor = System.Drawing.Color.DodgerBlue
        Me.lblProgress3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress3.ForeColor = System.Drawing.Color.Black
        Me.lblProgress3.Location = New System.Drawing.Point(341, 3)
        Me.lblProgress3.Name = "lblProgress3"
        Me.lblProgress3.Size = New System.Drawing.Size(123, 16)
        Me.lblProgress3.TabIndex = 20
        Me.lblProgress3.Text = "3: Pick Your regime"
        '
        'lblProgress4
        '
        Me.lblProgress4.AutoSize = True
        Me.lblProgress4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress4.ForeColor = System.Drawing.Color.Black
        Me.lblProgress4.Location = New System.Drawing.Point(495, 3)
        Me.lblProgress4.Name = "lblProgress4"
        Me.lblProgress4.Size = New System.Drawing.Size(154, 16)
        Me.lblProgress4.TabIndex = 19
        Me.lblProgress4.Text = "4: Deployment Summary"
        '
        'lblProgress5
        '
        Me.lblProgress5.AutoSize = True
        Me.lblProgress5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress5.ForeColor = System.Drawing.Color.Black
        Me.lblProgress5.Location = New System.Drawing.Point(684, 3)
        Me.lblProgress5.Name = "lblProgress5"
        Me.lblProgress5.Size = New System.Drawing.Size(95, 16)
        Me.lblProgress5.TabIndex = 18
        Me.lblProgress5.Text = "5: Confirmation"
        '
        'Panel_ProgressBar
        '
        Me.Panel_ProgressBar.BackColor = System.Drawing.Color.DodgerBlue
        Me.Panel_ProgressBar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel_ProgressBar.Location = New System.Drawing.Point(0, 0)
        Me.Panel_ProgressBar.Name = "Panel_ProgressBar"
        Me.Panel_ProgressBar.Size = New System.Drawing.Size(489, 22)
        Me.Panel_ProgressBar.TabIndex = 29
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.DodgerBlue
        Me.PictureBox2.Location = New System.Drawing.Point(0, 83)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(1500, 3)
        Me.PictureBox2.TabIndex = 14
        Me.PictureBox2.TabStop = False
        '
        'lblDeploymentProgress
        '
        Me.lblDeploymentProgress.AutoSize = True
        Me.lblDeploymentProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeploymentProgress.ForeColor = System.Drawing.Color.Blue
        Me.lblDeploymentProgress.Location = New System.Drawing.Point(3, 8)
        Me.lblDeploymentProgress.Name = "lblDeploymentProgress"
        Me.lblDeploymentProgress.Size = New System.Drawing.Size(189, 15)
        Me.lblDeploymentProgress.TabIndex = 9
        Me.lblDeploymentProgress.Text = "Progress of your deployment"
        '
        'BlocksTabControl
        '
        Me.BlocksTabControl.Controls.Add(Me.TabPage1)
        Me.BlocksTabControl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BlocksTabControl.Location = New System.Drawing.Point(4, 93)
        Me.BlocksTabControl.Name = "BlocksTabControl"
        Me.BlocksTabControl.Padding = New System.Drawing.Point(0, 0)
        Me.BlocksTabControl.SelectedIndex = 0
        Me.BlocksTabControl.Size = New System.Drawing.Size(800, 417)
        Me.BlocksTabControl.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.BlocksTabControl.TabIndex = 3
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.White
        Me.TabPage1.Location = New System.Drawing.Point(4, 24)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(792, 389)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "TabPage1"
        '
        'ToolTipVerify
        '
        Me.ToolTipVerify.IsBalloon = True
        Me.ToolTipVerify.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTipVerify.ToolTipTitle = "Verify Required"
        '
        'btnNext
        '
        Me.btnNext.Enabled = False
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnNext.Location = New System.Drawing.Point(519, 528)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(97, 23)
        Me.btnNext.TabIndex = 10
        Me.btnNext.Text = "&Next"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnRemoveBlock
        '
        Me.btnRemoveBlock.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRemoveBlock.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnRemoveBlock.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnRemoveBlock.Location = New System.Drawing.Point(168, 528)
        Me.btnRemoveBlock.Name = "btnRemoveBlock"
        Me.btnRemoveBlock.Size = New System.Drawing.Size(102, 23)
        Me.btnRemoveBlock.TabIndex = 9
        Me.btnRemoveBlock.Text = "&Remove Block"
        Me.btnRemoveBlock.UseVisualStyleBackColor = True
        '
        'btnAddBlock
        '
        Me.btnAddBlock.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddBlock.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAddBlock.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnAddBlock.Location = New System.Drawing.Point(60, 528)
        Me.btnAddBlock.Name = "btnAddBlock"
        Me.btnAddBlock.Size = New System.Drawing.Size(102, 23)
        Me.btnAddBlock.TabIndex = 8
        Me.btnAddBlock.Text = "&Add Block"
        Me.btnAddBlock.UseVisualStyleBackColor = True
        '
        'btnSubmitBlock
        '
        Me.btnSubmitBlock.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSubmitBlock.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSubmitBlock.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSubmitBlock.Location = New System.Drawing.Point(416, 528)
        Me.btnSubmitBlock.Name = "btnSubmitBlock"
        Me.btnSubmitBlock.Size = New System.Drawing.Size(97, 23)
        Me.btnSubmitBlock.TabIndex = 7
        Me.btnSubmitBlock.Text = "&Verify Block"
        Me.btnSubmitBlock.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(650, 528)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(97, 23)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "&Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnBack.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBack.Location = New System.Drawing.Point(313, 528)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(97, 23)
        Me.btnBack.TabIndex = 11
        Me.btnBack.Text = "&Back"
        Me.btnBack.UseVisualStyleBackColor = True
        '
        'frmBlockSetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1029, 756)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.btnRemoveBlock)
        Me.Controls.Add(Me.btnAddBlock)
        Me.Controls.Add(Me.btnSubmitBlock)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.BlocksTabControl)
        Me.Controls.Add(Me.Panel1)
        Me.HelpButton = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(800, 0)
        Me.Name = "frmBlockSetup"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmBlockSetup"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BlocksTabControl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BlocksTabControl As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents ToolTipVerify As System.Windows.Forms.ToolTip
    Friend WithEvents lblDeploymentProgress As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnRemoveBlock As System.Windows.Forms.Button
    Friend WithEvents btnAddBlock As System.Windows.Forms.Button
    Friend WithEvents btnSubmitBlock As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents lblProgress4 As System.Windows.Forms.Label
    Friend WithEvents lblProgress5 As System.Windows.Forms.Label
    Friend WithEvents lblProgress1 As System.Windows.Forms.Label
    Friend WithEvents lblProgress2 As System.Windows.Forms.Label
    Friend WithEvents lblProgress3 As System.Windows.Forms.Label
    Friend WithEvents Panel_ProgressBar As System.Windows.Forms.Panel
End Class
