<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UDeploySummary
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UDeploySummary))
        Me.GroupBoxdeploySummary = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblWetDryLogging = New System.Windows.Forms.Label
        Me.lblGrange = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblDivedataLogging = New System.Windows.Forms.Label
        Me.lblDiveTerminationDetail = New System.Windows.Forms.Label
        Me.GroupBoxStartDT = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblStartTime = New System.Windows.Forms.Label
        Me.lblStartDate = New System.Windows.Forms.Label
        Me.GroupBoxRepeat = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.lblRepeatCount = New System.Windows.Forms.Label
        Me.lblRepeatRate = New System.Windows.Forms.Label
        Me.GroupBoxStopDT = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblStopTime = New System.Windows.Forms.Label
        Me.lblStopDate = New System.Windows.Forms.Label
        Me.GroupBoxSensors = New System.Windows.Forms.GroupBox
        Me.PicActiveSen8 = New System.Windows.Forms.PictureBox
        Me.lblSen8 = New System.Windows.Forms.Label
        Me.PicActiveSen7 = New System.Windows.Forms.PictureBox
        Me.lblSen7 = New System.Windows.Forms.Label
        Me.lblSen6 = New System.Windows.Forms.Label
        Me.PicActiveSen6 = New System.Windows.Forms.PictureBox
        Me.lblSen5 = New System.Windows.Forms.Label
        Me.PicActiveSen5 = New System.Windows.Forms.PictureBox
        Me.lblSen4 = New System.Windows.Forms.Label
        Me.PicActiveSen4 = New System.Windows.Forms.PictureBox
        Me.lblSen3 = New System.Windows.Forms.Label
        Me.PicActiveSen3 = New System.Windows.Forms.PictureBox
        Me.lblSen2 = New System.Windows.Forms.Label
        Me.PicActiveSen2 = New System.Windows.Forms.PictureBox
        Me.lblSen1 = New System.Windows.Forms.Label
        Me.PicActiveSen1 = New System.Windows.Forms.PictureBox
        Me.GroupBoxLogRate = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblLoggingRate = New System.Windows.Forms.Label
        Me.GroupBoxFastRate = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lblfastRateType = New System.Windows.Forms.Label
        Me.lblfastRate = New System.Windows.Forms.Label
        Me.ToolTip_lblDivedataLogging = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip_lblDiveTerminationDetail = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip_lblGrange = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolTip_lblWetDryLogging = New System.Windows.Forms.ToolTip(Me.components)
        Me.Label13 = New System.Windows.Forms.Label
        Me.lblGyroRange = New System.Windows.Forms.Label
        Me.GroupBoxdeploySummary.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBoxStartDT.SuspendLayout()
        Me.GroupBoxRepeat.SuspendLayout()
        Me.GroupBoxStopDT.SuspendLayout()
        Me.GroupBoxSensors.SuspendLayout()
        CType(Me.PicActiveSen8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicActiveSen7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicActiveSen6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicActiveSen5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicActiveSen4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicActiveSen3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicActiveSen2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PicActiveSen1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxLogRate.SuspendLayout()
        Me.GroupBoxFastRate.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxdeploySummary
        '
        Me.GroupBoxdeploySummary.BackColor = System.Drawing.Color.Transparent
        Me.GroupBoxdeploySummary.Controls.Add(Me.GroupBox1)
        Me.GroupBoxdeploySummary.Controls.Add(Me.GroupBoxStartDT)
        Me.GroupBoxdeploySummary.Controls.Add(Me.GroupBoxRepeat)
        Me.GroupBoxdeploySummary.Controls.Add(Me.GroupBoxStopDT)
        Me.GroupBoxdeploySummary.Controls.Add(Me.GroupBoxSensors)
        Me.GroupBoxdeploySummary.Controls.Add(Me.GroupBoxLogRate)
        Me.GroupBoxdeploySummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBoxdeploySummary.ForeColor = System.Drawing.Color.Black
        Me.GroupBoxdeploySummary.Location = New System.Drawing.Point(5, 2)
        Me.GroupBoxdeploySummary.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupBoxdeploySummary.Name = "GroupBoxdeploySummary"
        Me.GroupBoxdeploySummary.Size = New System.Drawing.Size(701, 280)
        Me.GroupBoxdeploySummary.TabIndex = 0
        Me.GroupBoxdeploySummary.TabStop = False
        Me.GroupBoxdeploySummary.Text = "Deployment Summary"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblGyroRange)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.lblWetDryLogging)
        Me.GroupBox1.Controls.Add(Me.lblGrange)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.lblDivedataLogging)
        Me.GroupBox1.Controls.Add(Me.lblDiveTerminationDetail)
        Me.GroupBox1.Location = New System.Drawing.Point(405, 152)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(286, 115)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = " Mission Parameters"
        '
        'lblWetDryLogging
        '
        Me.lblWetDryLogging.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblWetDryLogging.AutoSize = True
        Me.lblWetDryLogging.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblWetDryLogging.Location = New System.Drawing.Point(155, 56)
        Me.lblWetDryLogging.Name = "lblWetDryLogging"
        Me.lblWetDryLogging.Size = New System.Drawing.Size(52, 15)
        Me.lblWetDryLogging.TabIndex = 13
        Me.lblWetDryLogging.Text = "Label14"
        '
        'lblGrange
        '
        Me.lblGrange.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblGrange.AutoSize = True
        Me.lblGrange.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrange.Location = New System.Drawing.Point(155, 72)
        Me.lblGrange.Name = "lblGrange"
        Me.lblGrange.Size = New System.Drawing.Size(52, 15)
        Me.lblGrange.TabIndex = 12
        Me.lblGrange.Text = "Label14"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label12.Location = New System.Drawing.Point(39, 71)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(110, 13)
        Me.Label12.TabIndex = 10
        Me.Label12.Text = "G Range Fixed at:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label11.Location = New System.Drawing.Point(30, 53)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(119, 13)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "Wet and Dry Times:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label10.Location = New System.Drawing.Point(6, 35)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(143, 13)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "Dive Termination set to:"
        '
        'lblDivedataLogging
        '
        Me.lblDivedataLogging.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblDivedataLogging.AutoSize = True
        Me.lblDivedataLogging.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDivedataLogging.Location = New System.Drawing.Point(6, 17)
        Me.lblDivedataLogging.Name = "lblDivedataLogging"
        Me.lblDivedataLogging.Size = New System.Drawing.Size(52, 15)
        Me.lblDivedataLogging.TabIndex = 1
        Me.lblDivedataLogging.Text = "Label17"
        '
        'lblDiveTerminationDetail
        '
        Me.lblDiveTerminationDetail.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblDiveTerminationDetail.AutoSize = True
        Me.lblDiveTerminationDetail.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiveTerminationDetail.Location = New System.Drawing.Point(155, 38)
        Me.lblDiveTerminationDetail.Name = "lblDiveTerminationDetail"
        Me.lblDiveTerminationDetail.Size = New System.Drawing.Size(52, 15)
        Me.lblDiveTerminationDetail.TabIndex = 11
        Me.lblDiveTerminationDetail.Text = "Label13"
        '
        'GroupBoxStartDT
        '
        Me.GroupBoxStartDT.Controls.Add(Me.Label2)
        Me.GroupBoxStartDT.Controls.Add(Me.Label1)
        Me.GroupBoxStartDT.Controls.Add(Me.lblStartTime)
        Me.GroupBoxStartDT.Controls.Add(Me.lblStartDate)
        Me.GroupBoxStartDT.Location = New System.Drawing.Point(10, 20)
        Me.GroupBoxStartDT.Name = "GroupBoxStartDT"
        Me.GroupBoxStartDT.Size = New System.Drawing.Size(181, 103)
        Me.GroupBoxStartDT.TabIndex = 1
        Me.GroupBoxStartDT.TabStop = False
        Me.GroupBoxStartDT.Text = "Start Date / Time"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label2.Location = New System.Drawing.Point(6, 60)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 15)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Start Time:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label1.Location = New System.Drawing.Point(6, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 15)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Start Date:"
        '
        'lblStartTime
        '
        Me.lblStartTime.AutoSize = True
        Me.lblStartTime.Location = New System.Drawing.Point(81, 60)
        Me.lblStartTime.Name = "lblStartTime"
        Me.lblStartTime.Size = New System.Drawing.Size(51, 15)
        Me.lblStartTime.TabIndex = 1
        Me.lblStartTime.Text = "Label1"
        '
        'lblStartDate
        '
        Me.lblStartDate.AutoSize = True
        Me.lblStartDate.Location = New System.Drawing.Point(81, 24)
        Me.lblStartDate.Name = "lblStartDate"
        Me.lblStartDate.Size = New System.Drawing.Size(51, 15)
        Me.lblStartDate.TabIndex = 0
        Me.lblStartDate.Text = "Label1"
        '
        'GroupBoxRepeat
        '
        Me.GroupBoxRepeat.Controls.Add(Me.Label7)
        Me.GroupBoxRepeat.Controls.Add(Me.Label6)
        Me.GroupBoxRepeat.Controls.Add(Me.lblRepeatCount)
        Me.GroupBoxRepeat.Controls.Add(Me.lblRepeatRate)
        Me.GroupBoxRepeat.Location = New System.Drawing.Point(272, 129)
        Me.GroupBoxRepeat.Name = "GroupBoxRepeat"
        Me.GroupBoxRepeat.Size = New System.Drawing.Size(126, 139)
        Me.GroupBoxRepeat.TabIndex = 4
        Me.GroupBoxRepeat.TabStop = False
        Me.GroupBoxRepeat.Text = "Repeat Block"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label7.Location = New System.Drawing.Point(34, 59)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 15)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "Count:"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label6.Location = New System.Drawing.Point(3, 33)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(79, 15)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "Rate (min):"
        '
        'lblRepeatCount
        '
        Me.lblRepeatCount.AutoSize = True
        Me.lblRepeatCount.Location = New System.Drawing.Point(79, 59)
        Me.lblRepeatCount.Name = "lblRepeatCount"
        Me.lblRepeatCount.Size = New System.Drawing.Size(15, 15)
        Me.lblRepeatCount.TabIndex = 3
        Me.lblRepeatCount.Text = "0"
        '
        'lblRepeatRate
        '
        Me.lblRepeatRate.AutoSize = True
        Me.lblRepeatRate.Location = New System.Drawing.Point(79, 33)
        Me.lblRepeatRate.Name = "lblRepeatRate"
        Me.lblRepeatRate.Size = New System.Drawing.Size(15, 15)
        Me.lblRepeatRate.TabIndex = 2
        Me.lblRepeatRate.Text = "0"
        '
        'GroupBoxStopDT
        '
        Me.GroupBoxStopDT.Controls.Add(Me.Label4)
        Me.GroupBoxStopDT.Controls.Add(Me.Label3)
        Me.GroupBoxStopDT.Controls.Add(Me.lblStopTime)
        Me.GroupBoxStopDT.Controls.Add(Me.lblStopDate)
        Me.GroupBoxStopDT.Location = New System.Drawing.Point(198, 20)
        Me.GroupBoxStopDT.Name = "GroupBoxStopDT"
        Me.GroupBoxStopDT.Size = New System.Drawing.Size(200, 103)
        Me.GroupBoxStopDT.TabIndex = 0
        Me.GroupBoxStopDT.TabStop = False
        Me.GroupBoxStopDT.Text = "Stop Date / Time"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label4.Location = New System.Drawing.Point(6, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 15)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Stop Time:"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label3.Location = New System.Drawing.Point(6, 24)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 15)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Stop Date:"
        '
        'lblStopTime
        '
        Me.lblStopTime.AutoSize = True
        Me.lblStopTime.Location = New System.Drawing.Point(81, 60)
        Me.lblStopTime.Name = "lblStopTime"
        Me.lblStopTime.Size = New System.Drawing.Size(51, 15)
        Me.lblStopTime.TabIndex = 3
        Me.lblStopTime.Text = "Label1"
        '
        'lblStopDate
        '
        Me.lblStopDate.AutoSize = True
        Me.lblStopDate.Location = New System.Drawing.Point(81, 24)
        Me.lblStopDate.Name = "lblStopDate"
        Me.lblStopDate.Size = New System.Drawing.Size(51, 15)
        Me.lblStopDate.TabIndex = 2
        Me.lblStopDate.Text = "Label1"
        '
        'GroupBoxSensors
        '
        Me.GroupBoxSensors.Controls.Add(Me.PicActiveSen8)
        Me.GroupBoxSensors.Controls.Add(Me.lblSen8)
        Me.GroupBoxSensors.Controls.Add(Me.PicActiveSen7)
        Me.GroupBoxSensors.Controls.Add(Me.lblSen7)
        Me.GroupBoxSensors.Controls.Add(Me.lblSen6)
        Me.GroupBoxSensors.Controls.Add(Me.PicActiveSen6)
        Me.GroupBoxSensors.Controls.Add(Me.lblSen5)
        Me.GroupBoxSensors.Controls.Add(Me.PicActiveSen5)
        Me.GroupBoxSensors.Controls.Add(Me.lblSen4)
        Me.GroupBoxSensors.Controls.Add(Me.PicActiveSen4)
        Me.GroupBoxSensors.Controls.Add(Me.lblSen3)
        Me.GroupBoxSensors.Controls.Add(Me.PicActiveSen3)
        Me.GroupBoxSensors.Controls.Add(Me.lblSen2)
        Me.GroupBoxSensors.Controls.Add(Me.PicActiveSen2)
        Me.GroupBoxSensors.Controls.Add(Me.lblSen1)
        Me.GroupBoxSensors.Controls.Add(Me.PicActiveSen1)
        Me.GroupBoxSensors.Location = New System.Drawing.Point(405, 20)
        Me.GroupBoxSensors.Name = "GroupBoxSensors"
        Me.GroupBoxSensors.Size = New System.Drawing.Size(286, 133)
        Me.GroupBoxSensors.TabIndex = 2
        Me.GroupBoxSensors.TabStop = False
        Me.GroupBoxSensors.Text = "Sensors"
        '
        'PicActiveSen8
        '
        Me.PicActiveSen8.Image = CType(resources.GetObject("PicActiveSen8.Image"), System.Drawing.Image)
        Me.PicActiveSen8.Location = New System.Drawing.Point(197, 73)
        Me.PicActiveSen8.Name = "PicActiveSen8"
        Me.PicActiveSen8.Size = New System.Drawing.Size(20, 20)
        Me.PicActiveSen8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicActiveSen8.TabIndex = 15
        Me.PicActiveSen8.TabStop = False
        '
        'lblSen8
        '
        Me.lblSen8.AutoSize = True
        Me.lblSen8.Location = New System.Drawing.Point(133, 75)
        Me.lblSen8.Name = "lblSen8"
        Me.lblSen8.Size = New System.Drawing.Size(56, 15)
        Me.lblSen8.TabIndex = 14
        Me.lblSen8.Text = "lblSen8"
        '
        'PicActiveSen7
        '
        Me.PicActiveSen7.Image = CType(resources.GetObject("PicActiveSen7.Image"), System.Drawing.Image)
        Me.PicActiveSen7.Location = New System.Drawing.Point(197, 47)
        Me.PicActiveSen7.Name = "PicActiveSen7"
        Me.PicActiveSen7.Size = New System.Drawing.Size(20, 20)
        Me.PicActiveSen7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicActiveSen7.TabIndex = 13
        Me.PicActiveSen7.TabStop = False
        '
        'lblSen7
        '
        Me.lblSen7.AutoSize = True
        Me.lblSen7.Location = New System.Drawing.Point(133, 49)
        Me.lblSen7.Name = "lblSen7"
        Me.lblSen7.Size = New System.Drawing.Size(56, 15)
        Me.lblSen7.TabIndex = 12
        Me.lblSen7.Text = "lblSen7"
        '
        'lblSen6
        '
        Me.lblSen6.AutoSize = True
        Me.lblSen6.Location = New System.Drawing.Point(133, 22)
        Me.lblSen6.Name = "lblSen6"
        Me.lblSen6.Size = New System.Drawing.Size(56, 15)
        Me.lblSen6.TabIndex = 11
        Me.lblSen6.Text = "lblSen6"
        '
        'PicActiveSen6
        '
        Me.PicActiveSen6.Image = CType(resources.GetObject("PicActiveSen6.Image"), System.Drawing.Image)
        Me.PicActiveSen6.Location = New System.Drawing.Point(197, 20)
        Me.PicActiveSen6.Name = "PicActiveSen6"
        Me.PicActiveSen6.Size = New System.Drawing.Size(20, 20)
        Me.PicActiveSen6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicActiveSen6.TabIndex = 10
        Me.PicActiveSen6.TabStop = False
        '
        'lblSen5
        '
        Me.lblSen5.AutoSize = True
        Me.lblSen5.Location = New System.Drawing.Point(11, 101)
        Me.lblSen5.Name = "lblSen5"
        Me.lblSen5.Size = New System.Drawing.Size(56, 15)
        Me.lblSen5.TabIndex = 9
        Me.lblSen5.Text = "lblSen5"
        '
        'PicActiveSen5
        '
        Me.PicActiveSen5.Image = CType(resources.GetObject("PicActiveSen5.Image"), System.Drawing.Image)
        Me.PicActiveSen5.Location = New System.Drawing.Point(73, 99)
        Me.PicActiveSen5.Name = "PicActiveSen5"
        Me.PicActiveSen5.Size = New System.Drawing.Size(20, 20)
        Me.PicActiveSen5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicActiveSen5.TabIndex = 8
        Me.PicActiveSen5.TabStop = False
        '
        'lblSen4
        '
        Me.lblSen4.AutoSize = True
        Me.lblSen4.Location = New System.Drawing.Point(11, 75)
        Me.lblSen4.Name = "lblSen4"
        Me.lblSen4.Size = New System.Drawing.Size(56, 15)
        Me.lblSen4.TabIndex = 7
        Me.lblSen4.Text = "lblSen4"
        '
        'PicActiveSen4
        '
        Me.PicActiveSen4.Image = CType(resources.GetObject("PicActiveSen4.Image"), System.Drawing.Image)
        Me.PicActiveSen4.InitialImage = CType(resources.GetObject("PicActiveSen4.InitialImage"), System.Drawing.Image)
        Me.PicActiveSen4.Location = New System.Drawing.Point(73, 73)
        Me.PicActiveSen4.Name = "PicActiveSen4"
        Me.PicActiveSen4.Size = New System.Drawing.Size(20, 20)
        Me.PicActiveSen4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicActiveSen4.TabIndex = 6
        Me.PicActiveSen4.TabStop = False
        '
        'lblSen3
        '
        Me.lblSen3.AutoSize = True
        Me.lblSen3.Location = New System.Drawing.Point(11, 49)
        Me.lblSen3.Name = "lblSen3"
        Me.lblSen3.Size = New System.Drawing.Size(56, 15)
        Me.lblSen3.TabIndex = 5
        Me.lblSen3.Text = "lblSen3"
        '
        'PicActiveSen3
        '
        Me.PicActiveSen3.Image = CType(resources.GetObject("PicActiveSen3.Image"), System.Drawing.Image)
        Me.PicActiveSen3.Location = New System.Drawing.Point(73, 47)
        Me.PicActiveSen3.Name = "PicActiveSen3"
        Me.PicActiveSen3.Size = New System.Drawing.Size(20, 20)
        Me.PicActiveSen3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicActiveSen3.TabIndex = 4
        Me.PicActiveSen3.TabStop = False
        '
        'lblSen2
        '
        Me.lblSen2.AutoSize = True
        Me.lblSen2.Location = New System.Drawing.Point(11, 22)
        Me.lblSen2.Name = "lblSen2"
        Me.lblSen2.Size = New System.Drawing.Size(56, 15)
        Me.lblSen2.TabIndex = 3
        Me.lblSen2.Text = "lblSen2"
        '
        'PicActiveSen2
        '
        Me.PicActiveSen2.Image = CType(resources.GetObject("PicActiveSen2.Image"), System.Drawing.Image)
        Me.PicActiveSen2.Location = New System.Drawing.Point(73, 20)
        Me.PicActiveSen2.Name = "PicActiveSen2"
        Me.PicActiveSen2.Size = New System.Drawing.Size(20, 20)
        Me.PicActiveSen2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicActiveSen2.TabIndex = 2
        Me.PicActiveSen2.TabStop = False
        '
        'lblSen1
        '
        Me.lblSen1.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblSen1.AutoSize = True
        Me.lblSen1.Location = New System.Drawing.Point(133, 101)
        Me.lblSen1.Name = "lblSen1"
        Me.lblSen1.Size = New System.Drawing.Size(56, 15)
        Me.lblSen1.TabIndex = 1
        Me.lblSen1.Text = "lblSen1"
        '
        'PicActiveSen1
        '
        Me.PicActiveSen1.Image = CType(resources.GetObject("PicActiveSen1.Image"), System.Drawing.Image)
        Me.PicActiveSen1.Location = New System.Drawing.Point(197, 99)
        Me.PicActiveSen1.Name = "PicActiveSen1"
        Me.PicActiveSen1.Size = New System.Drawing.Size(20, 20)
        Me.PicActiveSen1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PicActiveSen1.TabIndex = 0
        Me.PicActiveSen1.TabStop = False
        '
        'GroupBoxLogRate
        '
        Me.GroupBoxLogRate.Controls.Add(Me.Label5)
        Me.GroupBoxLogRate.Controls.Add(Me.lblLoggingRate)
        Me.GroupBoxLogRate.Controls.Add(Me.GroupBoxFastRate)
        Me.GroupBoxLogRate.Location = New System.Drawing.Point(6, 129)
        Me.GroupBoxLogRate.Name = "GroupBoxLogRate"
        Me.GroupBoxLogRate.Size = New System.Drawing.Size(255, 139)
        Me.GroupBoxLogRate.TabIndex = 1
        Me.GroupBoxLogRate.TabStop = False
        Me.GroupBoxLogRate.Text = "Logging Rates"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label5.Location = New System.Drawing.Point(15, 33)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 15)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Rate:"
        '
        'lblLoggingRate
        '
        Me.lblLoggingRate.AutoSize = True
        Me.lblLoggingRate.Location = New System.Drawing.Point(62, 33)
        Me.lblLoggingRate.Name = "lblLoggingRate"
        Me.lblLoggingRate.Size = New System.Drawing.Size(51, 15)
        Me.lblLoggingRate.TabIndex = 0
        Me.lblLoggingRate.Text = "Label1"
        '
        'GroupBoxFastRate
        '
        Me.GroupBoxFastRate.Controls.Add(Me.Label9)
        Me.GroupBoxFastRate.Controls.Add(Me.Label8)
        Me.GroupBoxFastRate.Controls.Add(Me.lblfastRateType)
        Me.GroupBoxFastRate.Controls.Add(Me.lblfastRate)
        Me.GroupBoxFastRate.Location = New System.Drawing.Point(9, 63)
        Me.GroupBoxFastRate.Name = "GroupBoxFastRate"
        Me.GroupBoxFastRate.Size = New System.Drawing.Size(240, 61)
        Me.GroupBoxFastRate.TabIndex = 3
        Me.GroupBoxFastRate.TabStop = False
        Me.GroupBoxFastRate.Text = "Dive Logging Interval"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label9.Location = New System.Drawing.Point(6, 41)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(102, 15)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "Fast RateType:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label8.Location = New System.Drawing.Point(6, 21)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(72, 15)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "Fast Rate:"
        '
        'lblfastRateType
        '
        Me.lblfastRateType.AutoSize = True
        Me.lblfastRateType.Location = New System.Drawing.Point(114, 41)
        Me.lblfastRateType.Name = "lblfastRateType"
        Me.lblfastRateType.Size = New System.Drawing.Size(51, 15)
        Me.lblfastRateType.TabIndex = 2
        Me.lblfastRateType.Text = "Label1"
        '
        'lblfastRate
        '
        Me.lblfastRate.AutoSize = True
        Me.lblfastRate.Location = New System.Drawing.Point(84, 21)
        Me.lblfastRate.Name = "lblfastRate"
        Me.lblfastRate.Size = New System.Drawing.Size(51, 15)
        Me.lblfastRate.TabIndex = 1
        Me.lblfastRate.Text = "Label1"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label13.Location = New System.Drawing.Point(22, 89)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(127, 13)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "Gyro Range Fixed at:"
        '
        'lblGyroRange
        '
        Me.lblGyroRange.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.lblGyroRange.AutoSize = True
        Me.lblGyroRange.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGyroRange.Location = New System.Drawing.Point(155, 89)
        Me.lblGyroRange.Name = "lblGyroRange"
        Me.lblGyroRange.Size = New System.Drawing.Size(52, 15)
        Me.lblGyroRange.TabIndex = 15
        Me.lblGyroRange.Text = "Label14"
        '
        'UDeploySummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.GroupBoxdeploySummary)
        Me.Name = "UDeploySummary"
        Me.Size = New System.Drawing.Size(710, 285)
        Me.GroupBoxdeploySummary.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBoxStartDT.ResumeLayout(False)
        Me.GroupBoxStartDT.PerformLayout()
        Me.GroupBoxRepeat.ResumeLayout(False)
        Me.GroupBoxRepeat.PerformLayout()
        Me.GroupBoxStopDT.ResumeLayout(False)
        Me.GroupBoxStopDT.PerformLayout()
        Me.GroupBoxSensors.ResumeLayout(False)
        Me.GroupBoxSensors.PerformLayout()
        CType(Me.PicActiveSen8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicActiveSen7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicActiveSen6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicActiveSen5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicActiveSen4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicActiveSen3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicActiveSen2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PicActiveSen1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxLogRate.ResumeLayout(False)
        Me.GroupBoxLogRate.PerformLayout()
        Me.GroupBoxFastRate.ResumeLayout(False)
        Me.GroupBoxFastRate.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxdeploySummary As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxSensors As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxLogRate As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxRepeat As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBoxFastRate As System.Windows.Forms.GroupBox
    Friend WithEvents lblSen1 As System.Windows.Forms.Label
    Friend WithEvents PicActiveSen1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSen6 As System.Windows.Forms.Label
    Friend WithEvents PicActiveSen6 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSen5 As System.Windows.Forms.Label
    Friend WithEvents PicActiveSen5 As System.Windows.Forms.PictureBox
    Friend WithEvents PicActiveSen4 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSen3 As System.Windows.Forms.Label
    Friend WithEvents PicActiveSen3 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSen2 As System.Windows.Forms.Label
    Friend WithEvents PicActiveSen2 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBoxStartDT As System.Windows.Forms.GroupBox
    Friend WithEvents lblStartDate As System.Windows.Forms.Label
    Friend WithEvents GroupBoxStopDT As System.Windows.Forms.GroupBox
    Friend WithEvents lblStartTime As System.Windows.Forms.Label
    Friend WithEvents lblRepeatRate As System.Windows.Forms.Label
    Friend WithEvents lblStopTime As System.Windows.Forms.Label
    Friend WithEvents lblStopDate As System.Windows.Forms.Label
    Friend WithEvents lblfastRate As System.Windows.Forms.Label
    Friend WithEvents lblSen4 As System.Windows.Forms.Label
    Friend WithEvents lblLoggingRate As System.Windows.Forms.Label
    Friend WithEvents lblRepeatCount As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblSen8 As System.Windows.Forms.Label
    Friend WithEvents PicActiveSen7 As System.Windows.Forms.PictureBox
    Friend WithEvents lblSen7 As System.Windows.Forms.Label
    Friend WithEvents PicActiveSen8 As System.Windows.Forms.PictureBox
    Friend WithEvents lblfastRateType As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDivedataLogging As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents lblGrange As System.Windows.Forms.Label
    Friend WithEvents lblDiveTerminationDetail As System.Windows.Forms.Label
    Friend WithEvents ToolTip_lblDivedataLogging As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip_lblDiveTerminationDetail As System.Windows.Forms.ToolTip
    Friend WithEvents ToolTip_lblGrange As System.Windows.Forms.ToolTip
    Friend WithEvents lblWetDryLogging As System.Windows.Forms.Label
    Friend WithEvents ToolTip_lblWetDryLogging As System.Windows.Forms.ToolTip
    Friend WithEvents lblGyroRange As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label

End Class
