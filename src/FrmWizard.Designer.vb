<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWizard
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWizard))
        Me.lblMainHeading = New System.Windows.Forms.Label()
        Me.lblMainText = New System.Windows.Forms.Label()
        Me.BtnBack = New System.Windows.Forms.Button()
        Me.BtnNext = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.StartPanel = New System.Windows.Forms.Panel()
        Me.btnChooseFile = New System.Windows.Forms.Button()
        Me.RadDummyDeployTag = New System.Windows.Forms.RadioButton()
        Me.RadExisting = New System.Windows.Forms.RadioButton()
        Me.RadDeployTag = New System.Windows.Forms.RadioButton()
        Me.PicBoxG6 = New System.Windows.Forms.PictureBox()
        Me.CompletePanel = New System.Windows.Forms.Panel()
        Me.lblSaveFile = New System.Windows.Forms.Label()
        Me.btn_Save = New System.Windows.Forms.Button()
        Me.btn_yes = New System.Windows.Forms.Button()
        Me.lbldeployAnotherTag = New System.Windows.Forms.Label()
        Me.lblDeploycomplete = New System.Windows.Forms.Label()
        Me.btnFinish = New System.Windows.Forms.Button()
        Me.ConnectPanel = New System.Windows.Forms.Panel()
        Me.lblConnectFailed2 = New System.Windows.Forms.Label()
        Me.lblConnectFailed = New System.Windows.Forms.Label()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ProgressStepPanel = New System.Windows.Forms.Panel()
        Me.PicBoxPDST = New System.Windows.Forms.PictureBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.lblDeploymentProgress = New System.Windows.Forms.Label()
        Me.PicBoxG5 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblProgress2 = New System.Windows.Forms.Label()
        Me.lblProgress5 = New System.Windows.Forms.Label()
        Me.lblProgress4 = New System.Windows.Forms.Label()
        Me.lblProgress3 = New System.Windows.Forms.Label()
        Me.lblProgress1 = New System.Windows.Forms.Label()
        Me.Panel_ProgressBar = New System.Windows.Forms.Panel()
        Me.PicBoxG7 = New System.Windows.Forms.PictureBox()
        Me.StartPanel.SuspendLayout()
        CType(Me.PicBoxG6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CompletePanel.SuspendLayout()
        Me.ConnectPanel.SuspendLayout()
        Me.ProgressStepPanel.SuspendLayout()
        CType(Me.PicBoxPDST, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicBoxG5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PicBoxG7, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblMainHeading
        '
        Me.lblMainHeading.BackColor = System.Drawing.Color.Transparent
        Me.lblMainHeading.Font = New System.Drawing.Font("Verdana", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMainHeading.Location = New System.Drawing.Point(35, 13)
        Me.lblMainHeading.Name = "lblMainHeading"
        Me.lblMainHeading.Size = New System.Drawing.Size(404, 33)
        Me.lblMainHeading.TabIndex = 0
        Me.lblMainHeading.Text = "Welcome to the Setup and Deployment Wizard"
        '
        'lblMainText
        '
        Me.lblMainText.AutoSize = True
        Me.lblMainText.Location = New System.Drawing.Point(33, 46)
        Me.lblMainText.Name = "lblMainText"
        Me.lblMainText.Size = New System.Drawing.Size(353, 13)
        Me.lblMainText.TabIndex = 1
        Me.lblMainText.Text = "This wizard will guide you through the setup and deployment of your Tag ."
        '
        'BtnBack
        '
        Me.BtnBack.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.BtnBack.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnBack.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.BtnBack.Location = New System.Drawing.Point(213, 286)
        Me.BtnBack.Name = "BtnBack"
        Me.BtnBack.Size = New System.Drawing.Size(90, 23)
        Me.BtnBack.TabIndex = 2
        Me.BtnBack.Text = "&Back"
        Me.BtnBack.UseVisualStyleBackColor = True
        '
        'BtnNext
        '
        Me.BtnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnNext.Location = New System.Drawing.Point(496, 286)
        Me.BtnNext.Name = "BtnNext"
        Me.BtnNext.Size = New System.Drawing.Size(90, 23)
        Me.BtnNext.TabIndex = 3
        Me.BtnNext.Text = "&Next"
        Me.BtnNext.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_cancel.Location = New System.Drawing.Point(592, 286)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(90, 23)
        Me.btn_cancel.TabIndex = 4
        Me.btn_cancel.Text = "&Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'StartPanel
        '
        Me.StartPanel.BackColor = System.Drawing.Color.White
        Me.StartPanel.Controls.Add(Me.btnChooseFile)
        Me.StartPanel.Controls.Add(Me.RadDummyDeployTag)
        Me.StartPanel.Controls.Add(Me.RadExisting)
        Me.StartPanel.Controls.Add(Me.RadDeployTag)
        Me.StartPanel.Controls.Add(Me.lblMainText)
        Me.StartPanel.Controls.Add(Me.lblMainHeading)
        Me.StartPanel.Location = New System.Drawing.Point(201, 68)
        Me.StartPanel.Name = "StartPanel"
        Me.StartPanel.Size = New System.Drawing.Size(469, 205)
        Me.StartPanel.TabIndex = 5
        '
        'btnChooseFile
        '
        Me.btnChooseFile.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnChooseFile.Location = New System.Drawing.Point(226, 132)
        Me.btnChooseFile.Name = "btnChooseFile"
        Me.btnChooseFile.Size = New System.Drawing.Size(111, 25)
        Me.btnChooseFile.TabIndex = 5
        Me.btnChooseFile.Text = "Choose DPL file"
        Me.btnChooseFile.UseVisualStyleBackColor = True
        Me.btnChooseFile.Visible = False
        '
        'RadDummyDeployTag
        '
        Me.RadDummyDeployTag.AutoSize = True
        Me.RadDummyDeployTag.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadDummyDeployTag.Location = New System.Drawing.Point(36, 178)
        Me.RadDummyDeployTag.Name = "RadDummyDeployTag"
        Me.RadDummyDeployTag.Size = New System.Drawing.Size(221, 17)
        Me.RadDummyDeployTag.TabIndex = 4
        Me.RadDummyDeployTag.TabStop = True
        Me.RadDummyDeployTag.Text = "Create a Regime without a tag"
        Me.RadDummyDeployTag.UseVisualStyleBackColor = True
        '
        'RadExisting
        '
        Me.RadExisting.AutoSize = True
        Me.RadExisting.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadExisting.Location = New System.Drawing.Point(36, 136)
        Me.RadExisting.Name = "RadExisting"
        Me.RadExisting.Size = New System.Drawing.Size(184, 17)
        Me.RadExisting.TabIndex = 3
        Me.RadExisting.TabStop = True
        Me.RadExisting.Text = "Load an existing Regime"
        Me.RadExisting.UseVisualStyleBackColor = True
        '
        'RadDeployTag
        '
        Me.RadDeployTag.AutoSize = True
        Me.RadDeployTag.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RadDeployTag.Location = New System.Drawing.Point(36, 96)
        Me.RadDeployTag.Name = "RadDeployTag"
        Me.RadDeployTag.Size = New System.Drawing.Size(151, 17)
        Me.RadDeployTag.TabIndex = 2
        Me.RadDeployTag.TabStop = True
        Me.RadDeployTag.Text = "Start a new Regime"
        Me.RadDeployTag.UseVisualStyleBackColor = True
        '
        'PicBoxG6
        '
        Me.PicBoxG6.BackColor = System.Drawing.Color.White
        Me.PicBoxG6.Image = CType(resources.GetObject("PicBoxG6.Image"), System.Drawing.Image)
        Me.PicBoxG6.Location = New System.Drawing.Point(0, 68)
        Me.PicBoxG6.Name = "PicBoxG6"
        Me.PicBoxG6.Padding = New System.Windows.Forms.Padding(0, 30, 0, 0)
        Me.PicBoxG6.Size = New System.Drawing.Size(195, 211)
        Me.PicBoxG6.TabIndex = 6
        Me.PicBoxG6.TabStop = False
        Me.PicBoxG6.Visible = False
        '
        'CompletePanel
        '
        Me.CompletePanel.BackColor = System.Drawing.Color.White
        Me.CompletePanel.Controls.Add(Me.lblSaveFile)
        Me.CompletePanel.Controls.Add(Me.btn_Save)
        Me.CompletePanel.Controls.Add(Me.btn_yes)
        Me.CompletePanel.Controls.Add(Me.lbldeployAnotherTag)
        Me.CompletePanel.Controls.Add(Me.lblDeploycomplete)
        Me.CompletePanel.Location = New System.Drawing.Point(213, 465)
        Me.CompletePanel.Name = "CompletePanel"
        Me.CompletePanel.Size = New System.Drawing.Size(469, 205)
        Me.CompletePanel.TabIndex = 7
        '
        'lblSaveFile
        '
        Me.lblSaveFile.AutoSize = True
        Me.lblSaveFile.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSaveFile.Location = New System.Drawing.Point(33, 140)
        Me.lblSaveFile.Name = "lblSaveFile"
        Me.lblSaveFile.Size = New System.Drawing.Size(253, 14)
        Me.lblSaveFile.TabIndex = 4
        Me.lblSaveFile.Text = "Would like to Save the regime to a file?"
        '
        'btn_Save
        '
        Me.btn_Save.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Save.Location = New System.Drawing.Point(36, 157)
        Me.btn_Save.Name = "btn_Save"
        Me.btn_Save.Size = New System.Drawing.Size(86, 27)
        Me.btn_Save.TabIndex = 3
        Me.btn_Save.Text = "&Save"
        Me.btn_Save.UseVisualStyleBackColor = True
        '
        'btn_yes
        '
        Me.btn_yes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_yes.Location = New System.Drawing.Point(35, 75)
        Me.btn_yes.Name = "btn_yes"
        Me.btn_yes.Size = New System.Drawing.Size(86, 27)
        Me.btn_yes.TabIndex = 2
        Me.btn_yes.Text = "&Yes"
        Me.btn_yes.UseVisualStyleBackColor = True
        '
        'lbldeployAnotherTag
        '
        Me.lbldeployAnotherTag.AutoSize = True
        Me.lbldeployAnotherTag.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbldeployAnotherTag.Location = New System.Drawing.Point(33, 59)
        Me.lbldeployAnotherTag.Name = "lbldeployAnotherTag"
        Me.lbldeployAnotherTag.Size = New System.Drawing.Size(388, 14)
        Me.lbldeployAnotherTag.TabIndex = 1
        Me.lbldeployAnotherTag.Text = "Would you like to deploy another tag using the same regime"
        '
        'lblDeploycomplete
        '
        Me.lblDeploycomplete.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblDeploycomplete.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeploycomplete.Location = New System.Drawing.Point(33, 16)
        Me.lblDeploycomplete.Name = "lblDeploycomplete"
        Me.lblDeploycomplete.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.lblDeploycomplete.Size = New System.Drawing.Size(432, 28)
        Me.lblDeploycomplete.TabIndex = 0
        Me.lblDeploycomplete.Text = "Tag successfully Deployed"
        '
        'btnFinish
        '
        Me.btnFinish.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFinish.Location = New System.Drawing.Point(593, 714)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(90, 23)
        Me.btnFinish.TabIndex = 9
        Me.btnFinish.Text = "&Finish"
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'ConnectPanel
        '
        Me.ConnectPanel.BackColor = System.Drawing.Color.White
        Me.ConnectPanel.Controls.Add(Me.lblConnectFailed2)
        Me.ConnectPanel.Controls.Add(Me.lblConnectFailed)
        Me.ConnectPanel.Controls.Add(Me.btnConnect)
        Me.ConnectPanel.Controls.Add(Me.Label3)
        Me.ConnectPanel.Location = New System.Drawing.Point(214, 743)
        Me.ConnectPanel.Name = "ConnectPanel"
        Me.ConnectPanel.Size = New System.Drawing.Size(469, 205)
        Me.ConnectPanel.TabIndex = 11
        Me.ConnectPanel.Visible = False
        '
        'lblConnectFailed2
        '
        Me.lblConnectFailed2.AutoSize = True
        Me.lblConnectFailed2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnectFailed2.Location = New System.Drawing.Point(46, 132)
        Me.lblConnectFailed2.Name = "lblConnectFailed2"
        Me.lblConnectFailed2.Size = New System.Drawing.Size(382, 16)
        Me.lblConnectFailed2.TabIndex = 4
        Me.lblConnectFailed2.Text = "Please try another tag or check tag is seated in reader correctly"
        Me.lblConnectFailed2.Visible = False
        '
        'lblConnectFailed
        '
        Me.lblConnectFailed.AutoSize = True
        Me.lblConnectFailed.BackColor = System.Drawing.Color.White
        Me.lblConnectFailed.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnectFailed.ForeColor = System.Drawing.Color.Red
        Me.lblConnectFailed.Location = New System.Drawing.Point(84, 116)
        Me.lblConnectFailed.Name = "lblConnectFailed"
        Me.lblConnectFailed.Size = New System.Drawing.Size(300, 16)
        Me.lblConnectFailed.TabIndex = 3
        Me.lblConnectFailed.Text = "A problem occurred when trying to connect"
        Me.lblConnectFailed.Visible = False
        '
        'btnConnect
        '
        Me.btnConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConnect.Location = New System.Drawing.Point(184, 44)
        Me.btnConnect.Name = "btnConnect"
        Me.btnConnect.Size = New System.Drawing.Size(86, 27)
        Me.btnConnect.TabIndex = 2
        Me.btnConnect.Text = "&Connect"
        Me.btnConnect.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.White
        Me.Label3.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(33, 13)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(432, 28)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "Place next tag into reader and press connect"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        '
        'ProgressStepPanel
        '
        Me.ProgressStepPanel.BackColor = System.Drawing.Color.White
        Me.ProgressStepPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProgressStepPanel.Controls.Add(Me.PicBoxPDST)
        Me.ProgressStepPanel.Controls.Add(Me.PictureBox2)
        Me.ProgressStepPanel.Controls.Add(Me.PicBoxG6)
        Me.ProgressStepPanel.Controls.Add(Me.lblDeploymentProgress)
        Me.ProgressStepPanel.Controls.Add(Me.PicBoxG5)
        Me.ProgressStepPanel.Controls.Add(Me.StartPanel)
        Me.ProgressStepPanel.Controls.Add(Me.Panel1)
        Me.ProgressStepPanel.Location = New System.Drawing.Point(0, 0)
        Me.ProgressStepPanel.Name = "ProgressStepPanel"
        Me.ProgressStepPanel.Size = New System.Drawing.Size(683, 280)
        Me.ProgressStepPanel.TabIndex = 12
        '
        'PicBoxPDST
        '
        Me.PicBoxPDST.BackColor = System.Drawing.Color.White
        Me.PicBoxPDST.Image = CType(resources.GetObject("PicBoxPDST.Image"), System.Drawing.Image)
        Me.PicBoxPDST.Location = New System.Drawing.Point(0, 68)
        Me.PicBoxPDST.Name = "PicBoxPDST"
        Me.PicBoxPDST.Padding = New System.Windows.Forms.Padding(0, 30, 0, 0)
        Me.PicBoxPDST.Size = New System.Drawing.Size(195, 211)
        Me.PicBoxPDST.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicBoxPDST.TabIndex = 13
        Me.PicBoxPDST.TabStop = False
        Me.PicBoxPDST.Visible = False
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.DodgerBlue
        Me.PictureBox2.Location = New System.Drawing.Point(0, 64)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(700, 3)
        Me.PictureBox2.TabIndex = 13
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
        Me.lblDeploymentProgress.TabIndex = 7
        Me.lblDeploymentProgress.Text = "Progress of your deployment"
        '
        'PicBoxG5
        '
        Me.PicBoxG5.BackColor = System.Drawing.Color.White
        Me.PicBoxG5.Image = CType(resources.GetObject("PicBoxG5.Image"), System.Drawing.Image)
        Me.PicBoxG5.Location = New System.Drawing.Point(-1, 68)
        Me.PicBoxG5.Name = "PicBoxG5"
        Me.PicBoxG5.Padding = New System.Windows.Forms.Padding(0, 30, 0, 0)
        Me.PicBoxG5.Size = New System.Drawing.Size(195, 211)
        Me.PicBoxG5.TabIndex = 13
        Me.PicBoxG5.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Transparent
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.lblProgress2)
        Me.Panel1.Controls.Add(Me.lblProgress5)
        Me.Panel1.Controls.Add(Me.lblProgress4)
        Me.Panel1.Controls.Add(Me.lblProgress3)
        Me.Panel1.Controls.Add(Me.lblProgress1)
        Me.Panel1.Controls.Add(Me.Panel_ProgressBar)
        Me.Panel1.Location = New System.Drawing.Point(6, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(676, 23)
        Me.Panel1.TabIndex = 15
        '
        'lblProgress2
        '
        Me.lblProgress2.AutoSize = True
        Me.lblProgress2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress2.ForeColor = System.Drawing.Color.Black
        Me.lblProgress2.Location = New System.Drawing.Point(145, 2)
        Me.lblProgress2.Name = "lblProgress2"
        Me.lblProgress2.Size = New System.Drawing.Size(140, 16)
        Me.lblProgress2.TabIndex = 19
        Me.lblProgress2.Text = "2: Mission Parameters"
        '
        'lblProgress5
        '
        Me.lblProgress5.AutoSize = True
        Me.lblProgress5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress5.ForeColor = System.Drawing.Color.Black
        Me.lblProgress5.Location = New System.Drawing.Point(579, 2)
        Me.lblProgress5.Name = "lblProgress5"
        Me.lblProgress5.Size = New System.Drawing.Size(95, 16)
        Me.lblProgress5.TabIndex = 18
        Me.lblProgress5.Text = "5: Confirmation"
        '
        'lblProgress4
        '
        Me.lblProgress4.AutoSize = True
        Me.lblProgress4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress4.ForeColor = System.Drawing.Color.Black
        Me.lblProgress4.Location = New System.Drawing.Point(420, 2)
        Me.lblProgress4.Name = "lblProgress4"
        Me.lblProgress4.Size = New System.Drawing.Size(154, 16)
        Me.lblProgress4.TabIndex = 17
        Me.lblProgress4.Text = "4: Deployment Summary"
        '
        'lblProgress3
        '
        Me.lblProgress3.AutoSize = True
        Me.lblProgress3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress3.ForeColor = System.Drawing.Color.Black
        Me.lblProgress3.Location = New System.Drawing.Point(291, 2)
        Me.lblProgress3.Name = "lblProgress3"
        Me.lblProgress3.Size = New System.Drawing.Size(123, 16)
        Me.lblProgress3.TabIndex = 16
        Me.lblProgress3.Text = "3: Pick Your regime"
        '
        'lblProgress1
        '
        Me.lblProgress1.AutoSize = True
        Me.lblProgress1.BackColor = System.Drawing.Color.DodgerBlue
        Me.lblProgress1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress1.ForeColor = System.Drawing.Color.White
        Me.lblProgress1.Location = New System.Drawing.Point(0, 2)
        Me.lblProgress1.Name = "lblProgress1"
        Me.lblProgress1.Size = New System.Drawing.Size(138, 16)
        Me.lblProgress1.TabIndex = 15
        Me.lblProgress1.Text = "1:Type of deployment"
        '
        'Panel_ProgressBar
        '
        Me.Panel_ProgressBar.BackColor = System.Drawing.Color.DodgerBlue
        Me.Panel_ProgressBar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel_ProgressBar.Location = New System.Drawing.Point(0, 0)
        Me.Panel_ProgressBar.Name = "Panel_ProgressBar"
        Me.Panel_ProgressBar.Size = New System.Drawing.Size(138, 22)
        Me.Panel_ProgressBar.TabIndex = 29
        '
        'PicBoxG7
        '
        Me.PicBoxG7.BackColor = System.Drawing.Color.White
        Me.PicBoxG7.Image = CType(resources.GetObject("PicBoxG7.Image"), System.Drawing.Image)
        Me.PicBoxG7.Location = New System.Drawing.Point(0, 68)
        Me.PicBoxG7.Name = "PicBoxG7"
        Me.PicBoxG7.Padding = New System.Windows.Forms.Padding(0, 30, 0, 0)
        Me.PicBoxG7.Size = New System.Drawing.Size(195, 211)
        Me.PicBoxG7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PicBoxG7.TabIndex = 14
        Me.PicBoxG7.TabStop = False
        Me.PicBoxG7.Visible = False
        '
        'frmWizard
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 919)
        Me.ControlBox = False
        Me.Controls.Add(Me.PicBoxG7)
        Me.Controls.Add(Me.ConnectPanel)
        Me.Controls.Add(Me.btnFinish)
        Me.Controls.Add(Me.CompletePanel)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.BtnNext)
        Me.Controls.Add(Me.BtnBack)
        Me.Controls.Add(Me.ProgressStepPanel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmWizard"
        Me.Tag = "WIZARD"
        Me.Text = "Welcome to the Setup Wizard"
        Me.StartPanel.ResumeLayout(False)
        Me.StartPanel.PerformLayout()
        CType(Me.PicBoxG6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CompletePanel.ResumeLayout(False)
        Me.CompletePanel.PerformLayout()
        Me.ConnectPanel.ResumeLayout(False)
        Me.ConnectPanel.PerformLayout()
        Me.ProgressStepPanel.ResumeLayout(False)
        Me.ProgressStepPanel.PerformLayout()
        CType(Me.PicBoxPDST, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicBoxG5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.PicBoxG7, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMainHeading As System.Windows.Forms.Label
    Friend WithEvents lblMainText As System.Windows.Forms.Label
    Friend WithEvents BtnBack As System.Windows.Forms.Button
    Friend WithEvents BtnNext As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents StartPanel As System.Windows.Forms.Panel
    Friend WithEvents PicBoxG6 As System.Windows.Forms.PictureBox
    Friend WithEvents RadDummyDeployTag As System.Windows.Forms.RadioButton
    Friend WithEvents RadExisting As System.Windows.Forms.RadioButton
    Friend WithEvents RadDeployTag As System.Windows.Forms.RadioButton
    Friend WithEvents btnChooseFile As System.Windows.Forms.Button
    Friend WithEvents CompletePanel As System.Windows.Forms.Panel
    Friend WithEvents lbldeployAnotherTag As System.Windows.Forms.Label
    Friend WithEvents lblDeploycomplete As System.Windows.Forms.Label
    Friend WithEvents btn_Save As System.Windows.Forms.Button
    Friend WithEvents btn_yes As System.Windows.Forms.Button
    Friend WithEvents lblSaveFile As System.Windows.Forms.Label
    Friend WithEvents btnFinish As System.Windows.Forms.Button
    Friend WithEvents ConnectPanel As System.Windows.Forms.Panel

    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblConnectFailed2 As System.Windows.Forms.Label
    Friend WithEvents lblConnectFailed As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents ProgressStepPanel As System.Windows.Forms.Panel
    Friend WithEvents lblDeploymentProgress As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PicBoxG5 As System.Windows.Forms.PictureBox
    Friend WithEvents lblProgress2 As System.Windows.Forms.Label
    Friend WithEvents lblProgress5 As System.Windows.Forms.Label
    Friend WithEvents lblProgress4 As System.Windows.Forms.Label
    Friend WithEvents lblProgress3 As System.Windows.Forms.Label
    Friend WithEvents lblProgress1 As System.Windows.Forms.Label
    Friend WithEvents Panel_ProgressBar As System.Windows.Forms.Panel
    Friend WithEvents PicBoxPDST As System.Windows.Forms.PictureBox
    Friend WithEvents PicBoxG7 As System.Windows.Forms.PictureBox
End Class
