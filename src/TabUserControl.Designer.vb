<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TabUserControl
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
        Me.components = New System.ComponentModel.Container()
        Me.GroupBoxdateTime = New System.Windows.Forms.GroupBox()
        Me.chkAirTest = New System.Windows.Forms.CheckBox()
        Me.ChkVerification = New System.Windows.Forms.CheckBox()
        Me.chkCalibration = New System.Windows.Forms.CheckBox()
        Me.DTPickerStopTime = New System.Windows.Forms.DateTimePicker()
        Me.DTPickerStartTime = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txtPeriod = New System.Windows.Forms.TextBox()
        Me.PeriodTrackBar = New System.Windows.Forms.TrackBar()
        Me.lblStop = New System.Windows.Forms.Label()
        Me.lblStart = New System.Windows.Forms.Label()
        Me.DTPickerStopDate = New System.Windows.Forms.DateTimePicker()
        Me.DTPickerStartDate = New System.Windows.Forms.DateTimePicker()
        Me.GroupBoxRates = New System.Windows.Forms.GroupBox()
        Me.lblSampleFormat = New System.Windows.Forms.Label()
        Me.fastLogPanel = New System.Windows.Forms.Panel()
        Me.RadDiveLog = New System.Windows.Forms.RadioButton()
        Me.RadUnConditional = New System.Windows.Forms.RadioButton()
        Me.GroupBoxfastRate = New System.Windows.Forms.GroupBox()
        Me.radpretrigger = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboFastRate = New System.Windows.Forms.ComboBox()
        Me.DTPickerSampleRate = New System.Windows.Forms.DateTimePicker()
        Me.lblsamplerate = New System.Windows.Forms.Label()
        Me.GroupBoxRepeatSetup = New System.Windows.Forms.GroupBox()
        Me.txtRepeatCount = New System.Windows.Forms.TextBox()
        Me.txtRepeatRate = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBoxSensors = New System.Windows.Forms.GroupBox()
        Me.GroupBoxSensor2 = New System.Windows.Forms.GroupBox()
        Me.Sensor10bitRes2 = New System.Windows.Forms.RadioButton()
        Me.Sensor8bitRes2 = New System.Windows.Forms.RadioButton()
        Me.Sensor12bitRes2 = New System.Windows.Forms.RadioButton()
        Me.SensorCheckbox2 = New System.Windows.Forms.CheckBox()
        Me.GroupBoxSensor8 = New System.Windows.Forms.GroupBox()
        Me.Sensor10bitRes8 = New System.Windows.Forms.RadioButton()
        Me.Sensor8bitRes8 = New System.Windows.Forms.RadioButton()
        Me.Sensor12bitRes8 = New System.Windows.Forms.RadioButton()
        Me.SensorCheckbox8 = New System.Windows.Forms.CheckBox()
        Me.GroupBoxSensor7 = New System.Windows.Forms.GroupBox()
        Me.Sensor10bitRes7 = New System.Windows.Forms.RadioButton()
        Me.Sensor8bitRes7 = New System.Windows.Forms.RadioButton()
        Me.Sensor12bitRes7 = New System.Windows.Forms.RadioButton()
        Me.SensorCheckbox7 = New System.Windows.Forms.CheckBox()
        Me.GroupboxSensor6 = New System.Windows.Forms.GroupBox()
        Me.Sensor10bitRes6 = New System.Windows.Forms.RadioButton()
        Me.Sensor8bitRes6 = New System.Windows.Forms.RadioButton()
        Me.Sensor12bitRes6 = New System.Windows.Forms.RadioButton()
        Me.SensorCheckbox6 = New System.Windows.Forms.CheckBox()
        Me.GroupBoxSensor3 = New System.Windows.Forms.GroupBox()
        Me.Sensor10bitRes3 = New System.Windows.Forms.RadioButton()
        Me.Sensor8bitRes3 = New System.Windows.Forms.RadioButton()
        Me.Sensor12bitRes3 = New System.Windows.Forms.RadioButton()
        Me.SensorCheckbox3 = New System.Windows.Forms.CheckBox()
        Me.GroupBoxSensor5 = New System.Windows.Forms.GroupBox()
        Me.Sensor10bitRes5 = New System.Windows.Forms.RadioButton()
        Me.Sensor8bitRes5 = New System.Windows.Forms.RadioButton()
        Me.Sensor12bitRes5 = New System.Windows.Forms.RadioButton()
        Me.SensorCheckbox5 = New System.Windows.Forms.CheckBox()
        Me.GroupBoxSensor4 = New System.Windows.Forms.GroupBox()
        Me.Sensor10bitRes4 = New System.Windows.Forms.RadioButton()
        Me.Sensor8bitRes4 = New System.Windows.Forms.RadioButton()
        Me.Sensor12bitRes4 = New System.Windows.Forms.RadioButton()
        Me.SensorCheckbox4 = New System.Windows.Forms.CheckBox()
        Me.GroupBoxSensor1 = New System.Windows.Forms.GroupBox()
        Me.Sensor10bitRes1 = New System.Windows.Forms.RadioButton()
        Me.Sensor8bitRes1 = New System.Windows.Forms.RadioButton()
        Me.Sensor12bitRes1 = New System.Windows.Forms.RadioButton()
        Me.SensorCheckbox1 = New System.Windows.Forms.CheckBox()
        Me.ToolTipRepeatRate = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrorToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBoxMemUsage = New System.Windows.Forms.GroupBox()
        Me.lblMemusedVal = New System.Windows.Forms.Label()
        Me.LblAvailMemVal = New System.Windows.Forms.Label()
        Me.lblMemused = New System.Windows.Forms.Label()
        Me.LblAvailMem = New System.Windows.Forms.Label()
        Me.ChkBox_ExpandedList = New System.Windows.Forms.CheckBox()
        Me.ExpandList_GroupBox = New System.Windows.Forms.GroupBox()
        Me.GroupBoxdateTime.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PeriodTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxRates.SuspendLayout()
        Me.fastLogPanel.SuspendLayout()
        Me.GroupBoxfastRate.SuspendLayout()
        Me.GroupBoxRepeatSetup.SuspendLayout()
        Me.GroupBoxSensors.SuspendLayout()
        Me.GroupBoxSensor2.SuspendLayout()
        Me.GroupBoxSensor8.SuspendLayout()
        Me.GroupBoxSensor7.SuspendLayout()
        Me.GroupboxSensor6.SuspendLayout()
        Me.GroupBoxSensor3.SuspendLayout()
        Me.GroupBoxSensor5.SuspendLayout()
        Me.GroupBoxSensor4.SuspendLayout()
        Me.GroupBoxSensor1.SuspendLayout()
        Me.GroupBoxMemUsage.SuspendLayout()
        Me.ExpandList_GroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxdateTime
        '
        Me.GroupBoxdateTime.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBoxdateTime.Controls.Add(Me.chkAirTest)
        Me.GroupBoxdateTime.Controls.Add(Me.ChkVerification)
        Me.GroupBoxdateTime.Controls.Add(Me.chkCalibration)
        Me.GroupBoxdateTime.Controls.Add(Me.DTPickerStopTime)
        Me.GroupBoxdateTime.Controls.Add(Me.DTPickerStartTime)
        Me.GroupBoxdateTime.Controls.Add(Me.GroupBox2)
        Me.GroupBoxdateTime.Controls.Add(Me.lblStop)
        Me.GroupBoxdateTime.Controls.Add(Me.lblStart)
        Me.GroupBoxdateTime.Controls.Add(Me.DTPickerStopDate)
        Me.GroupBoxdateTime.Controls.Add(Me.DTPickerStartDate)
        Me.GroupBoxdateTime.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBoxdateTime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxdateTime.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxdateTime.Location = New System.Drawing.Point(0, 0)
        Me.GroupBoxdateTime.Name = "GroupBoxdateTime"
        Me.GroupBoxdateTime.Size = New System.Drawing.Size(368, 175)
        Me.GroupBoxdateTime.TabIndex = 2
        Me.GroupBoxdateTime.TabStop = False
        Me.GroupBoxdateTime.Text = "Deployment Times"
        '
        'chkAirTest
        '
        Me.chkAirTest.AutoSize = True
        Me.chkAirTest.Enabled = False
        Me.chkAirTest.Location = New System.Drawing.Point(204, 132)
        Me.chkAirTest.Name = "chkAirTest"
        Me.chkAirTest.Size = New System.Drawing.Size(114, 19)
        Me.chkAirTest.TabIndex = 13
        Me.chkAirTest.Text = "Air Test Mode"
        Me.chkAirTest.UseVisualStyleBackColor = True
        Me.chkAirTest.Visible = False
        '
        'ChkVerification
        '
        Me.ChkVerification.AutoSize = True
        Me.ChkVerification.Location = New System.Drawing.Point(204, 105)
        Me.ChkVerification.Name = "ChkVerification"
        Me.ChkVerification.Size = New System.Drawing.Size(138, 19)
        Me.ChkVerification.TabIndex = 12
        Me.ChkVerification.Text = "Verification Mode"
        Me.ChkVerification.UseVisualStyleBackColor = True
        Me.ChkVerification.Visible = False
        '
        'chkCalibration
        '
        Me.chkCalibration.AutoSize = True
        Me.chkCalibration.Location = New System.Drawing.Point(204, 80)
        Me.chkCalibration.Name = "chkCalibration"
        Me.chkCalibration.Size = New System.Drawing.Size(136, 19)
        Me.chkCalibration.TabIndex = 11
        Me.chkCalibration.Text = "Calibration Mode"
        Me.chkCalibration.UseVisualStyleBackColor = True
        Me.chkCalibration.Visible = False
        '
        'DTPickerStopTime
        '
        Me.DTPickerStopTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DTPickerStopTime.Location = New System.Drawing.Point(248, 50)
        Me.DTPickerStopTime.Name = "DTPickerStopTime"
        Me.DTPickerStopTime.RightToLeftLayout = True
        Me.DTPickerStopTime.ShowUpDown = True
        Me.DTPickerStopTime.Size = New System.Drawing.Size(90, 21)
        Me.DTPickerStopTime.TabIndex = 7
        '
        'DTPickerStartTime
        '
        Me.DTPickerStartTime.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DTPickerStartTime.Location = New System.Drawing.Point(248, 20)
        Me.DTPickerStartTime.Name = "DTPickerStartTime"
        Me.DTPickerStartTime.RightToLeftLayout = True
        Me.DTPickerStartTime.ShowUpDown = True
        Me.DTPickerStartTime.Size = New System.Drawing.Size(90, 21)
        Me.DTPickerStartTime.TabIndex = 6
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.White
        Me.GroupBox2.Controls.Add(Me.txtPeriod)
        Me.GroupBox2.Controls.Add(Me.PeriodTrackBar)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(47, 77)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(151, 77)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Period (Days)"
        '
        'txtPeriod
        '
        Me.txtPeriod.Location = New System.Drawing.Point(21, 44)
        Me.txtPeriod.Name = "txtPeriod"
        Me.txtPeriod.Size = New System.Drawing.Size(100, 20)
        Me.txtPeriod.TabIndex = 3
        Me.txtPeriod.WordWrap = False
        '
        'PeriodTrackBar
        '
        Me.PeriodTrackBar.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PeriodTrackBar.Location = New System.Drawing.Point(6, 19)
        Me.PeriodTrackBar.Maximum = 365
        Me.PeriodTrackBar.Name = "PeriodTrackBar"
        Me.PeriodTrackBar.Size = New System.Drawing.Size(130, 45)
        Me.PeriodTrackBar.TabIndex = 2
        Me.PeriodTrackBar.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblStop
        '
        Me.lblStop.AutoSize = True
        Me.lblStop.Location = New System.Drawing.Point(5, 53)
        Me.lblStop.Name = "lblStop"
        Me.lblStop.Size = New System.Drawing.Size(36, 15)
        Me.lblStop.TabIndex = 3
        Me.lblStop.Text = "Stop"
        '
        'lblStart
        '
        Me.lblStart.AutoSize = True
        Me.lblStart.Location = New System.Drawing.Point(5, 23)
        Me.lblStart.Name = "lblStart"
        Me.lblStart.Size = New System.Drawing.Size(37, 15)
        Me.lblStart.TabIndex = 2
        Me.lblStart.Text = "Start"
        '
        'DTPickerStopDate
        '
        Me.DTPickerStopDate.Location = New System.Drawing.Point(48, 50)
        Me.DTPickerStopDate.Name = "DTPickerStopDate"
        Me.DTPickerStopDate.Size = New System.Drawing.Size(177, 21)
        Me.DTPickerStopDate.TabIndex = 1
        '
        'DTPickerStartDate
        '
        Me.DTPickerStartDate.Location = New System.Drawing.Point(49, 20)
        Me.DTPickerStartDate.Name = "DTPickerStartDate"
        Me.DTPickerStartDate.Size = New System.Drawing.Size(176, 21)
        Me.DTPickerStartDate.TabIndex = 0
        '
        'GroupBoxRates
        '
        Me.GroupBoxRates.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBoxRates.Controls.Add(Me.lblSampleFormat)
        Me.GroupBoxRates.Controls.Add(Me.fastLogPanel)
        Me.GroupBoxRates.Controls.Add(Me.DTPickerSampleRate)
        Me.GroupBoxRates.Controls.Add(Me.lblsamplerate)
        Me.GroupBoxRates.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBoxRates.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxRates.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxRates.Location = New System.Drawing.Point(0, 192)
        Me.GroupBoxRates.Name = "GroupBoxRates"
        Me.GroupBoxRates.Size = New System.Drawing.Size(368, 164)
        Me.GroupBoxRates.TabIndex = 3
        Me.GroupBoxRates.TabStop = False
        Me.GroupBoxRates.Text = "Logging Rate"
        '
        'lblSampleFormat
        '
        Me.lblSampleFormat.AutoSize = True
        Me.lblSampleFormat.ForeColor = System.Drawing.Color.LightSlateGray
        Me.lblSampleFormat.Location = New System.Drawing.Point(115, 26)
        Me.lblSampleFormat.Name = "lblSampleFormat"
        Me.lblSampleFormat.Size = New System.Drawing.Size(79, 15)
        Me.lblSampleFormat.TabIndex = 9
        Me.lblSampleFormat.Text = "(hh:mm:ss)"
        '
        'fastLogPanel
        '
        Me.fastLogPanel.Controls.Add(Me.RadDiveLog)
        Me.fastLogPanel.Controls.Add(Me.RadUnConditional)
        Me.fastLogPanel.Controls.Add(Me.GroupBoxfastRate)
        Me.fastLogPanel.Location = New System.Drawing.Point(8, 65)
        Me.fastLogPanel.Name = "fastLogPanel"
        Me.fastLogPanel.Size = New System.Drawing.Size(348, 89)
        Me.fastLogPanel.TabIndex = 8
        '
        'RadDiveLog
        '
        Me.RadDiveLog.AutoSize = True
        Me.RadDiveLog.Enabled = False
        Me.RadDiveLog.Location = New System.Drawing.Point(218, 39)
        Me.RadDiveLog.Name = "RadDiveLog"
        Me.RadDiveLog.Size = New System.Drawing.Size(81, 19)
        Me.RadDiveLog.TabIndex = 6
        Me.RadDiveLog.TabStop = True
        Me.RadDiveLog.Text = "Dive Log"
        Me.RadDiveLog.UseVisualStyleBackColor = True
        '
        'RadUnConditional
        '
        Me.RadUnConditional.AutoSize = True
        Me.RadUnConditional.Enabled = False
        Me.RadUnConditional.Location = New System.Drawing.Point(218, 18)
        Me.RadUnConditional.Name = "RadUnConditional"
        Me.RadUnConditional.Size = New System.Drawing.Size(121, 19)
        Me.RadUnConditional.TabIndex = 5
        Me.RadUnConditional.TabStop = True
        Me.RadUnConditional.Text = "Un-Conditional"
        Me.RadUnConditional.UseVisualStyleBackColor = True
        '
        'GroupBoxfastRate
        '
        Me.GroupBoxfastRate.Controls.Add(Me.radpretrigger)
        Me.GroupBoxfastRate.Controls.Add(Me.Label1)
        Me.GroupBoxfastRate.Controls.Add(Me.ComboFastRate)
        Me.GroupBoxfastRate.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxfastRate.Location = New System.Drawing.Point(3, 3)
        Me.GroupBoxfastRate.Name = "GroupBoxfastRate"
        Me.GroupBoxfastRate.Size = New System.Drawing.Size(339, 86)
        Me.GroupBoxfastRate.TabIndex = 9
        Me.GroupBoxfastRate.TabStop = False
        Me.GroupBoxfastRate.Text = "Fast Log Rate Selection"
        '
        'radpretrigger
        '
        Me.radpretrigger.AutoSize = True
        Me.radpretrigger.Enabled = False
        Me.radpretrigger.Location = New System.Drawing.Point(215, 60)
        Me.radpretrigger.Name = "radpretrigger"
        Me.radpretrigger.Size = New System.Drawing.Size(98, 19)
        Me.radpretrigger.TabIndex = 7
        Me.radpretrigger.TabStop = True
        Me.radpretrigger.Text = "Pre-Trigger"
        Me.radpretrigger.UseVisualStyleBackColor = True
        Me.radpretrigger.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 15)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Fast Log Rate"
        '
        'ComboFastRate
        '
        Me.ComboFastRate.DisplayMember = "1"
        Me.ComboFastRate.FormattingEnabled = True
        Me.ComboFastRate.Location = New System.Drawing.Point(109, 34)
        Me.ComboFastRate.Name = "ComboFastRate"
        Me.ComboFastRate.Size = New System.Drawing.Size(89, 23)
        Me.ComboFastRate.TabIndex = 0
        Me.ComboFastRate.Text = "Dive Rate"
        Me.ComboFastRate.ValueMember = "20"
        '
        'DTPickerSampleRate
        '
        Me.DTPickerSampleRate.Format = System.Windows.Forms.DateTimePickerFormat.Time
        Me.DTPickerSampleRate.Location = New System.Drawing.Point(220, 23)
        Me.DTPickerSampleRate.Name = "DTPickerSampleRate"
        Me.DTPickerSampleRate.RightToLeftLayout = True
        Me.DTPickerSampleRate.ShowUpDown = True
        Me.DTPickerSampleRate.Size = New System.Drawing.Size(109, 21)
        Me.DTPickerSampleRate.TabIndex = 7
        '
        'lblsamplerate
        '
        Me.lblsamplerate.AutoSize = True
        Me.lblsamplerate.Location = New System.Drawing.Point(17, 26)
        Me.lblsamplerate.Name = "lblsamplerate"
        Me.lblsamplerate.Size = New System.Drawing.Size(90, 15)
        Me.lblsamplerate.TabIndex = 3
        Me.lblsamplerate.Text = "Sample Rate"
        '
        'GroupBoxRepeatSetup
        '
        Me.GroupBoxRepeatSetup.Controls.Add(Me.txtRepeatCount)
        Me.GroupBoxRepeatSetup.Controls.Add(Me.txtRepeatRate)
        Me.GroupBoxRepeatSetup.Controls.Add(Me.Label2)
        Me.GroupBoxRepeatSetup.Controls.Add(Me.Label3)
        Me.GroupBoxRepeatSetup.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBoxRepeatSetup.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxRepeatSetup.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxRepeatSetup.Location = New System.Drawing.Point(375, 192)
        Me.GroupBoxRepeatSetup.Name = "GroupBoxRepeatSetup"
        Me.GroupBoxRepeatSetup.Size = New System.Drawing.Size(172, 164)
        Me.GroupBoxRepeatSetup.TabIndex = 4
        Me.GroupBoxRepeatSetup.TabStop = False
        Me.GroupBoxRepeatSetup.Text = "Repeat Setup"
        '
        'txtRepeatCount
        '
        Me.txtRepeatCount.Location = New System.Drawing.Point(86, 97)
        Me.txtRepeatCount.Name = "txtRepeatCount"
        Me.txtRepeatCount.Size = New System.Drawing.Size(72, 21)
        Me.txtRepeatCount.TabIndex = 6
        '
        'txtRepeatRate
        '
        Me.txtRepeatRate.Location = New System.Drawing.Point(86, 53)
        Me.txtRepeatRate.Name = "txtRepeatRate"
        Me.txtRepeatRate.Size = New System.Drawing.Size(72, 21)
        Me.txtRepeatRate.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(33, 98)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(44, 15)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Count"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Label3.Size = New System.Drawing.Size(75, 15)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Rate (min)"
        '
        'GroupBoxSensors
        '
        Me.GroupBoxSensors.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.GroupBoxSensors.Controls.Add(Me.GroupBoxSensor2)
        Me.GroupBoxSensors.Controls.Add(Me.GroupBoxSensor8)
        Me.GroupBoxSensors.Controls.Add(Me.GroupBoxSensor7)
        Me.GroupBoxSensors.Controls.Add(Me.GroupboxSensor6)
        Me.GroupBoxSensors.Controls.Add(Me.GroupBoxSensor3)
        Me.GroupBoxSensors.Controls.Add(Me.GroupBoxSensor5)
        Me.GroupBoxSensors.Controls.Add(Me.GroupBoxSensor4)
        Me.GroupBoxSensors.Controls.Add(Me.GroupBoxSensor1)
        Me.GroupBoxSensors.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBoxSensors.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxSensors.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxSensors.Location = New System.Drawing.Point(377, 0)
        Me.GroupBoxSensors.Name = "GroupBoxSensors"
        Me.GroupBoxSensors.Size = New System.Drawing.Size(761, 175)
        Me.GroupBoxSensors.TabIndex = 5
        Me.GroupBoxSensors.TabStop = False
        Me.GroupBoxSensors.Text = "Sensors"
        '
        'GroupBoxSensor2
        '
        Me.GroupBoxSensor2.BackColor = System.Drawing.Color.White
        Me.GroupBoxSensor2.Controls.Add(Me.Sensor10bitRes2)
        Me.GroupBoxSensor2.Controls.Add(Me.Sensor8bitRes2)
        Me.GroupBoxSensor2.Controls.Add(Me.Sensor12bitRes2)
        Me.GroupBoxSensor2.Controls.Add(Me.SensorCheckbox2)
        Me.GroupBoxSensor2.Location = New System.Drawing.Point(101, 32)
        Me.GroupBoxSensor2.Name = "GroupBoxSensor2"
        Me.GroupBoxSensor2.Size = New System.Drawing.Size(70, 115)
        Me.GroupBoxSensor2.TabIndex = 2
        Me.GroupBoxSensor2.TabStop = False
        Me.GroupBoxSensor2.Text = "2"
        '
        'Sensor10bitRes2
        '
        Me.Sensor10bitRes2.AutoSize = True
        Me.Sensor10bitRes2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor10bitRes2.Location = New System.Drawing.Point(9, 68)
        Me.Sensor10bitRes2.Name = "Sensor10bitRes2"
        Me.Sensor10bitRes2.Size = New System.Drawing.Size(56, 19)
        Me.Sensor10bitRes2.TabIndex = 2
        Me.Sensor10bitRes2.Text = "10 Bit"
        Me.Sensor10bitRes2.UseVisualStyleBackColor = True
        '
        'Sensor8bitRes2
        '
        Me.Sensor8bitRes2.AutoSize = True
        Me.Sensor8bitRes2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor8bitRes2.Location = New System.Drawing.Point(9, 91)
        Me.Sensor8bitRes2.Name = "Sensor8bitRes2"
        Me.Sensor8bitRes2.Size = New System.Drawing.Size(49, 19)
        Me.Sensor8bitRes2.TabIndex = 3
        Me.Sensor8bitRes2.Text = "8 Bit"
        Me.Sensor8bitRes2.UseVisualStyleBackColor = True
        '
        'Sensor12bitRes2
        '
        Me.Sensor12bitRes2.AutoSize = True
        Me.Sensor12bitRes2.Checked = True
        Me.Sensor12bitRes2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor12bitRes2.Location = New System.Drawing.Point(9, 45)
        Me.Sensor12bitRes2.Name = "Sensor12bitRes2"
        Me.Sensor12bitRes2.Size = New System.Drawing.Size(56, 19)
        Me.Sensor12bitRes2.TabIndex = 1
        Me.Sensor12bitRes2.TabStop = True
        Me.Sensor12bitRes2.Text = "12 Bit"
        Me.Sensor12bitRes2.UseVisualStyleBackColor = True
        '
        'SensorCheckbox2
        '
        Me.SensorCheckbox2.AutoSize = True
        Me.SensorCheckbox2.Checked = True
        Me.SensorCheckbox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SensorCheckbox2.Location = New System.Drawing.Point(6, 19)
        Me.SensorCheckbox2.Name = "SensorCheckbox2"
        Me.SensorCheckbox2.Size = New System.Drawing.Size(63, 19)
        Me.SensorCheckbox2.TabIndex = 0
        Me.SensorCheckbox2.Tag = "2"
        Me.SensorCheckbox2.Text = "Active"
        Me.SensorCheckbox2.UseVisualStyleBackColor = True
        '
        'GroupBoxSensor8
        '
        Me.GroupBoxSensor8.Controls.Add(Me.Sensor10bitRes8)
        Me.GroupBoxSensor8.Controls.Add(Me.Sensor8bitRes8)
        Me.GroupBoxSensor8.Controls.Add(Me.Sensor12bitRes8)
        Me.GroupBoxSensor8.Controls.Add(Me.SensorCheckbox8)
        Me.GroupBoxSensor8.Location = New System.Drawing.Point(659, 32)
        Me.GroupBoxSensor8.Name = "GroupBoxSensor8"
        Me.GroupBoxSensor8.Size = New System.Drawing.Size(70, 115)
        Me.GroupBoxSensor8.TabIndex = 9
        Me.GroupBoxSensor8.TabStop = False
        Me.GroupBoxSensor8.Text = "8"
        '
        'Sensor10bitRes8
        '
        Me.Sensor10bitRes8.AutoSize = True
        Me.Sensor10bitRes8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor10bitRes8.Location = New System.Drawing.Point(11, 68)
        Me.Sensor10bitRes8.Name = "Sensor10bitRes8"
        Me.Sensor10bitRes8.Size = New System.Drawing.Size(56, 19)
        Me.Sensor10bitRes8.TabIndex = 2
        Me.Sensor10bitRes8.Text = "10 Bit"
        Me.Sensor10bitRes8.UseVisualStyleBackColor = True
        '
        'Sensor8bitRes8
        '
        Me.Sensor8bitRes8.AutoSize = True
        Me.Sensor8bitRes8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor8bitRes8.Location = New System.Drawing.Point(11, 91)
        Me.Sensor8bitRes8.Name = "Sensor8bitRes8"
        Me.Sensor8bitRes8.Size = New System.Drawing.Size(49, 19)
        Me.Sensor8bitRes8.TabIndex = 3
        Me.Sensor8bitRes8.Text = "8 Bit"
        Me.Sensor8bitRes8.UseVisualStyleBackColor = True
        '
        'Sensor12bitRes8
        '
        Me.Sensor12bitRes8.AutoSize = True
        Me.Sensor12bitRes8.Checked = True
        Me.Sensor12bitRes8.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor12bitRes8.Location = New System.Drawing.Point(11, 45)
        Me.Sensor12bitRes8.Name = "Sensor12bitRes8"
        Me.Sensor12bitRes8.Size = New System.Drawing.Size(56, 19)
        Me.Sensor12bitRes8.TabIndex = 1
        Me.Sensor12bitRes8.TabStop = True
        Me.Sensor12bitRes8.Text = "12 Bit"
        Me.Sensor12bitRes8.UseVisualStyleBackColor = True
        '
        'SensorCheckbox8
        '
        Me.SensorCheckbox8.AutoSize = True
        Me.SensorCheckbox8.Checked = True
        Me.SensorCheckbox8.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SensorCheckbox8.Location = New System.Drawing.Point(6, 19)
        Me.SensorCheckbox8.Name = "SensorCheckbox8"
        Me.SensorCheckbox8.Size = New System.Drawing.Size(63, 19)
        Me.SensorCheckbox8.TabIndex = 0
        Me.SensorCheckbox8.Tag = "8"
        Me.SensorCheckbox8.Text = "Active"
        Me.SensorCheckbox8.UseVisualStyleBackColor = True
        '
        'GroupBoxSensor7
        '
        Me.GroupBoxSensor7.Controls.Add(Me.Sensor10bitRes7)
        Me.GroupBoxSensor7.Controls.Add(Me.Sensor8bitRes7)
        Me.GroupBoxSensor7.Controls.Add(Me.Sensor12bitRes7)
        Me.GroupBoxSensor7.Controls.Add(Me.SensorCheckbox7)
        Me.GroupBoxSensor7.Location = New System.Drawing.Point(566, 32)
        Me.GroupBoxSensor7.Name = "GroupBoxSensor7"
        Me.GroupBoxSensor7.Size = New System.Drawing.Size(70, 115)
        Me.GroupBoxSensor7.TabIndex = 8
        Me.GroupBoxSensor7.TabStop = False
        Me.GroupBoxSensor7.Text = "7"
        '
        'Sensor10bitRes7
        '
        Me.Sensor10bitRes7.AutoSize = True
        Me.Sensor10bitRes7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor10bitRes7.Location = New System.Drawing.Point(11, 68)
        Me.Sensor10bitRes7.Name = "Sensor10bitRes7"
        Me.Sensor10bitRes7.Size = New System.Drawing.Size(56, 19)
        Me.Sensor10bitRes7.TabIndex = 2
        Me.Sensor10bitRes7.Text = "10 Bit"
        Me.Sensor10bitRes7.UseVisualStyleBackColor = True
        '
        'Sensor8bitRes7
        '
        Me.Sensor8bitRes7.AutoSize = True
        Me.Sensor8bitRes7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor8bitRes7.Location = New System.Drawing.Point(11, 91)
        Me.Sensor8bitRes7.Name = "Sensor8bitRes7"
        Me.Sensor8bitRes7.Size = New System.Drawing.Size(49, 19)
        Me.Sensor8bitRes7.TabIndex = 3
        Me.Sensor8bitRes7.Text = "8 Bit"
        Me.Sensor8bitRes7.UseVisualStyleBackColor = True
        '
        'Sensor12bitRes7
        '
        Me.Sensor12bitRes7.AutoSize = True
        Me.Sensor12bitRes7.Checked = True
        Me.Sensor12bitRes7.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor12bitRes7.Location = New System.Drawing.Point(11, 45)
        Me.Sensor12bitRes7.Name = "Sensor12bitRes7"
        Me.Sensor12bitRes7.Size = New System.Drawing.Size(56, 19)
        Me.Sensor12bitRes7.TabIndex = 1
        Me.Sensor12bitRes7.TabStop = True
        Me.Sensor12bitRes7.Text = "12 Bit"
        Me.Sensor12bitRes7.UseVisualStyleBackColor = True
        '
        'SensorCheckbox7
        '
        Me.SensorCheckbox7.AutoSize = True
        Me.SensorCheckbox7.Checked = True
        Me.SensorCheckbox7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SensorCheckbox7.Location = New System.Drawing.Point(6, 19)
        Me.SensorCheckbox7.Name = "SensorCheckbox7"
        Me.SensorCheckbox7.Size = New System.Drawing.Size(63, 19)
        Me.SensorCheckbox7.TabIndex = 0
        Me.SensorCheckbox7.Tag = "7"
        Me.SensorCheckbox7.Text = "Active"
        Me.SensorCheckbox7.UseVisualStyleBackColor = True
        '
        'GroupboxSensor6
        '
        Me.GroupboxSensor6.Controls.Add(Me.Sensor10bitRes6)
        Me.GroupboxSensor6.Controls.Add(Me.Sensor8bitRes6)
        Me.GroupboxSensor6.Controls.Add(Me.Sensor12bitRes6)
        Me.GroupboxSensor6.Controls.Add(Me.SensorCheckbox6)
        Me.GroupboxSensor6.Location = New System.Drawing.Point(473, 32)
        Me.GroupboxSensor6.Name = "GroupboxSensor6"
        Me.GroupboxSensor6.Size = New System.Drawing.Size(70, 115)
        Me.GroupboxSensor6.TabIndex = 7
        Me.GroupboxSensor6.TabStop = False
        Me.GroupboxSensor6.Text = "6"
        '
        'Sensor10bitRes6
        '
        Me.Sensor10bitRes6.AutoSize = True
        Me.Sensor10bitRes6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor10bitRes6.Location = New System.Drawing.Point(11, 68)
        Me.Sensor10bitRes6.Name = "Sensor10bitRes6"
        Me.Sensor10bitRes6.Size = New System.Drawing.Size(56, 19)
        Me.Sensor10bitRes6.TabIndex = 2
        Me.Sensor10bitRes6.Text = "10 Bit"
        Me.Sensor10bitRes6.UseVisualStyleBackColor = True
        '
        'Sensor8bitRes6
        '
        Me.Sensor8bitRes6.AutoSize = True
        Me.Sensor8bitRes6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor8bitRes6.Location = New System.Drawing.Point(11, 91)
        Me.Sensor8bitRes6.Name = "Sensor8bitRes6"
        Me.Sensor8bitRes6.Size = New System.Drawing.Size(49, 19)
        Me.Sensor8bitRes6.TabIndex = 3
        Me.Sensor8bitRes6.Text = "8 Bit"
        Me.Sensor8bitRes6.UseVisualStyleBackColor = True
        '
        'Sensor12bitRes6
        '
        Me.Sensor12bitRes6.AutoSize = True
        Me.Sensor12bitRes6.Checked = True
        Me.Sensor12bitRes6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor12bitRes6.Location = New System.Drawing.Point(11, 45)
        Me.Sensor12bitRes6.Name = "Sensor12bitRes6"
        Me.Sensor12bitRes6.Size = New System.Drawing.Size(56, 19)
        Me.Sensor12bitRes6.TabIndex = 1
        Me.Sensor12bitRes6.TabStop = True
        Me.Sensor12bitRes6.Text = "12 Bit"
        Me.Sensor12bitRes6.UseVisualStyleBackColor = True
        '
        'SensorCheckbox6
        '
        Me.SensorCheckbox6.AutoSize = True
        Me.SensorCheckbox6.Checked = True
        Me.SensorCheckbox6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SensorCheckbox6.Location = New System.Drawing.Point(6, 19)
        Me.SensorCheckbox6.Name = "SensorCheckbox6"
        Me.SensorCheckbox6.Size = New System.Drawing.Size(63, 19)
        Me.SensorCheckbox6.TabIndex = 0
        Me.SensorCheckbox6.Tag = "6"
        Me.SensorCheckbox6.Text = "Active"
        Me.SensorCheckbox6.UseVisualStyleBackColor = True
        '
        'GroupBoxSensor3
        '
        Me.GroupBoxSensor3.BackColor = System.Drawing.Color.White
        Me.GroupBoxSensor3.Controls.Add(Me.Sensor10bitRes3)
        Me.GroupBoxSensor3.Controls.Add(Me.Sensor8bitRes3)
        Me.GroupBoxSensor3.Controls.Add(Me.Sensor12bitRes3)
        Me.GroupBoxSensor3.Controls.Add(Me.SensorCheckbox3)
        Me.GroupBoxSensor3.Location = New System.Drawing.Point(194, 32)
        Me.GroupBoxSensor3.Name = "GroupBoxSensor3"
        Me.GroupBoxSensor3.Size = New System.Drawing.Size(70, 115)
        Me.GroupBoxSensor3.TabIndex = 4
        Me.GroupBoxSensor3.TabStop = False
        Me.GroupBoxSensor3.Text = "3"
        '
        'Sensor10bitRes3
        '
        Me.Sensor10bitRes3.AutoSize = True
        Me.Sensor10bitRes3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor10bitRes3.Location = New System.Drawing.Point(11, 68)
        Me.Sensor10bitRes3.Name = "Sensor10bitRes3"
        Me.Sensor10bitRes3.Size = New System.Drawing.Size(56, 19)
        Me.Sensor10bitRes3.TabIndex = 2
        Me.Sensor10bitRes3.Text = "10 Bit"
        Me.Sensor10bitRes3.UseVisualStyleBackColor = True
        '
        'Sensor8bitRes3
        '
        Me.Sensor8bitRes3.AutoSize = True
        Me.Sensor8bitRes3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor8bitRes3.Location = New System.Drawing.Point(11, 91)
        Me.Sensor8bitRes3.Name = "Sensor8bitRes3"
        Me.Sensor8bitRes3.Size = New System.Drawing.Size(49, 19)
        Me.Sensor8bitRes3.TabIndex = 3
        Me.Sensor8bitRes3.Text = "8 Bit"
        Me.Sensor8bitRes3.UseVisualStyleBackColor = True
        '
        'Sensor12bitRes3
        '
        Me.Sensor12bitRes3.AutoSize = True
        Me.Sensor12bitRes3.Checked = True
        Me.Sensor12bitRes3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor12bitRes3.Location = New System.Drawing.Point(11, 45)
        Me.Sensor12bitRes3.Name = "Sensor12bitRes3"
        Me.Sensor12bitRes3.Size = New System.Drawing.Size(56, 19)
        Me.Sensor12bitRes3.TabIndex = 1
        Me.Sensor12bitRes3.TabStop = True
        Me.Sensor12bitRes3.Text = "12 Bit"
        Me.Sensor12bitRes3.UseVisualStyleBackColor = True
        '
        'SensorCheckbox3
        '
        Me.SensorCheckbox3.AutoSize = True
        Me.SensorCheckbox3.BackColor = System.Drawing.Color.White
        Me.SensorCheckbox3.Checked = True
        Me.SensorCheckbox3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SensorCheckbox3.Location = New System.Drawing.Point(6, 19)
        Me.SensorCheckbox3.Name = "SensorCheckbox3"
        Me.SensorCheckbox3.Size = New System.Drawing.Size(63, 19)
        Me.SensorCheckbox3.TabIndex = 0
        Me.SensorCheckbox3.Tag = "3"
        Me.SensorCheckbox3.Text = "Active"
        Me.SensorCheckbox3.UseVisualStyleBackColor = False
        '
        'GroupBoxSensor5
        '
        Me.GroupBoxSensor5.Controls.Add(Me.Sensor10bitRes5)
        Me.GroupBoxSensor5.Controls.Add(Me.Sensor8bitRes5)
        Me.GroupBoxSensor5.Controls.Add(Me.Sensor12bitRes5)
        Me.GroupBoxSensor5.Controls.Add(Me.SensorCheckbox5)
        Me.GroupBoxSensor5.Location = New System.Drawing.Point(380, 32)
        Me.GroupBoxSensor5.Name = "GroupBoxSensor5"
        Me.GroupBoxSensor5.Size = New System.Drawing.Size(70, 115)
        Me.GroupBoxSensor5.TabIndex = 6
        Me.GroupBoxSensor5.TabStop = False
        Me.GroupBoxSensor5.Text = "5"
        '
        'Sensor10bitRes5
        '
        Me.Sensor10bitRes5.AutoSize = True
        Me.Sensor10bitRes5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor10bitRes5.Location = New System.Drawing.Point(11, 68)
        Me.Sensor10bitRes5.Name = "Sensor10bitRes5"
        Me.Sensor10bitRes5.Size = New System.Drawing.Size(56, 19)
        Me.Sensor10bitRes5.TabIndex = 2
        Me.Sensor10bitRes5.Text = "10 Bit"
        Me.Sensor10bitRes5.UseVisualStyleBackColor = True
        '
        'Sensor8bitRes5
        '
        Me.Sensor8bitRes5.AutoSize = True
        Me.Sensor8bitRes5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor8bitRes5.Location = New System.Drawing.Point(11, 91)
        Me.Sensor8bitRes5.Name = "Sensor8bitRes5"
        Me.Sensor8bitRes5.Size = New System.Drawing.Size(49, 19)
        Me.Sensor8bitRes5.TabIndex = 3
        Me.Sensor8bitRes5.Text = "8 Bit"
        Me.Sensor8bitRes5.UseVisualStyleBackColor = True
        '
        'Sensor12bitRes5
        '
        Me.Sensor12bitRes5.AutoSize = True
        Me.Sensor12bitRes5.Checked = True
        Me.Sensor12bitRes5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor12bitRes5.Location = New System.Drawing.Point(11, 45)
        Me.Sensor12bitRes5.Name = "Sensor12bitRes5"
        Me.Sensor12bitRes5.Size = New System.Drawing.Size(56, 19)
        Me.Sensor12bitRes5.TabIndex = 1
        Me.Sensor12bitRes5.TabStop = True
        Me.Sensor12bitRes5.Text = "12 Bit"
        Me.Sensor12bitRes5.UseVisualStyleBackColor = True
        '
        'SensorCheckbox5
        '
        Me.SensorCheckbox5.AutoSize = True
        Me.SensorCheckbox5.Checked = True
        Me.SensorCheckbox5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SensorCheckbox5.Location = New System.Drawing.Point(6, 19)
        Me.SensorCheckbox5.Name = "SensorCheckbox5"
        Me.SensorCheckbox5.Size = New System.Drawing.Size(63, 19)
        Me.SensorCheckbox5.TabIndex = 0
        Me.SensorCheckbox5.Tag = "5"
        Me.SensorCheckbox5.Text = "Active"
        Me.SensorCheckbox5.UseVisualStyleBackColor = True
        '
        'GroupBoxSensor4
        '
        Me.GroupBoxSensor4.Controls.Add(Me.Sensor10bitRes4)
        Me.GroupBoxSensor4.Controls.Add(Me.Sensor8bitRes4)
        Me.GroupBoxSensor4.Controls.Add(Me.Sensor12bitRes4)
        Me.GroupBoxSensor4.Controls.Add(Me.SensorCheckbox4)
        Me.GroupBoxSensor4.Location = New System.Drawing.Point(287, 32)
        Me.GroupBoxSensor4.Name = "GroupBoxSensor4"
        Me.GroupBoxSensor4.Size = New System.Drawing.Size(70, 115)
        Me.GroupBoxSensor4.TabIndex = 5
        Me.GroupBoxSensor4.TabStop = False
        Me.GroupBoxSensor4.Text = "4"
        '
        'Sensor10bitRes4
        '
        Me.Sensor10bitRes4.AutoSize = True
        Me.Sensor10bitRes4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor10bitRes4.Location = New System.Drawing.Point(11, 68)
        Me.Sensor10bitRes4.Name = "Sensor10bitRes4"
        Me.Sensor10bitRes4.Size = New System.Drawing.Size(56, 19)
        Me.Sensor10bitRes4.TabIndex = 2
        Me.Sensor10bitRes4.Text = "10 Bit"
        Me.Sensor10bitRes4.UseVisualStyleBackColor = True
        '
        'Sensor8bitRes4
        '
        Me.Sensor8bitRes4.AutoSize = True
        Me.Sensor8bitRes4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor8bitRes4.Location = New System.Drawing.Point(11, 91)
        Me.Sensor8bitRes4.Name = "Sensor8bitRes4"
        Me.Sensor8bitRes4.Size = New System.Drawing.Size(49, 19)
        Me.Sensor8bitRes4.TabIndex = 3
        Me.Sensor8bitRes4.Text = "8 Bit"
        Me.Sensor8bitRes4.UseVisualStyleBackColor = True
        '
        'Sensor12bitRes4
        '
        Me.Sensor12bitRes4.AutoSize = True
        Me.Sensor12bitRes4.Checked = True
        Me.Sensor12bitRes4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor12bitRes4.Location = New System.Drawing.Point(11, 45)
        Me.Sensor12bitRes4.Name = "Sensor12bitRes4"
        Me.Sensor12bitRes4.Size = New System.Drawing.Size(56, 19)
        Me.Sensor12bitRes4.TabIndex = 1
        Me.Sensor12bitRes4.TabStop = True
        Me.Sensor12bitRes4.Text = "12 Bit"
        Me.Sensor12bitRes4.UseVisualStyleBackColor = True
        '
        'SensorCheckbox4
        '
        Me.SensorCheckbox4.AutoSize = True
        Me.SensorCheckbox4.Checked = True
        Me.SensorCheckbox4.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SensorCheckbox4.Location = New System.Drawing.Point(6, 19)
        Me.SensorCheckbox4.Name = "SensorCheckbox4"
        Me.SensorCheckbox4.Size = New System.Drawing.Size(63, 19)
        Me.SensorCheckbox4.TabIndex = 0
        Me.SensorCheckbox4.Tag = "4"
        Me.SensorCheckbox4.Text = "Active"
        Me.SensorCheckbox4.UseVisualStyleBackColor = True
        '
        'GroupBoxSensor1
        '
        Me.GroupBoxSensor1.BackColor = System.Drawing.Color.White
        Me.GroupBoxSensor1.Controls.Add(Me.Sensor10bitRes1)
        Me.GroupBoxSensor1.Controls.Add(Me.Sensor8bitRes1)
        Me.GroupBoxSensor1.Controls.Add(Me.Sensor12bitRes1)
        Me.GroupBoxSensor1.Controls.Add(Me.SensorCheckbox1)
        Me.GroupBoxSensor1.Location = New System.Drawing.Point(8, 32)
        Me.GroupBoxSensor1.Name = "GroupBoxSensor1"
        Me.GroupBoxSensor1.Size = New System.Drawing.Size(70, 115)
        Me.GroupBoxSensor1.TabIndex = 1
        Me.GroupBoxSensor1.TabStop = False
        Me.GroupBoxSensor1.Text = "1"
        '
        'Sensor10bitRes1
        '
        Me.Sensor10bitRes1.AutoSize = True
        Me.Sensor10bitRes1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor10bitRes1.Location = New System.Drawing.Point(11, 68)
        Me.Sensor10bitRes1.Name = "Sensor10bitRes1"
        Me.Sensor10bitRes1.Size = New System.Drawing.Size(56, 19)
        Me.Sensor10bitRes1.TabIndex = 2
        Me.Sensor10bitRes1.Text = "10 Bit"
        Me.Sensor10bitRes1.UseVisualStyleBackColor = True
        '
        'Sensor8bitRes1
        '
        Me.Sensor8bitRes1.AutoSize = True
        Me.Sensor8bitRes1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor8bitRes1.Location = New System.Drawing.Point(11, 91)
        Me.Sensor8bitRes1.Name = "Sensor8bitRes1"
        Me.Sensor8bitRes1.Size = New System.Drawing.Size(49, 19)
        Me.Sensor8bitRes1.TabIndex = 3
        Me.Sensor8bitRes1.Text = "8 Bit"
        Me.Sensor8bitRes1.UseVisualStyleBackColor = True
        '
        'Sensor12bitRes1
        '
        Me.Sensor12bitRes1.AutoSize = True
        Me.Sensor12bitRes1.Checked = True
        Me.Sensor12bitRes1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Sensor12bitRes1.Location = New System.Drawing.Point(11, 45)
        Me.Sensor12bitRes1.Margin = New System.Windows.Forms.Padding(0)
        Me.Sensor12bitRes1.Name = "Sensor12bitRes1"
        Me.Sensor12bitRes1.Size = New System.Drawing.Size(56, 19)
        Me.Sensor12bitRes1.TabIndex = 1
        Me.Sensor12bitRes1.TabStop = True
        Me.Sensor12bitRes1.Text = "12 Bit"
        Me.Sensor12bitRes1.UseVisualStyleBackColor = True
        '
        'SensorCheckbox1
        '
        Me.SensorCheckbox1.AutoSize = True
        Me.SensorCheckbox1.Checked = True
        Me.SensorCheckbox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.SensorCheckbox1.Location = New System.Drawing.Point(6, 19)
        Me.SensorCheckbox1.Name = "SensorCheckbox1"
        Me.SensorCheckbox1.Size = New System.Drawing.Size(63, 19)
        Me.SensorCheckbox1.TabIndex = 0
        Me.SensorCheckbox1.Tag = "1"
        Me.SensorCheckbox1.Text = "Active"
        Me.SensorCheckbox1.UseVisualStyleBackColor = True
        '
        'ToolTipRepeatRate
        '
        Me.ToolTipRepeatRate.AutoPopDelay = 5000
        Me.ToolTipRepeatRate.InitialDelay = 500
        Me.ToolTipRepeatRate.IsBalloon = True
        Me.ToolTipRepeatRate.ReshowDelay = 500
        Me.ToolTipRepeatRate.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTipRepeatRate.ToolTipTitle = "Repeat Rate out of Range"
        '
        'GroupBoxMemUsage
        '
        Me.GroupBoxMemUsage.Controls.Add(Me.lblMemusedVal)
        Me.GroupBoxMemUsage.Controls.Add(Me.LblAvailMemVal)
        Me.GroupBoxMemUsage.Controls.Add(Me.lblMemused)
        Me.GroupBoxMemUsage.Controls.Add(Me.LblAvailMem)
        Me.GroupBoxMemUsage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxMemUsage.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxMemUsage.Location = New System.Drawing.Point(553, 192)
        Me.GroupBoxMemUsage.Name = "GroupBoxMemUsage"
        Me.GroupBoxMemUsage.Size = New System.Drawing.Size(273, 102)
        Me.GroupBoxMemUsage.TabIndex = 9
        Me.GroupBoxMemUsage.TabStop = False
        Me.GroupBoxMemUsage.Text = "Memory Usage"
        '
        'lblMemusedVal
        '
        Me.lblMemusedVal.AutoSize = True
        Me.lblMemusedVal.ForeColor = System.Drawing.Color.Blue
        Me.lblMemusedVal.Location = New System.Drawing.Point(138, 52)
        Me.lblMemusedVal.Name = "lblMemusedVal"
        Me.lblMemusedVal.Size = New System.Drawing.Size(90, 15)
        Me.lblMemusedVal.TabIndex = 4
        Me.lblMemusedVal.Text = "0.5MB (50%)"
        '
        'LblAvailMemVal
        '
        Me.LblAvailMemVal.AutoSize = True
        Me.LblAvailMemVal.ForeColor = System.Drawing.Color.Blue
        Me.LblAvailMemVal.Location = New System.Drawing.Point(138, 27)
        Me.LblAvailMemVal.Name = "LblAvailMemVal"
        Me.LblAvailMemVal.Size = New System.Drawing.Size(36, 15)
        Me.LblAvailMemVal.TabIndex = 3
        Me.LblAvailMemVal.Text = "1MB"
        '
        'lblMemused
        '
        Me.lblMemused.AutoSize = True
        Me.lblMemused.Location = New System.Drawing.Point(15, 52)
        Me.lblMemused.Name = "lblMemused"
        Me.lblMemused.Size = New System.Drawing.Size(99, 15)
        Me.lblMemused.TabIndex = 2
        Me.lblMemused.Text = "Memory Used:"
        '
        'LblAvailMem
        '
        Me.LblAvailMem.AutoSize = True
        Me.LblAvailMem.Location = New System.Drawing.Point(15, 27)
        Me.LblAvailMem.Name = "LblAvailMem"
        Me.LblAvailMem.Size = New System.Drawing.Size(124, 15)
        Me.LblAvailMem.TabIndex = 1
        Me.LblAvailMem.Text = "Memory Available:"
        '
        'ChkBox_ExpandedList
        '
        Me.ChkBox_ExpandedList.AutoSize = True
        Me.ChkBox_ExpandedList.Location = New System.Drawing.Point(7, 25)
        Me.ChkBox_ExpandedList.Name = "ChkBox_ExpandedList"
        Me.ChkBox_ExpandedList.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ChkBox_ExpandedList.Size = New System.Drawing.Size(168, 19)
        Me.ChkBox_ExpandedList.TabIndex = 5
        Me.ChkBox_ExpandedList.Text = "Display Expanded List"
        Me.ChkBox_ExpandedList.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ChkBox_ExpandedList.UseVisualStyleBackColor = True
        '
        'ExpandList_GroupBox
        '
        Me.ExpandList_GroupBox.Controls.Add(Me.ChkBox_ExpandedList)
        Me.ExpandList_GroupBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ExpandList_GroupBox.ForeColor = System.Drawing.Color.Black
        Me.ExpandList_GroupBox.Location = New System.Drawing.Point(553, 300)
        Me.ExpandList_GroupBox.Name = "ExpandList_GroupBox"
        Me.ExpandList_GroupBox.Size = New System.Drawing.Size(273, 56)
        Me.ExpandList_GroupBox.TabIndex = 10
        Me.ExpandList_GroupBox.TabStop = False
        Me.ExpandList_GroupBox.Text = "Expanded list options"
        '
        'TabUserControl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.ExpandList_GroupBox)
        Me.Controls.Add(Me.GroupBoxMemUsage)
        Me.Controls.Add(Me.GroupBoxSensors)
        Me.Controls.Add(Me.GroupBoxRepeatSetup)
        Me.Controls.Add(Me.GroupBoxRates)
        Me.Controls.Add(Me.GroupBoxdateTime)
        Me.Margin = New System.Windows.Forms.Padding(3, 3, 55, 3)
        Me.MinimumSize = New System.Drawing.Size(3000, 0)
        Me.Name = "TabUserControl"
        Me.Padding = New System.Windows.Forms.Padding(0, 0, 55, 0)
        Me.Size = New System.Drawing.Size(3000, 367)
        Me.GroupBoxdateTime.ResumeLayout(False)
        Me.GroupBoxdateTime.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PeriodTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxRates.ResumeLayout(False)
        Me.GroupBoxRates.PerformLayout()
        Me.fastLogPanel.ResumeLayout(False)
        Me.fastLogPanel.PerformLayout()
        Me.GroupBoxfastRate.ResumeLayout(False)
        Me.GroupBoxfastRate.PerformLayout()
        Me.GroupBoxRepeatSetup.ResumeLayout(False)
        Me.GroupBoxRepeatSetup.PerformLayout()
        Me.GroupBoxSensors.ResumeLayout(False)
        Me.GroupBoxSensor2.ResumeLayout(False)
        Me.GroupBoxSensor2.PerformLayout()
        Me.GroupBoxSensor8.ResumeLayout(False)
        Me.GroupBoxSensor8.PerformLayout()
        Me.GroupBoxSensor7.ResumeLayout(False)
        Me.GroupBoxSensor7.PerformLayout()
        Me.GroupboxSensor6.ResumeLayout(False)
        Me.GroupboxSensor6.PerformLayout()
        Me.GroupBoxSensor3.ResumeLayout(False)
        Me.GroupBoxSensor3.PerformLayout()
        Me.GroupBoxSensor5.ResumeLayout(False)
        Me.GroupBoxSensor5.PerformLayout()
        Me.GroupBoxSensor4.ResumeLayout(False)
        Me.GroupBoxSensor4.PerformLayout()
        Me.GroupBoxSensor1.ResumeLayout(False)
        Me.GroupBoxSensor1.PerformLayout()
        Me.GroupBoxMemUsage.ResumeLayout(False)
        Me.GroupBoxMemUsage.PerformLayout()
        Me.ExpandList_GroupBox.ResumeLayout(False)
        Me.ExpandList_GroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxdateTime As System.Windows.Forms.GroupBox
    Friend WithEvents DTPickerStopTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPickerStartTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPeriod As System.Windows.Forms.TextBox
    Friend WithEvents PeriodTrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents lblStop As System.Windows.Forms.Label
    Friend WithEvents lblStart As System.Windows.Forms.Label
    Friend WithEvents DTPickerStopDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents DTPickerStartDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBoxRates As System.Windows.Forms.GroupBox
    Friend WithEvents fastLogPanel As System.Windows.Forms.Panel
    Friend WithEvents RadDiveLog As System.Windows.Forms.RadioButton
    Friend WithEvents RadUnConditional As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxfastRate As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboFastRate As System.Windows.Forms.ComboBox
    Friend WithEvents DTPickerSampleRate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblsamplerate As System.Windows.Forms.Label
    Friend WithEvents GroupBoxRepeatSetup As System.Windows.Forms.GroupBox
    Friend WithEvents txtRepeatCount As System.Windows.Forms.TextBox
    Friend WithEvents txtRepeatRate As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBoxSensors As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxSensor8 As System.Windows.Forms.GroupBox
    Friend WithEvents Sensor10bitRes8 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor8bitRes8 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor12bitRes8 As System.Windows.Forms.RadioButton
    Friend WithEvents SensorCheckbox8 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxSensor7 As System.Windows.Forms.GroupBox
    Friend WithEvents Sensor10bitRes7 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor8bitRes7 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor12bitRes7 As System.Windows.Forms.RadioButton
    Friend WithEvents SensorCheckbox7 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupboxSensor6 As System.Windows.Forms.GroupBox
    Friend WithEvents Sensor10bitRes6 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor8bitRes6 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor12bitRes6 As System.Windows.Forms.RadioButton
    Friend WithEvents SensorCheckbox6 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxSensor3 As System.Windows.Forms.GroupBox
    Friend WithEvents Sensor10bitRes3 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor8bitRes3 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor12bitRes3 As System.Windows.Forms.RadioButton
    Friend WithEvents SensorCheckbox3 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxSensor5 As System.Windows.Forms.GroupBox
    Friend WithEvents Sensor10bitRes5 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor8bitRes5 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor12bitRes5 As System.Windows.Forms.RadioButton
    Friend WithEvents SensorCheckbox5 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxSensor2 As System.Windows.Forms.GroupBox
    Friend WithEvents Sensor10bitRes2 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor8bitRes2 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor12bitRes2 As System.Windows.Forms.RadioButton
    Friend WithEvents SensorCheckbox2 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxSensor4 As System.Windows.Forms.GroupBox
    Friend WithEvents Sensor10bitRes4 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor8bitRes4 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor12bitRes4 As System.Windows.Forms.RadioButton
    Friend WithEvents SensorCheckbox4 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBoxSensor1 As System.Windows.Forms.GroupBox
    Friend WithEvents Sensor10bitRes1 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor8bitRes1 As System.Windows.Forms.RadioButton
    Friend WithEvents Sensor12bitRes1 As System.Windows.Forms.RadioButton
    Friend WithEvents SensorCheckbox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ToolTipRepeatRate As System.Windows.Forms.ToolTip
    Friend WithEvents lblSampleFormat As System.Windows.Forms.Label
    Friend WithEvents ErrorToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents radpretrigger As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBoxMemUsage As System.Windows.Forms.GroupBox
    Friend WithEvents lblMemusedVal As System.Windows.Forms.Label
    Friend WithEvents LblAvailMemVal As System.Windows.Forms.Label
    Friend WithEvents lblMemused As System.Windows.Forms.Label
    Friend WithEvents LblAvailMem As System.Windows.Forms.Label
    Friend WithEvents ChkBox_ExpandedList As System.Windows.Forms.CheckBox
    Friend WithEvents ExpandList_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents chkAirTest As System.Windows.Forms.CheckBox
    Friend WithEvents ChkVerification As System.Windows.Forms.CheckBox
    Friend WithEvents chkCalibration As System.Windows.Forms.CheckBox
End Class
