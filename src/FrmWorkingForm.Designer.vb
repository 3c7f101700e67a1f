<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmWorkingForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmWorkingForm))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblPrompt = New System.Windows.Forms.Label
        Me.btn_DownloadCancel = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PicBoxG6 = New System.Windows.Forms.PictureBox
        Me.PicBoxG5 = New System.Windows.Forms.PictureBox
        Me.PicBoxPDST = New System.Windows.Forms.PictureBox
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBoxG6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBoxG5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBoxPDST, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblPrompt)
        Me.Panel1.Controls.Add(Me.btn_DownloadCancel)
        Me.Panel1.Controls.Add(Me.PictureBox2)
        Me.Panel1.Controls.Add(Me.PicBoxG6)
        Me.Panel1.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(501, 203)
        Me.Panel1.TabIndex = 0
        '
        'lblPrompt
        '
        Me.lblPrompt.Location = New System.Drawing.Point(42, 109)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(416, 19)
        Me.lblPrompt.TabIndex = 10
        Me.lblPrompt.Text = "Label1"
        Me.lblPrompt.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btn_DownloadCancel
        '
        Me.btn_DownloadCancel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_DownloadCancel.Enabled = False
        Me.btn_DownloadCancel.Location = New System.Drawing.Point(182, 131)
        Me.btn_DownloadCancel.Name = "btn_DownloadCancel"
        Me.btn_DownloadCancel.Size = New System.Drawing.Size(136, 21)
        Me.btn_DownloadCancel.TabIndex = 9
        Me.btn_DownloadCancel.Text = "&Cancel Download"
        Me.btn_DownloadCancel.UseVisualStyleBackColor = True
        Me.btn_DownloadCancel.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.White
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.InitialImage = CType(resources.GetObject("PictureBox2.InitialImage"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(384, 9)
        Me.PictureBox2.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(108, 90)
        Me.PictureBox2.TabIndex = 8
        Me.PictureBox2.TabStop = False
        '
        'PicBoxG6
        '
        Me.PicBoxG6.BackColor = System.Drawing.Color.White
        Me.PicBoxG6.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PicBoxG6.Image = CType(resources.GetObject("PicBoxG6.Image"), System.Drawing.Image)
        Me.PicBoxG6.InitialImage = CType(resources.GetObject("PicBoxG6.InitialImage"), System.Drawing.Image)
        Me.PicBoxG6.Location = New System.Drawing.Point(9, 9)
        Me.PicBoxG6.Margin = New System.Windows.Forms.Padding(0)
        Me.PicBoxG6.Name = "PicBoxG6"
        Me.PicBoxG6.Size = New System.Drawing.Size(105, 81)
        Me.PicBoxG6.TabIndex = 7
        Me.PicBoxG6.TabStop = False
        '
        'PicBoxG5
        '
        Me.PicBoxG5.BackColor = System.Drawing.Color.White
        Me.PicBoxG5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PicBoxG5.Image = CType(resources.GetObject("PicBoxG5.Image"), System.Drawing.Image)
        Me.PicBoxG5.InitialImage = CType(resources.GetObject("PicBoxG5.InitialImage"), System.Drawing.Image)
        Me.PicBoxG5.Location = New System.Drawing.Point(9, 277)
        Me.PicBoxG5.Margin = New System.Windows.Forms.Padding(0)
        Me.PicBoxG5.Name = "PicBoxG5"
        Me.PicBoxG5.Size = New System.Drawing.Size(105, 81)
        Me.PicBoxG5.TabIndex = 8
        Me.PicBoxG5.TabStop = False
        '
        'PicBoxPDST
        '
        Me.PicBoxPDST.BackColor = System.Drawing.Color.White
        Me.PicBoxPDST.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PicBoxPDST.Image = CType(resources.GetObject("PicBoxPDST.Image"), System.Drawing.Image)
        Me.PicBoxPDST.InitialImage = CType(resources.GetObject("PicBoxPDST.InitialImage"), System.Drawing.Image)
        Me.PicBoxPDST.Location = New System.Drawing.Point(155, 277)
        Me.PicBoxPDST.Margin = New System.Windows.Forms.Padding(0)
        Me.PicBoxPDST.Name = "PicBoxPDST"
        Me.PicBoxPDST.Size = New System.Drawing.Size(105, 81)
        Me.PicBoxPDST.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicBoxPDST.TabIndex = 9
        Me.PicBoxPDST.TabStop = False
        '
        'FrmWorkingForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(501, 437)
        Me.ControlBox = False
        Me.Controls.Add(Me.PicBoxPDST)
        Me.Controls.Add(Me.PicBoxG5)
        Me.Controls.Add(Me.Panel1)
        Me.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "FrmWorkingForm"
        Me.Text = "FrmWorkingForm"
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBoxG6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBoxG5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBoxPDST, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PicBoxG6 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PicBoxG5 As System.Windows.Forms.PictureBox
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents btn_DownloadCancel As System.Windows.Forms.Button
    Friend WithEvents PicBoxPDST As System.Windows.Forms.PictureBox
End Class
