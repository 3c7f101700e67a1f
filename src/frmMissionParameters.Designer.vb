<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMissionParameters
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
        Me.components = New System.ComponentModel.Container
        Me.btn_cancel = New System.Windows.Forms.Button
        Me.BtnNext = New System.Windows.Forms.Button
        Me.ProgressStepPanel = New System.Windows.Forms.Panel
        Me.grpReleaseTimer = New System.Windows.Forms.GroupBox
        Me.DTPickerReleaseTime = New System.Windows.Forms.DateTimePicker
        Me.DTReleaseDate = New System.Windows.Forms.DateTimePicker
        Me.btnResetRelease = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblTitle = New System.Windows.Forms.Label
        Me.fmeDiveData = New System.Windows.Forms.GroupBox
        Me.chkFastInhibit = New System.Windows.Forms.CheckBox
        Me.chkWetSensor = New System.Windows.Forms.CheckBox
        Me.fmeMotionChip = New System.Windows.Forms.GroupBox
        Me.lblGyroRange = New System.Windows.Forms.Label
        Me.cmbGyroRange = New System.Windows.Forms.ComboBox
        Me.cmbGeeRange = New System.Windows.Forms.ComboBox
        Me.lblGeeRange = New System.Windows.Forms.Label
        Me.fmeDiveTermination = New System.Windows.Forms.GroupBox
        Me.lblPressureRange = New System.Windows.Forms.Label
        Me.lblCurrentsetting = New System.Windows.Forms.Label
        Me.optDefault = New System.Windows.Forms.RadioButton
        Me.udTerminationPercent = New System.Windows.Forms.NumericUpDown
        Me.optPreviousValue = New System.Windows.Forms.RadioButton
        Me.optNewValue = New System.Windows.Forms.RadioButton
        Me.PboxLine = New System.Windows.Forms.PictureBox
        Me.lblDeploymentProgress = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Panel_ProgressBar = New System.Windows.Forms.Panel
        Me.ToolTip_chkWetSensor = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip_chkFastInhibit = New System.Windows.Forms.ToolTip(Me.components)
        Me.DiveLoggingToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label7 = New System.Windows.Forms.Label
        Me.ChkAccelCorrection = New System.Windows.Forms.CheckBox
        Me.ProgressStepPanel.SuspendLayout()
        Me.grpReleaseTimer.SuspendLayout()
        Me.fmeDiveData.SuspendLayout()
        Me.fmeMotionChip.SuspendLayout()
        Me.fmeDiveTermination.SuspendLayout()
        CType(Me.udTerminationPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PboxLine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btn_cancel
        '
        Me.btn_cancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_cancel.Location = New System.Drawing.Point(568, 364)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(90, 23)
        Me.btn_cancel.TabIndex = 7
        Me.btn_cancel.Text = "&Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'BtnNext
        '
        Me.BtnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnNext.Location = New System.Drawing.Point(456, 364)
        Me.BtnNext.Name = "BtnNext"
        Me.BtnNext.Size = New System.Drawing.Size(90, 23)
        Me.BtnNext.TabIndex = 6
        Me.BtnNext.Text = "&Next"
        Me.BtnNext.UseVisualStyleBackColor = True
        '
        'ProgressStepPanel
        '
        Me.ProgressStepPanel.BackColor = System.Drawing.Color.White
        Me.ProgressStepPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ProgressStepPanel.Controls.Add(Me.grpReleaseTimer)
        Me.ProgressStepPanel.Controls.Add(Me.lblTitle)
        Me.ProgressStepPanel.Controls.Add(Me.fmeDiveData)
        Me.ProgressStepPanel.Controls.Add(Me.fmeMotionChip)
        Me.ProgressStepPanel.Controls.Add(Me.fmeDiveTermination)
        Me.ProgressStepPanel.Controls.Add(Me.PboxLine)
        Me.ProgressStepPanel.Controls.Add(Me.lblDeploymentProgress)
        Me.ProgressStepPanel.Controls.Add(Me.Panel1)
        Me.ProgressStepPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.ProgressStepPanel.Location = New System.Drawing.Point(0, 0)
        Me.ProgressStepPanel.Name = "ProgressStepPanel"
        Me.ProgressStepPanel.Size = New System.Drawing.Size(796, 358)
        Me.ProgressStepPanel.TabIndex = 13
        '
        'grpReleaseTimer
        '
        Me.grpReleaseTimer.Controls.Add(Me.DTPickerReleaseTime)
        Me.grpReleaseTimer.Controls.Add(Me.DTReleaseDate)
        Me.grpReleaseTimer.Controls.Add(Me.btnResetRelease)
        Me.grpReleaseTimer.Controls.Add(Me.Label1)
        Me.grpReleaseTimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpReleaseTimer.Location = New System.Drawing.Point(15, 290)
        Me.grpReleaseTimer.Name = "grpReleaseTimer"
        Me.grpReleaseTimer.Size = New System.Drawing.Size(729, 58)
        Me.grpReleaseTimer.TabIndex = 25
        Me.grpReleaseTimer.TabStop = False
        Me.grpReleaseTimer.Text = "Release Timer"
        '
        'DTPickerReleaseTime
        '
        Me.DTPickerReleaseTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DTPickerReleaseTime.Location = New System.Drawing.Point(359, 19)
        Me.DTPickerReleaseTime.Name = "DTPickerReleaseTime"
        Me.DTPickerReleaseTime.RightToLeftLayout = True
        Me.DTPickerReleaseTime.ShowUpDown = True
        Me.DTPickerReleaseTime.Size = New System.Drawing.Size(90, 20)
        Me.DTPickerReleaseTime.TabIndex = 28
        '
        'DTReleaseDate
        '
        Me.DTReleaseDate.Location = New System.Drawing.Point(158, 19)
        Me.DTReleaseDate.MinDate = New Date(2016, 1, 25, 0, 0, 0, 0)
        Me.DTReleaseDate.Name = "DTReleaseDate"
        Me.DTReleaseDate.Size = New System.Drawing.Size(195, 20)
        Me.DTReleaseDate.TabIndex = 27
        Me.DTReleaseDate.Value = New Date(2016, 11, 11, 0, 0, 0, 0)
        '
        'btnResetRelease
        '
        Me.btnResetRelease.Location = New System.Drawing.Point(478, 16)
        Me.btnResetRelease.Name = "btnResetRelease"
        Me.btnResetRelease.Size = New System.Drawing.Size(83, 23)
        Me.btnResetRelease.TabIndex = 26
        Me.btnResetRelease.Text = "Reset"
        Me.btnResetRelease.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(9, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(143, 15)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Release Date && Time"
        '
        'lblTitle
        '
        Me.lblTitle.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.Location = New System.Drawing.Point(5, 55)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(672, 35)
        Me.lblTitle.TabIndex = 18
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'fmeDiveData
        '
        Me.fmeDiveData.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.fmeDiveData.Controls.Add(Me.chkFastInhibit)
        Me.fmeDiveData.Controls.Add(Me.chkWetSensor)
        Me.fmeDiveData.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.fmeDiveData.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fmeDiveData.ForeColor = System.Drawing.Color.Black
        Me.fmeDiveData.Location = New System.Drawing.Point(398, 203)
        Me.fmeDiveData.Name = "fmeDiveData"
        Me.fmeDiveData.Size = New System.Drawing.Size(346, 81)
        Me.fmeDiveData.TabIndex = 17
        Me.fmeDiveData.TabStop = False
        Me.fmeDiveData.Text = "Dive Logging"
        '
        'chkFastInhibit
        '
        Me.chkFastInhibit.AutoSize = True
        Me.chkFastInhibit.Enabled = False
        Me.chkFastInhibit.Location = New System.Drawing.Point(27, 45)
        Me.chkFastInhibit.Name = "chkFastInhibit"
        Me.chkFastInhibit.Size = New System.Drawing.Size(132, 19)
        Me.chkFastInhibit.TabIndex = 1
        Me.chkFastInhibit.Text = "Inhibit Dive Data"
        Me.ToolTip_chkFastInhibit.SetToolTip(Me.chkFastInhibit, "Logging of wet and dry times for the deployment will be disabled - check to re-en" & _
                "able")
        Me.chkFastInhibit.UseVisualStyleBackColor = True
        '
        'chkWetSensor
        '
        Me.chkWetSensor.AutoSize = True
        Me.chkWetSensor.Enabled = False
        Me.chkWetSensor.Location = New System.Drawing.Point(27, 20)
        Me.chkWetSensor.Name = "chkWetSensor"
        Me.chkWetSensor.Size = New System.Drawing.Size(111, 19)
        Me.chkWetSensor.TabIndex = 0
        Me.chkWetSensor.Text = "Log Wet / Dry"
        Me.chkWetSensor.UseVisualStyleBackColor = True
        '
        'fmeMotionChip
        '
        Me.fmeMotionChip.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.fmeMotionChip.BackColor = System.Drawing.Color.White
        Me.fmeMotionChip.Controls.Add(Me.Label7)
        Me.fmeMotionChip.Controls.Add(Me.ChkAccelCorrection)
        Me.fmeMotionChip.Controls.Add(Me.lblGyroRange)
        Me.fmeMotionChip.Controls.Add(Me.cmbGyroRange)
        Me.fmeMotionChip.Controls.Add(Me.cmbGeeRange)
        Me.fmeMotionChip.Controls.Add(Me.lblGeeRange)
        Me.fmeMotionChip.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.fmeMotionChip.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fmeMotionChip.ForeColor = System.Drawing.Color.Black
        Me.fmeMotionChip.Location = New System.Drawing.Point(398, 102)
        Me.fmeMotionChip.Name = "fmeMotionChip"
        Me.fmeMotionChip.Size = New System.Drawing.Size(346, 95)
        Me.fmeMotionChip.TabIndex = 16
        Me.fmeMotionChip.TabStop = False
        Me.fmeMotionChip.Text = "Motion Sensor"
        '
        'lblGyroRange
        '
        Me.lblGyroRange.AutoSize = True
        Me.lblGyroRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGyroRange.Location = New System.Drawing.Point(7, 60)
        Me.lblGyroRange.Name = "lblGyroRange"
        Me.lblGyroRange.Size = New System.Drawing.Size(107, 15)
        Me.lblGyroRange.TabIndex = 23
        Me.lblGyroRange.Text = "Set Gyro Range"
        '
        'cmbGyroRange
        '
        Me.cmbGyroRange.FormattingEnabled = True
        Me.cmbGyroRange.Items.AddRange(New Object() {"250°/s", "500°/s", "1000°/s", "2000°/s"})
        Me.cmbGyroRange.Location = New System.Drawing.Point(118, 57)
        Me.cmbGyroRange.Name = "cmbGyroRange"
        Me.cmbGyroRange.Size = New System.Drawing.Size(121, 23)
        Me.cmbGyroRange.TabIndex = 22
        Me.cmbGyroRange.Text = "Gyro Range"
        '
        'cmbGeeRange
        '
        Me.cmbGeeRange.FormattingEnabled = True
        Me.cmbGeeRange.Items.AddRange(New Object() {"2g", "4g", "8g", "16g"})
        Me.cmbGeeRange.Location = New System.Drawing.Point(118, 23)
        Me.cmbGeeRange.Name = "cmbGeeRange"
        Me.cmbGeeRange.Size = New System.Drawing.Size(121, 23)
        Me.cmbGeeRange.TabIndex = 19
        Me.cmbGeeRange.Text = "G Range"
        '
        'lblGeeRange
        '
        Me.lblGeeRange.AutoSize = True
        Me.lblGeeRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGeeRange.Location = New System.Drawing.Point(24, 26)
        Me.lblGeeRange.Name = "lblGeeRange"
        Me.lblGeeRange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGeeRange.Size = New System.Drawing.Size(88, 15)
        Me.lblGeeRange.TabIndex = 18
        Me.lblGeeRange.Text = "Set G Range"
        '
        'fmeDiveTermination
        '
        Me.fmeDiveTermination.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.fmeDiveTermination.Controls.Add(Me.lblPressureRange)
        Me.fmeDiveTermination.Controls.Add(Me.lblCurrentsetting)
        Me.fmeDiveTermination.Controls.Add(Me.optDefault)
        Me.fmeDiveTermination.Controls.Add(Me.udTerminationPercent)
        Me.fmeDiveTermination.Controls.Add(Me.optPreviousValue)
        Me.fmeDiveTermination.Controls.Add(Me.optNewValue)
        Me.fmeDiveTermination.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.fmeDiveTermination.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fmeDiveTermination.ForeColor = System.Drawing.Color.Black
        Me.fmeDiveTermination.Location = New System.Drawing.Point(15, 102)
        Me.fmeDiveTermination.Name = "fmeDiveTermination"
        Me.fmeDiveTermination.Size = New System.Drawing.Size(362, 182)
        Me.fmeDiveTermination.TabIndex = 15
        Me.fmeDiveTermination.TabStop = False
        Me.fmeDiveTermination.Text = "Dive Termination"
        '
        'lblPressureRange
        '
        Me.lblPressureRange.AutoSize = True
        Me.lblPressureRange.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPressureRange.Location = New System.Drawing.Point(12, 18)
        Me.lblPressureRange.Name = "lblPressureRange"
        Me.lblPressureRange.Size = New System.Drawing.Size(140, 15)
        Me.lblPressureRange.TabIndex = 18
        Me.lblPressureRange.Text = "Tags Pressure range"
        '
        'lblCurrentsetting
        '
        Me.lblCurrentsetting.AutoSize = True
        Me.lblCurrentsetting.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCurrentsetting.Location = New System.Drawing.Point(40, 50)
        Me.lblCurrentsetting.Name = "lblCurrentsetting"
        Me.lblCurrentsetting.Size = New System.Drawing.Size(101, 15)
        Me.lblCurrentsetting.TabIndex = 17
        Me.lblCurrentsetting.Text = "Current setting"
        '
        'optDefault
        '
        Me.optDefault.AutoSize = True
        Me.optDefault.Checked = True
        Me.optDefault.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optDefault.Location = New System.Drawing.Point(15, 144)
        Me.optDefault.Name = "optDefault"
        Me.optDefault.Size = New System.Drawing.Size(195, 17)
        Me.optDefault.TabIndex = 5
        Me.optDefault.TabStop = True
        Me.optDefault.Text = "Use Default value of 1.5%"
        Me.optDefault.UseVisualStyleBackColor = True
        '
        'udTerminationPercent
        '
        Me.udTerminationPercent.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.udTerminationPercent.BackColor = System.Drawing.Color.White
        Me.udTerminationPercent.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.udTerminationPercent.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.udTerminationPercent.ForeColor = System.Drawing.Color.White
        Me.udTerminationPercent.Location = New System.Drawing.Point(15, 44)
        Me.udTerminationPercent.Name = "udTerminationPercent"
        Me.udTerminationPercent.ReadOnly = True
        Me.udTerminationPercent.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.udTerminationPercent.Size = New System.Drawing.Size(16, 26)
        Me.udTerminationPercent.TabIndex = 16
        '
        'optPreviousValue
        '
        Me.optPreviousValue.AutoSize = True
        Me.optPreviousValue.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optPreviousValue.Location = New System.Drawing.Point(15, 110)
        Me.optPreviousValue.Name = "optPreviousValue"
        Me.optPreviousValue.Size = New System.Drawing.Size(195, 17)
        Me.optPreviousValue.TabIndex = 4
        Me.optPreviousValue.Text = "Use Previous set value of:"
        Me.optPreviousValue.UseVisualStyleBackColor = True
        '
        'optNewValue
        '
        Me.optNewValue.AutoSize = True
        Me.optNewValue.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optNewValue.Location = New System.Drawing.Point(15, 83)
        Me.optNewValue.Name = "optNewValue"
        Me.optNewValue.Size = New System.Drawing.Size(131, 17)
        Me.optNewValue.TabIndex = 3
        Me.optNewValue.TabStop = True
        Me.optNewValue.Text = "Use a new value"
        Me.optNewValue.UseVisualStyleBackColor = True
        '
        'PboxLine
        '
        Me.PboxLine.BackColor = System.Drawing.Color.DodgerBlue
        Me.PboxLine.Location = New System.Drawing.Point(-1, 93)
        Me.PboxLine.Name = "PboxLine"
        Me.PboxLine.Size = New System.Drawing.Size(668, 3)
        Me.PboxLine.TabIndex = 13
        Me.PboxLine.TabStop = False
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
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.White
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Panel_ProgressBar)
        Me.Panel1.Location = New System.Drawing.Point(3, 26)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(676, 23)
        Me.Panel1.TabIndex = 24
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(146, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(139, 16)
        Me.Label6.TabIndex = 28
        Me.Label6.Text = "2: Mission parameters"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(579, 2)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(95, 16)
        Me.Label5.TabIndex = 27
        Me.Label5.Text = "5: Confirmation"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(420, 2)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(152, 16)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "4: Deployment summary"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(292, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(121, 16)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "3: Pick your regime"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.DodgerBlue
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(1, 2)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(138, 16)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "1:Type of deployment"
        '
        'Panel_ProgressBar
        '
        Me.Panel_ProgressBar.BackColor = System.Drawing.Color.DodgerBlue
        Me.Panel_ProgressBar.ForeColor = System.Drawing.Color.FromArgb(CType(CType(2, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Panel_ProgressBar.Location = New System.Drawing.Point(0, 0)
        Me.Panel_ProgressBar.Name = "Panel_ProgressBar"
        Me.Panel_ProgressBar.Size = New System.Drawing.Size(285, 22)
        Me.Panel_ProgressBar.TabIndex = 29
        '
        'ToolTip_chkWetSensor
        '
        Me.ToolTip_chkWetSensor.AutoPopDelay = 5000
        Me.ToolTip_chkWetSensor.InitialDelay = 100
        Me.ToolTip_chkWetSensor.IsBalloon = True
        Me.ToolTip_chkWetSensor.ReshowDelay = 100
        '
        'ToolTip_chkFastInhibit
        '
        Me.ToolTip_chkFastInhibit.AutoPopDelay = 5000
        Me.ToolTip_chkFastInhibit.InitialDelay = 100
        Me.ToolTip_chkFastInhibit.IsBalloon = True
        Me.ToolTip_chkFastInhibit.ReshowDelay = 100
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(263, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(69, 37)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "Apply Correction"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ChkAccelCorrection
        '
        Me.ChkAccelCorrection.AutoSize = True
        Me.ChkAccelCorrection.Location = New System.Drawing.Point(245, 27)
        Me.ChkAccelCorrection.Name = "ChkAccelCorrection"
        Me.ChkAccelCorrection.Size = New System.Drawing.Size(30, 19)
        Me.ChkAccelCorrection.TabIndex = 27
        Me.ChkAccelCorrection.Text = " "
        Me.ChkAccelCorrection.UseVisualStyleBackColor = True
        '
        'frmMissionParameters
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(796, 401)
        Me.ControlBox = False
        Me.Controls.Add(Me.ProgressStepPanel)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.BtnNext)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMissionParameters"
        Me.Text = "frmMissionParameters"
        Me.ProgressStepPanel.ResumeLayout(False)
        Me.ProgressStepPanel.PerformLayout()
        Me.grpReleaseTimer.ResumeLayout(False)
        Me.grpReleaseTimer.PerformLayout()
        Me.fmeDiveData.ResumeLayout(False)
        Me.fmeDiveData.PerformLayout()
        Me.fmeMotionChip.ResumeLayout(False)
        Me.fmeMotionChip.PerformLayout()
        Me.fmeDiveTermination.ResumeLayout(False)
        Me.fmeDiveTermination.PerformLayout()
        CType(Me.udTerminationPercent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PboxLine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Friend WithEvents BtnNext As System.Windows.Forms.Button
    Friend WithEvents ProgressStepPanel As System.Windows.Forms.Panel
    Friend WithEvents PboxLine As System.Windows.Forms.PictureBox
    Friend WithEvents lblDeploymentProgress As System.Windows.Forms.Label
    Friend WithEvents fmeDiveTermination As System.Windows.Forms.GroupBox
    Friend WithEvents optNewValue As System.Windows.Forms.RadioButton
    Friend WithEvents optDefault As System.Windows.Forms.RadioButton
    Friend WithEvents optPreviousValue As System.Windows.Forms.RadioButton
    Friend WithEvents lblCurrentsetting As System.Windows.Forms.Label
    Friend WithEvents udTerminationPercent As System.Windows.Forms.NumericUpDown
    Friend WithEvents fmeMotionChip As System.Windows.Forms.GroupBox
    Friend WithEvents cmbGeeRange As System.Windows.Forms.ComboBox
    Friend WithEvents lblGeeRange As System.Windows.Forms.Label
    Friend WithEvents lblPressureRange As System.Windows.Forms.Label
    Friend WithEvents fmeDiveData As System.Windows.Forms.GroupBox
    Friend WithEvents chkFastInhibit As System.Windows.Forms.CheckBox
    Friend WithEvents chkWetSensor As System.Windows.Forms.CheckBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents ToolTip_chkWetSensor As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip_chkFastInhibit As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel_ProgressBar As System.Windows.Forms.Panel

    Friend WithEvents grpReleaseTimer As System.Windows.Forms.GroupBox
    Friend WithEvents btnResetRelease As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DTReleaseDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPickerReleaseTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents DiveLoggingToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents lblGyroRange As System.Windows.Forms.Label
    Friend WithEvents cmbGyroRange As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ChkAccelCorrection As System.Windows.Forms.CheckBox
End Class
