''' <summary>
''' Builds the setup page for one block of a tag's deployment: the start and stop dates and times,
''' the sample rate, the fast-logging rate, repeat settings, and a row of up to eight sensors, each
''' with an enable checkbox and 8/10/12-bit resolution buttons. The constructor fills parallel lists
''' indexed by sensor number and stores each control's index in its Tag. SensorState, Resolution,
''' SetResolution and the shared event handlers then reach every control of a sensor through that
''' one index. SetSensorSuite names, enables and lays out the sensor group boxes from cLifeNote, and
''' the sensor handlers do nothing until that list is filled. Nearly every user edit calls
''' frmBlockSetup.Form_Lock, and the date, time and period controls keep each other consistent
''' through UpdatePeriod and CheckPeriod. The calibration, verification and air-test checkboxes set
''' shared mdGlobals flags and call Cal_Veri_Setup, which either locks the page into a fixed
''' schedule and sensor set or restores it.
''' </summary>
Public Class TabUserControl
    ''' <summary>
    ''' List of Sensor Group-boxes in the Sensor panel (Fast Access)
    ''' </summary>
    ''' <remarks></remarks>
    Dim SensorGroupboxPtr As New List(Of GroupBox)
    ''' <summary>
    ''' List of Sensor checkboxes in the Sensor panel (Fast Access)
    ''' </summary>
    ''' <remarks></remarks>
    Public SensorChkboxPtr As New List(Of Windows.Forms.CheckBox)
    ''' <summary>
    ''' List of Sensor 12 bit options in the Sensor panel (Fast Access)
    ''' </summary>
    ''' <remarks></remarks>
    Public SensorRadBtn12Ptr As New List(Of Windows.Forms.RadioButton)
    ''' <summary>
    ''' List of Sensor 10 bit options in the Sensor panel (Fast Access)
    ''' </summary>
    ''' <remarks></remarks>
    Public SensorRadBtn10Ptr As New List(Of Windows.Forms.RadioButton)
    ''' <summary>
    ''' List of Sensor 8 bit options in the Sensor panel (Fast Access)
    ''' </summary>
    ''' <remarks></remarks>
    Public SensorRadBtn8Ptr As New List(Of Windows.Forms.RadioButton)

    Const MIN_TAB_WIDTH As Integer = 2000
    Private scrollval As Integer

    Private p As New MyProgressBar
    ''' <summary>
    ''' Counts the sensor group boxes found enabled by SetSensorSuite's layout loop. Nothing in this
    ''' class lowers it, and Active_Sensors exposes it read-only.
    ''' </summary>
    Private pActiveSensors As Integer

    ''' <summary>
    ''' Stores if user wants the expanded list
    ''' </summary>
    ''' <remarks></remarks>
    Shared pExpandedListEnabled As Boolean = False
    ''' <summary>
    ''' Wraps the Shared flag, so a value set through any instance is seen by all of them. The
    ''' constructor clears it, and ChkBox_ExpandedList's handler sets it.
    ''' </summary>
    Property ExpandedListEnabled() As Boolean
        Get
            Return pExpandedListEnabled
        End Get
        Set(ByVal value As Boolean)
            pExpandedListEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the count from the last SetSensorSuite call, or 0 before that call has run.
    ''' </summary>
    ReadOnly Property Active_Sensors() As Integer
        Get
            Return pActiveSensors
        End Get
    End Property

   
    ''' <summary>
    ''' A sensor counts as active only when its group box is enabled and its checkbox is ticked. A
    ''' ticked box inside a disabled or hidden group still returns False.
    ''' </summary>
    Function SensorState(ByVal x As Integer) As Boolean
        If SensorGroupboxPtr.Item(x).Enabled Then
            Return SensorChkboxPtr.Item(x).Checked
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Gets the resolution value for each sensor
    ''' </summary>
    ''' <param name="x">The index of the Sensor in question</param>
    ''' <remarks></remarks>
    Function Resolution(ByVal x As Integer) As Integer
        ' Checks the 12-bit button first, then the 10-bit one. Every other case, including no
        ' button checked at all, reports 8.
        If SensorRadBtn12Ptr.Item(x).Checked Then
            Return 12
        ElseIf SensorRadBtn10Ptr.Item(x).Checked Then
            Return 10
        Else
            Return 8
        End If
    End Function
    ''' <summary>
    ''' Sets the resolution of the selected sensor
    ''' </summary>
    ''' <param name="x">The sensor index</param>
    ''' <param name="res">The Resolution in bits</param>
    ''' <remarks></remarks>
    Public Sub SetResolution(ByVal x As Integer, ByVal res As Integer)
        ' Any value other than 12 or 10 selects the 8-bit button, so res = 16 or res = 0 both end
        ' up as 8-bit. Checking a button raises the resolution handlers, which copy the choice to
        ' same-prefix sensors.
        If res = 12 Then
            SensorRadBtn12Ptr.Item(x).Checked = True
        ElseIf res = 10 Then
            SensorRadBtn10Ptr.Item(x).Checked = True
        Else
            SensorRadBtn8Ptr.Item(x).Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Combo item for the fast-rate list: a display name plus the value stored into the data block.
    ''' The id is kept but not read anywhere in this class.
    ''' </summary>
    Public Class FRateType
        Private FrateID As Integer
        Private FrateName As String
        Private FRateValue As Single

        Public Sub New(_FrateID As Integer, _FrateName As String, _FRateValue As Single)
            FrateID = _FrateID
            FrateName = _FrateName
            FRateValue = _FRateValue
        End Sub

        ''' <summary>
        ''' ComboBox displays items through ToString, which is why the list shows names such as
        ''' "10Hz" rather than the type name.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return FrateName
        End Function

        ''' <summary>
        ''' The value the rate handler writes into DataBlocks(...).Frate and that FastRate_Value
        ''' returns.
        ''' </summary>
        Public ReadOnly Property Fvalue As Single
            Get
                Return FRateValue
            End Get
        End Property
    End Class

    Public Sub New()
        ' This call is required by the Windows Form Designer

        InitializeComponent()
        ' The period text is a whole number of days. MaxLength 5 allows values beyond the
        ' trackbar's range, and UpdatePeriod handles those.
        txtPeriod.Text = "0"
        txtPeriod.MaxLength = 5

        txtRepeatRate.Text = "0"
        txtRepeatCount.Text = "0"

        ' Add any initialization after the InitializeComponent() call.
        PeriodTrackBar.Maximum = 365
        ' The trackbar spans 0 to 365 days. A larger typed period pins it at 365 and disables it
        ' in UpdatePeriod.
        PeriodTrackBar.Minimum = 0
        PeriodTrackBar.Value = 0

        Dim t1 As DateTime = Now
        ' Drops the seconds, adds 3 minutes, then adds cRam.LazyEraseTime minutes. For example,
        ' 10:15:42 with a lazy erase time of 5 gives 10:15:00, then 10:18, then 10:23.
        DTPickerStartTime.Value = t1 - New TimeSpan(0, 0, t1.Second)
        DTPickerStartTime.Value = DTPickerStartTime.Value + New TimeSpan(0, 3, 0)
        DTPickerStartTime.Value = DTPickerStartTime.Value + New TimeSpan(0, cRam.LazyEraseTime, 0)

        ' The start date comes from the same moment as the start time, so a start pushed past
        ' midnight lands on the next day.
        DTPickerStartDate.Value = DTPickerStartTime.Value
        DTPickerStartTime.CustomFormat = "HH':'mm"
        DTPickerStartTime.Format = DateTimePickerFormat.Custom
        ' The stop time is one minute after the start. Because the hh:mm values differ,
        ' CheckPeriod (run by the pickers' ValueChanged handlers) leaves the period text blank
        ' instead of showing a day count.
        DTPickerStopTime.Value = DTPickerStartTime.Value + New TimeSpan(0, 1, 0)
        DTPickerStopTime.CustomFormat = "HH':'mm"
        DTPickerStopTime.Format = DateTimePickerFormat.Custom
        DTPickerStopDate.Value = DTPickerStopTime.Value

        DTPickerSampleRate.CustomFormat = "HH':'mm':'ss"
        DTPickerSampleRate.Format = DateTimePickerFormat.Custom
        ' The initial sample rate is one second. The picker shows only hours, minutes and seconds.
        DTPickerSampleRate.Value = New DateTime(2000, 1, 1, 0, 0, 1)

        lblsamplerate.Left = 17
        ' The label and picker are laid out left to right with 5-pixel gaps, so resizing a label
        ' shifts the controls after it.
        lblSampleFormat.Left = lblsamplerate.Left + lblsamplerate.Width + 5
        DTPickerSampleRate.Left = lblSampleFormat.Left + lblSampleFormat.Width + 5

        ' These three tag types get 11 entries, which adds 30, 25, 20 and 15 Hz. Every other type
        ' gets 7. In both lists each id equals its combo index, which FastRate_Value relies on.
        If (cIDBlock.TagType = eTagType.G7) Or (cIDBlock.TagType = eTagType.G7_pDST) Or (cIDBlock.TagType = eTagType.G6Aplus) Then
            Me.ComboFastRate.Items.Add(New FRateType(0, "Disabled", 0))
            Me.ComboFastRate.Items.Add(New FRateType(1, "30Hz", 1093))
            Me.ComboFastRate.Items.Add(New FRateType(2, "25Hz", 1311))
            Me.ComboFastRate.Items.Add(New FRateType(3, "20Hz", 1639))
            Me.ComboFastRate.Items.Add(New FRateType(4, "15Hz", 2185))
            Me.ComboFastRate.Items.Add(New FRateType(5, "10Hz", 3277))
            Me.ComboFastRate.Items.Add(New FRateType(6, "7Hz", 4682))
            Me.ComboFastRate.Items.Add(New FRateType(7, "5Hz", 6554))
            Me.ComboFastRate.Items.Add(New FRateType(8, "4Hz", 8192))
            Me.ComboFastRate.Items.Add(New FRateType(9, "2Hz", 16384))
            Me.ComboFastRate.Items.Add(New FRateType(10, "1Hz", 32768))
        Else
            Me.ComboFastRate.Items.Add(New FRateType(0, "Disabled", 0))
            Me.ComboFastRate.Items.Add(New FRateType(1, "10Hz", 3277))
            Me.ComboFastRate.Items.Add(New FRateType(2, "7Hz", 4682))
            Me.ComboFastRate.Items.Add(New FRateType(3, "5Hz", 6554))
            Me.ComboFastRate.Items.Add(New FRateType(4, "4Hz", 8192))
            Me.ComboFastRate.Items.Add(New FRateType(5, "2Hz", 16384))
            Me.ComboFastRate.Items.Add(New FRateType(6, "1Hz", 32768))
        End If
        ' Moving from no selection to index 0 raises SelectedIndexChanged, which disables the two
        ' log-type radios. The TagMode check below runs afterwards and has the final say on their
        ' state.
        Me.ComboFastRate.SelectedIndex = 0

        RadDiveLog.Checked = True

        ' Only Fast_Logging mode lets the user reach the fast-rate group and the two log-type
        ' options.
        If cLifeNote.TagMode = eTagMode.Fast_Logging Then
            GroupBoxfastRate.Enabled = True
            RadDiveLog.Enabled = True
            RadUnConditional.Enabled = True
        Else
            GroupBoxfastRate.Enabled = False
            RadDiveLog.Enabled = False
            RadUnConditional.Enabled = False
        End If

        'List every sensor checkbox based on enumeration
        SensorChkboxPtr.Add(SensorCheckbox1)
        ' List position is the sensor index, with SensorCheckbox1 at 0 and SensorCheckbox8 at 7.
        ' The group box list and all three radio lists must keep this same order, because every
        ' handler uses one index across all of them.
        SensorChkboxPtr.Add(SensorCheckbox2)
        SensorChkboxPtr.Add(SensorCheckbox3)
        SensorChkboxPtr.Add(SensorCheckbox4)
        SensorChkboxPtr.Add(SensorCheckbox5)
        SensorChkboxPtr.Add(SensorCheckbox6)
        SensorChkboxPtr.Add(SensorCheckbox7)
        SensorChkboxPtr.Add(SensorCheckbox8)


        'List every sensor 12, 10 and 8 bit radiobutton
        SensorRadBtn12Ptr.Add(Sensor12bitRes1)
        ' All three radio lists must hold all eight entries before SetSensorSuite runs below,
        ' because its SetMaxResolution call indexes sensors 0 to 7 in each list.
        SensorRadBtn10Ptr.Add(Sensor10bitRes1)
        SensorRadBtn8Ptr.Add(Sensor8bitRes1)

        SensorRadBtn12Ptr.Add(Sensor12bitRes2)
        SensorRadBtn10Ptr.Add(Sensor10bitRes2)
        SensorRadBtn8Ptr.Add(Sensor8bitRes2)

        SensorRadBtn12Ptr.Add(Sensor12bitRes3)
        SensorRadBtn10Ptr.Add(Sensor10bitRes3)
        SensorRadBtn8Ptr.Add(Sensor8bitRes3)

        SensorRadBtn12Ptr.Add(Sensor12bitRes4)
        SensorRadBtn10Ptr.Add(Sensor10bitRes4)
        SensorRadBtn8Ptr.Add(Sensor8bitRes4)

        SensorRadBtn12Ptr.Add(Sensor12bitRes5)
        SensorRadBtn10Ptr.Add(Sensor10bitRes5)
        SensorRadBtn8Ptr.Add(Sensor8bitRes5)

        SensorRadBtn12Ptr.Add(Sensor12bitRes6)
        SensorRadBtn10Ptr.Add(Sensor10bitRes6)
        SensorRadBtn8Ptr.Add(Sensor8bitRes6)

        SensorRadBtn12Ptr.Add(Sensor12bitRes7)
        SensorRadBtn10Ptr.Add(Sensor10bitRes7)
        SensorRadBtn8Ptr.Add(Sensor8bitRes7)

        SensorRadBtn12Ptr.Add(Sensor12bitRes8)
        SensorRadBtn10Ptr.Add(Sensor10bitRes8)
        SensorRadBtn8Ptr.Add(Sensor8bitRes8)

        'Setup sensors (Disable unused ones)

        SetSensorSuite(7)

        ' pExpandedListEnabled is Shared, so this resets the option for every TabUserControl
        ' instance, not just this one.
        ExpandedListEnabled = False
        ChkBox_ExpandedList.Checked = ExpandedListEnabled
        ' Each control's Tag becomes its list index, and the shared handlers use it to find the
        ' matching group box and buttons. IndexOf gives the right index only because each control
        ' is added to its list once.
        For Each rbt8 In SensorRadBtn8Ptr
            rbt8.Tag = SensorRadBtn8Ptr.IndexOf(rbt8)

        Next

        For Each rbt10 In SensorRadBtn10Ptr
            rbt10.Tag = SensorRadBtn10Ptr.IndexOf(rbt10)

        Next

        For Each rbt12 In SensorRadBtn12Ptr
            rbt12.Tag = SensorRadBtn12Ptr.IndexOf(rbt12)

        Next

        For Each chkb In SensorChkboxPtr
            chkb.Tag = SensorChkboxPtr.IndexOf(chkb)

        Next
    End Sub


    ''' <summary>
    ''' Sets how many sensor options will be displayed to user (defaults to 8)
    ''' </summary>
    ''' <param name="LastSensorIndex">index of the last sensor shown, so 7 shows all eight</param>
    ''' <remarks> It would be more neat to make first the SetSensorSuite function and then call the new TabUserControl</remarks>
    Sub SetSensorSuite(ByVal LastSensorIndex As Integer)
        ' Call this once per control: the group box list and pActiveSensors are added to and never
        ' reset.
        Dim n As Integer
        ' w is the running left edge used to pack the enabled group boxes in a row. n is reused
        ' for both loops.
        Dim w As Integer

        'List every sensor Groupbox based on enumeration
        SensorGroupboxPtr.Add(GroupBoxSensor1)
        ' Group boxes are added here rather than in the constructor. Until this runs, the sensor
        ' handlers see an empty list and return at once.
        SensorGroupboxPtr.Add(GroupBoxSensor2)
        SensorGroupboxPtr.Add(GroupBoxSensor3)
        SensorGroupboxPtr.Add(GroupBoxSensor4)
        SensorGroupboxPtr.Add(GroupBoxSensor5)
        SensorGroupboxPtr.Add(GroupboxSensor6)
        SensorGroupboxPtr.Add(GroupBoxSensor7)
        SensorGroupboxPtr.Add(GroupBoxSensor8)


        ' The titles come from cLifeNote. The resolution handlers and AccelCorrection_Sensors
        ' match sensors by these titles, so the names decide which sensors are linked.
        GroupBoxSensor1.Text = cLifeNote.SensorName(0)
        GroupBoxSensor2.Text = cLifeNote.SensorName(1)
        GroupBoxSensor3.Text = cLifeNote.SensorName(2)
        GroupBoxSensor4.Text = cLifeNote.SensorName(3)
        GroupBoxSensor5.Text = cLifeNote.SensorName(4)
        GroupboxSensor6.Text = cLifeNote.SensorName(5)
        GroupBoxSensor7.Text = cLifeNote.SensorName(6)
        GroupBoxSensor8.Text = cLifeNote.SensorName(7)

        ' Checking the highest allowed button here raises the resolution handlers, which copy the
        ' choice to every sensor whose title shares the same first three characters.
        SetMaxResolution()

        'disable not in firmware, enable all in Lifenote
        For n = 0 To LastSensorIndex
            ' Only indices 0 to LastSensorIndex are examined. Boxes above it keep their designer
            ' Enabled and Visible state, and a sensor the firmware does not report is both
            ' disabled and hidden.
            If cLifeNote.SensorEnabled(n) = True Then
                SensorGroupboxPtr.Item(n).Enabled = True
            Else
                SensorGroupboxPtr.Item(n).Enabled = False
                SensorGroupboxPtr.Item(n).Visible = False
            End If

        Next

        w = 10
        ' Packs enabled boxes with 10-pixel gaps. With two enabled 80-pixel boxes, the first gets
        ' Left 10 and Right 90, so w becomes 100. The second gets Left 100 and Right 180, so w
        ' becomes 190. Positions use the widths at the time of this call, so later width changes
        ' do not move the boxes.
        For n = 0 To SensorGroupboxPtr.Count - 1
            If SensorGroupboxPtr.Item(n).Enabled Then
                SensorGroupboxPtr.Item(n).Left = w
                pActiveSensors += 1
                w = SensorGroupboxPtr.Item(n).Right + 10
            End If

        Next
        ' Adds a 20-pixel margin after the last gap. In the two-box example that gives a width of
        ' 210.
        GroupBoxSensors.Width = w + 20
    End Sub

    ''' <summary>
    ''' If max bit resolution of the sensors within the Tag changed, the max bit resoulution for that particular sensor
    ''' is enabled on the GUI
    ''' </summary>
    ''' <remarks></remarks>
    Sub SetMaxResolution()
        ' Sensor ids 0 to 7 are fixed here, independent of LastSensorIndex. A maximum other than
        ' 8, 10 or 12 leaves that sensor's buttons as they were.
        For sensor_id As Integer = 0 To 7
            Select Case cLifeNote.SensorMaxResolution(sensor_id)
                Case 8
                    SensorRadBtn8Ptr.Item(sensor_id).Enabled = True
                    SensorRadBtn8Ptr.Item(sensor_id).Checked = True
                    SensorRadBtn10Ptr.Item(sensor_id).Enabled = False
                    SensorRadBtn12Ptr.Item(sensor_id).Enabled = False
                Case 10
                    SensorRadBtn8Ptr.Item(sensor_id).Enabled = True
                    SensorRadBtn10Ptr.Item(sensor_id).Enabled = True
                    SensorRadBtn10Ptr.Item(sensor_id).Checked = True
                    SensorRadBtn12Ptr.Item(sensor_id).Enabled = False
                Case 12
                    SensorRadBtn8Ptr.Item(sensor_id).Enabled = True
                    SensorRadBtn10Ptr.Item(sensor_id).Enabled = True
                    SensorRadBtn12Ptr.Item(sensor_id).Enabled = True
                    SensorRadBtn12Ptr.Item(sensor_id).Checked = True
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Every time a checkbox is enabled/disabled from this tab, the corresponding sensor resolutions will need to also be enabled/disabled
    ''' </summary>
    ''' <param name="ChkboxID">The checkbox index within the list checkbox list</param>
    ''' <remarks></remarks>
    Public Sub CheckBox_Change(ByVal ChkboxID As Integer)

        ' When a sensor is unticked, all three of its resolution buttons are disabled. When it is
        ' ticked, all three are enabled. The shared checkbox handler does the same thing through
        ' the control's Tag.
        If SensorChkboxPtr(ChkboxID).Checked = False Then
            SensorRadBtn12Ptr(ChkboxID).Enabled = False
            SensorRadBtn10Ptr(ChkboxID).Enabled = False
            SensorRadBtn8Ptr(ChkboxID).Enabled = False
        Else
            SensorRadBtn12Ptr(ChkboxID).Enabled = True
            SensorRadBtn10Ptr(ChkboxID).Enabled = True
            SensorRadBtn8Ptr(ChkboxID).Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Stores the selected fast rate in the current block and enables the fast log options when a rate is selected
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ComboFastRate_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboFastRate.SelectedIndexChanged

        ' DataBlocks may not exist yet, for example during construction. When it does exist, the
        ' selected item's Fvalue goes into the current set: choosing "5Hz" stores 6554.
        If Not DataBlocks Is Nothing Then
            DataBlocks(frmBlockSetup.CurrentSet).Frate = CType(ComboFastRate.Items(ComboFastRate.SelectedIndex), FRateType).Fvalue
        End If

        ' Any real rate (index 1 or higher) unlocks the log-type choice. Index 0 ("Disabled")
        ' locks it and forces RadDiveLog back to checked.
        If ComboFastRate.SelectedIndex >= 1 Then
            RadDiveLog.Enabled = True
            RadUnConditional.Enabled = True

        Else
            RadDiveLog.Enabled = False
            RadUnConditional.Enabled = False
            RadDiveLog.Checked = True

        End If

        frmBlockSetup.Form_Lock()
    End Sub

    ''' <summary>
    ''' The FastRate value based on the combobox index
    ''' </summary>
    ''' <param name="Combo_Index"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function FastRate_Value(ByVal Combo_Index As Integer) As Integer
        ' Reads the Fvalue of the item at the given combo index and returns it as an Integer. On
        ' the seven-entry list, index 3 gives 6554.
        Return CType(ComboFastRate.Items(Combo_Index), FRateType).Fvalue
    End Function

    Private Sub PeriodTrackBar_Scroll(sender As Object, e As EventArgs) Handles PeriodTrackBar.Scroll
        frmBlockSetup.Form_Lock()
        ' Writing the text raises txtPeriod_TextChanged. UpdatePeriod then moves the stop date and
        ' sets the trackbar back to the same value.
        txtPeriod.Text = PeriodTrackBar.Value.ToString
    End Sub

 
    Private Sub txtPeriod_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeriod.KeyPress
        ' Only backspace (code 8) and the digits 0 to 9 (codes 48 to 57) get through. For example,
        ' "a" (97) is swallowed while "5" (53) is accepted and locks the form.
        If Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) > 57 Or Asc(e.KeyChar) < 48 Then
                e.Handled = True
            Else
                frmBlockSetup.Form_Lock()
            End If

        Else
            frmBlockSetup.Form_Lock()
        End If
    End Sub

    Private Sub txtPeriod_TextChanged(sender As Object, e As EventArgs) Handles txtPeriod.TextChanged
        frmBlockSetup.Form_Lock()


        ' An empty box skips UpdatePeriod, so clearing the text (as CheckPeriod does) leaves the
        ' dates alone and does not feed back into the pickers.
        If txtPeriod.Text <> "" Then


            UpdatePeriod()

        End If


    End Sub

    ''' <summary>
    ''' When the day period changes, start and stop day must also be updadted
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdatePeriod()
        ' The stop date becomes the start date plus the period in days, and the stop time is made
        ' equal to the start time. Start on the 1st with period 7, and the stop is the 8th at the
        ' same hh:mm. CheckPeriod therefore reads the period back unchanged.
        DTPickerStopDate.Value = DateAdd(DateInterval.Day, Val(txtPeriod.Text), DTPickerStartDate.Value)
        DTPickerStopTime.Value = DTPickerStartTime.Value

        ' Val("400") is more than 365, so the trackbar is pinned at 365 and disabled. Any value
        ' from 0 to 365 re-enables it and moves the thumb.
        If Val(txtPeriod.Text) > PeriodTrackBar.Maximum Then
            PeriodTrackBar.Value = PeriodTrackBar.Maximum
            PeriodTrackBar.Enabled = False
        Else
            PeriodTrackBar.Enabled = True
            PeriodTrackBar.Value = CInt(Val(txtPeriod.Text))
        End If

    End Sub

    ''' <summary>
    ''' All four date and time pickers lock the form and re-derive the period text through
    ''' CheckPeriod.
    ''' </summary>
    Private Sub DTPickerStartTime_ValueChanged(sender As Object, e As EventArgs) Handles DTPickerStartTime.ValueChanged
        frmBlockSetup.Form_Lock()

        CheckPeriod()


    End Sub

    Private Sub DTPickerStopTime_ValueChanged(sender As Object, e As EventArgs) Handles DTPickerStopTime.ValueChanged
        frmBlockSetup.Form_Lock()
        CheckPeriod()


    End Sub

    Private Sub DTPickerStartDate_ValueChanged(sender As Object, e As EventArgs) Handles DTPickerStartDate.ValueChanged
        frmBlockSetup.Form_Lock()


        CheckPeriod()

    End Sub

    Private Sub DTPickerStopdate_ValueChanged(sender As Object, e As EventArgs) Handles DTPickerStopDate.ValueChanged
        frmBlockSetup.Form_Lock()
        CheckPeriod()
    End Sub

    Public Sub CheckPeriod()

        Dim d As Long


        ' Counts whole calendar days between the two dates and ignores the time of day.
        d = DateDiff(DateInterval.Day, DTPickerStartDate.Value.Date, DTPickerStopDate.Value.Date)
        ' If the stop date is before the start date, the period is cleared and the stop date is
        ' pulled back to the start date. That assignment raises ValueChanged again, and this time
        ' d is 0.
        If d < 0 Then
            txtPeriod.Text = Nothing
            DTPickerStopDate.Value = DTPickerStartDate.Value
        Else

            ' A day count is shown only when the stop hh:mm equals the start hh:mm. Start on the
            ' 10th at 09:00 and stop on the 13th at 09:00 gives "3". A stop at 09:30 leaves the
            ' text blank.
            If ((DTPickerStopTime.Value.Hour = DTPickerStartTime.Value.Hour) And (DTPickerStopTime.Value.Minute = DTPickerStartTime.Value.Minute)) Then
                txtPeriod.Text = d.ToString
            Else
                txtPeriod.Text = Nothing
            End If

        End If


    End Sub

    Private Sub DTPickerSampleRate_ValueChanged(sender As Object, e As EventArgs) Handles DTPickerSampleRate.ValueChanged

        With DTPickerSampleRate
            ' From one hour up, the rate is shown as HH:mm and its seconds are dropped, so
            ' 02:30:45 becomes 02:30:00. Below one hour, seconds stay and the format switches back
            ' to HH:mm:ss.
            If .Value.Hour >= 1 Then
                .CustomFormat = "HH':'mm"
                .Format = DateTimePickerFormat.Custom
                lblSampleFormat.Text = "(HH:mm)"
                ' Assigning Value re-enters this handler. The nested pass finds nothing left to
                ' change, which ends the recursion.
                .Value = New DateTime(2000, 1, 1, .Value.Hour, .Value.Minute, 0)
            Else
                .CustomFormat = "HH':'mm':'ss"
                .Format = DateTimePickerFormat.Custom
                lblSampleFormat.Text = "(HH:mm:ss)"

            End If

            With .Value
                ' A zero rate is raised to 1 second, and anything from 18 hours up is clamped to
                ' 18:00:00. For example, 19:15 becomes 18:00:00.
                If (.Hour = 0) And (.Minute = 0) And (.Second = 0) Then
                    DTPickerSampleRate.Value = New DateTime(.Year, .Month, .Day, 0, 0, 1)
                End If
                If (.Hour >= 18) Then
                    DTPickerSampleRate.Value = New DateTime(.Year, .Month, .Day, 18, 0, 0)
                End If
            End With
        End With
        frmBlockSetup.Form_Lock()

    End Sub

    Private Sub RadUnConditional_CheckedChanged(sender As Object, e As EventArgs) Handles RadUnConditional.CheckedChanged


        frmBlockSetup.Form_Lock()

    End Sub

    Private Sub RadDiveLog_CheckedChanged(sender As Object, e As EventArgs) Handles RadDiveLog.CheckedChanged
        frmBlockSetup.Form_Lock()
    End Sub

    ''' <summary>
    ''' One handler serves both repeat boxes and applies the same digits-and-backspace filter as the
    ''' period box.
    ''' </summary>
    Private Sub txtRepeatRate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRepeatRate.KeyPress, txtRepeatCount.KeyPress
        If Asc(e.KeyChar) <> 8 Then
            If Asc(e.KeyChar) > 57 Or Asc(e.KeyChar) < 48 Then
                e.Handled = True
            Else
                frmBlockSetup.Form_Lock()
            End If

        Else
            frmBlockSetup.Form_Lock()
        End If
    End Sub

    Private Sub txtRepeatRate_TextChanged(sender As Object, e As EventArgs) Handles txtRepeatRate.TextChanged
        If txtRepeatRate.Text <> "" Then
            ' The repeat rate is capped at MAX_REPEAT_RATE, 43200 minutes, which is 30 × 24 × 60, or
            ' 30 days.
            ' Writing the cap back raises TextChanged once more, and the value then passes.
            If CInt(txtRepeatRate.Text) > MAX_REPEAT_RATE Then
                ToolTipRepeatRate.IsBalloon = False

                ' Clears any hover tooltip on the box so that only the timed message appears. Show
                ' displays it for 3000 ms beside the box.
                ToolTipRepeatRate.SetToolTip(txtRepeatRate, "")
                ToolTipRepeatRate.ToolTipTitle = "Repeat Rate out of Range"
                ToolTipRepeatRate.Show("Repeat Rate can not be greater than " & MAX_REPEAT_RATE & " minutes (30 Days)", txtRepeatRate, txtRepeatRate.Width, txtRepeatRate.Height - 30, 3000)
                txtRepeatRate.Text = MAX_REPEAT_RATE

            End If

            frmBlockSetup.Form_Lock()
        End If
    End Sub

    Private Sub txtRepeatCount_TextChanged(sender As Object, e As EventArgs) Handles txtRepeatCount.TextChanged
        If txtRepeatCount.Text <> "" Then
            ' The repeat count is capped at MAX_REPEAT_COUNT, 1000, in the same way.
            If CInt(txtRepeatCount.Text) > MAX_REPEAT_COUNT Then
                ' The repeat count reuses the repeat-rate tooltip component, so only one of the
                ' two warnings can be visible at a time.
                ToolTipRepeatRate.IsBalloon = False

                ToolTipRepeatRate.SetToolTip(txtRepeatCount, "")
                ToolTipRepeatRate.ToolTipTitle = "Repeat Count out of Range"
                ToolTipRepeatRate.Show("Repeat Count can not be greater than " & MAX_REPEAT_COUNT, txtRepeatCount, txtRepeatCount.Width, txtRepeatCount.Height - 30, 3000)
                txtRepeatCount.Text = MAX_REPEAT_COUNT

            End If

            frmBlockSetup.Form_Lock()
        End If
    End Sub

    Private Sub SensorCheckbox1_CheckedChanged(sender As Object, e As EventArgs) Handles SensorCheckbox1.CheckedChanged, SensorCheckbox2.CheckedChanged, _
                                                                                        SensorCheckbox3.CheckedChanged, SensorCheckbox4.CheckedChanged, _
                                                                                        SensorCheckbox6.CheckedChanged, SensorCheckbox7.CheckedChanged, _
                                                                                        SensorCheckbox8.CheckedChanged, SensorCheckbox5.CheckedChanged
        ' Skips the events raised during construction, before SetSensorSuite has filled the group
        ' box list.
        If SensorGroupboxPtr.Count = 0 Then Exit Sub

        ' Any change to which sensors are enabled resets frmBlockSetup.PVerify to False.
        frmBlockSetup.PVerify = False


        frmBlockSetup.Form_Lock()

        Dim chbox As CheckBox = sender
        Dim checkstate As Boolean = chbox.Checked
        ' The checkbox's Tag, set in the constructor, is the sensor index shared by the group box
        ' and the radio lists.
        Dim s As String = SensorGroupboxPtr(chbox.Tag).Text

        SensorRadBtn12Ptr(chbox.Tag).Enabled = checkstate
        SensorRadBtn10Ptr(chbox.Tag).Enabled = checkstate
        SensorRadBtn8Ptr(chbox.Tag).Enabled = checkstate


        ' Only the first three characters of the title are passed on. A group titled "Pressure"
        ' sends "Pre".
        s = Microsoft.VisualBasic.Left(s, 3)

        AccelCorrection_Sensors(s, chbox)

    End Sub

    ''' <summary>
    ''' With cDeploynote.AccelCorrection on, ticking a sensor whose prefix is "Gee" also ticks every
    ''' sensor whose title contains "Pressure". A "Pre" sensor is forced back on while any "Gee"
    ''' sensor is ticked, so pressure cannot be unticked alone. With the option off, nothing
    ''' happens.
    ''' </summary>
    Public Sub AccelCorrection_Sensors(ByRef sensorname As String, ByRef c As CheckBox)
        Dim i As Integer

        ' The three-character prefix contains "Gee" only when the title starts with it.
        If sensorname.Contains("Gee") And c.Checked = True And cDeploynote.AccelCorrection Then

            For i = 0 To SensorChkboxPtr.Count - 1
                If SensorGroupboxPtr.Item(i).Text.Contains("Pressure") Then
                    SensorChkboxPtr.Item(i).Checked = True
                End If
            Next
        ElseIf sensorname.Contains("Pre") And cDeploynote.AccelCorrection Then

            ' Ticking a pressure box here raises the checkbox handler again for that box. In that
            ' pass, the "Pre" branch finds the ticked "Gee" sensor and leaves the box checked, so
            ' the recursion stops.
            For i = 0 To SensorChkboxPtr.Count - 1
                If SensorGroupboxPtr.Item(i).Text.Contains("Gee") And SensorChkboxPtr.Item(i).Checked = True Then
                    c.Checked = True
                    Exit For
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' The three resolution handlers have the same shape. Each copies the sender's new checked
    ''' state to the same-resolution button of every sensor whose title contains the sender's
    ''' three-character prefix.
    ''' </summary>
    Private Sub Sensor8bitRes1_CheckedChanged(sender As Object, e As EventArgs) Handles Sensor8bitRes1.CheckedChanged, Sensor8bitRes2.CheckedChanged, _
                                                                                        Sensor8bitRes3.CheckedChanged, Sensor8bitRes4.CheckedChanged, _
                                                                                        Sensor8bitRes6.CheckedChanged, Sensor8bitRes7.CheckedChanged, _
                                                                                        Sensor8bitRes8.CheckedChanged, Sensor8bitRes5.CheckedChanged
        If SensorGroupboxPtr.Count = 0 Then Exit Sub
        frmBlockSetup.Form_Lock()
        Dim RbtnDetails As RadioButton = sender
        Dim checked As Boolean = RbtnDetails.Checked

        Dim s As String = SensorGroupboxPtr(RbtnDetails.Tag).Text
        s = Microsoft.VisualBasic.Left(s, 3)
        For i = 0 To SensorRadBtn8Ptr.Count - 1
            ' If titles "Gee X", "Gee Y" and "Gee Z" share the prefix "Gee", choosing 8-bit on one
            ' makes all three 8-bit. The nested events set values that already hold, so they
            ' change nothing further.
            If (SensorGroupboxPtr(i).Text.Contains(s)) Then
                SensorRadBtn8Ptr(i).Checked = checked
            End If
        Next

    End Sub
    Private Sub Sensor10bitRes1_CheckedChanged(sender As Object, e As EventArgs) Handles Sensor10bitRes1.CheckedChanged, Sensor10bitRes2.CheckedChanged, _
                                                                                        Sensor10bitRes3.CheckedChanged, Sensor10bitRes4.CheckedChanged, _
                                                                                        Sensor10bitRes6.CheckedChanged, Sensor10bitRes7.CheckedChanged, _
                                                                                        Sensor10bitRes8.CheckedChanged, Sensor10bitRes5.CheckedChanged

        If SensorGroupboxPtr.Count = 0 Then Exit Sub
        frmBlockSetup.Form_Lock()
        Dim RbtnDetails As RadioButton = sender
        Dim checked As Boolean = RbtnDetails.Checked

        Dim s As String = SensorGroupboxPtr(RbtnDetails.Tag).Text
        s = Microsoft.VisualBasic.Left(s, 3)
        For i = 0 To SensorRadBtn10Ptr.Count - 1
            If (SensorGroupboxPtr(i).Text.Contains(s)) Then
                SensorRadBtn10Ptr(i).Checked = checked
            End If
        Next

    End Sub
    Private Sub Sensor12bitRes1_CheckedChanged(sender As Object, e As EventArgs) Handles Sensor12bitRes6.CheckedChanged, Sensor12bitRes7.CheckedChanged, _
                                                                                        Sensor12bitRes8.CheckedChanged, Sensor12bitRes4.CheckedChanged, _
                                                                                        Sensor12bitRes3.CheckedChanged, Sensor12bitRes2.CheckedChanged, _
                                                                                        Sensor12bitRes1.CheckedChanged, Sensor12bitRes5.CheckedChanged
        If SensorGroupboxPtr.Count = 0 Then Exit Sub
        frmBlockSetup.Form_Lock()
        Dim RbtnDetails As RadioButton = sender
        Dim checked As Boolean = RbtnDetails.Checked

        Dim s As String = SensorGroupboxPtr(RbtnDetails.Tag).Text
        s = Microsoft.VisualBasic.Left(s, 3)
        For i = 0 To SensorRadBtn12Ptr.Count - 1
            If (SensorGroupboxPtr(i).Text.Contains(s)) Then
                SensorRadBtn12Ptr(i).Checked = checked
            End If
        Next

    End Sub

    ''' <summary>
    ''' Sets fixed pixel sizes and positions that replace the designer layout once the control
    ''' loads. These run after the constructor and after SetSensorSuite's packing.
    ''' </summary>
    Private Sub TabUserControl_Load(sender As Object, e As EventArgs) Handles Me.Load


        DTPickerStartDate.Width = 176
        DTPickerStopDate.Width = 176

        DTPickerStartTime.Width = 90
        DTPickerStopTime.Width = 90
        DTPickerStartTime.Left = 248
        DTPickerStopTime.Left = 248

        txtPeriod.Width = 100
        PeriodTrackBar.Width = 130
        GroupBox2.Width = 151
        GroupBoxdateTime.Width = 368
        DTPickerSampleRate.Width = 109
        ComboFastRate.Width = 89
        ComboFastRate.Left = 109
        GroupBoxfastRate.Width = 339
        GroupBoxfastRate.Left = 3
        GroupBoxRates.Width = 368
        fastLogPanel.Width = 348
        ' Raised so the rates group draws on top of any overlapping sibling.
        GroupBoxRates.BringToFront()
        RadUnConditional.Left = 218
        RadDiveLog.Left = 218
        radpretrigger.Left = 218

        GroupBoxRepeatSetup.Left = 377
        GroupBoxRepeatSetup.Width = 172
        txtRepeatRate.Width = 72
        txtRepeatCount.Width = 72
        txtRepeatRate.Left = 87
        txtRepeatCount.Left = 87
        ' Each label is right-aligned 3 pixels to the left of its text box, so the label's width
        ' decides its left edge.
        Label2.Left = txtRepeatRate.Left - Label2.Width - 3
        Label3.Left = txtRepeatCount.Left - Label3.Width - 3

        GroupBoxSensors.Left = 377
        ' Every sensor box gets the first box's 80-pixel width. SetSensorSuite has already placed
        ' the boxes, so their left edges stay as set there.
        GroupBoxSensor1.Width = 80
        GroupBoxSensor2.Width = GroupBoxSensor1.Width
        GroupBoxSensor3.Width = GroupBoxSensor1.Width
        GroupBoxSensor4.Width = GroupBoxSensor1.Width
        GroupBoxSensor5.Width = GroupBoxSensor1.Width
        GroupboxSensor6.Width = GroupBoxSensor1.Width
        GroupBoxSensor7.Width = GroupBoxSensor1.Width
        GroupBoxSensor8.Width = GroupBoxSensor1.Width

        ' Only these three tab stops are set here. The rest keep their designer order.
        DTPickerStartDate.TabIndex = 0
        DTPickerStartTime.TabIndex = 1

        ComboFastRate.TabIndex = 5

        GroupBoxMemUsage.Left = 556
        GroupBoxMemUsage.Width = 295
        LblAvailMemVal.Left = 138
        lblMemusedVal.Left = LblAvailMemVal.Left
        ExpandList_GroupBox.Left = GroupBoxMemUsage.Left
        ExpandList_GroupBox.Width = GroupBoxMemUsage.Width

        chkAirTest.Left = 220
        chkCalibration.Left = 220
        ChkVerification.Left = 220
        

    End Sub

    ''' <summary>
    ''' Stores whether the expanded list is to be displayed and closes it when the option is cleared
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ChkBox_ExpandedList_CheckedChanged(sender As Object, e As EventArgs) Handles ChkBox_ExpandedList.CheckedChanged

        ' Ticking only records the choice in the shared flag.
        If ChkBox_ExpandedList.Checked Then
            ExpandedListEnabled = True
          
        Else

            ExpandedListEnabled = False
            ' Unticking also closes the "EXPANDED LIST" form for this parent. This requires the
            ' control to sit on a form whose Tag is set, because ParentForm.Tag.ToString is called
            ' directly.
            IfFormExistsClose(Me.ParentForm.Tag.ToString, "EXPANDED LIST")


        End If

    End Sub

    ''' <summary>
    ''' When either Cal_run or Veri_Run is set, this locks the page into a fixed set: the first
    ''' three sensors at 12-bit, with repeats, fast rate and block buttons turned off. Otherwise it
    ''' re-enables those and restores every enabled sensor, ticked and at 12-bit, with its cLifeNote
    ''' name.
    ''' </summary>
    Private Sub Cal_Veri_Setup()
        Dim s As Integer

        If Cal_run = True Or Veri_Run = True Then
            'Calibration and Verification Generic Settings
            Cal_Mode = 1
            GroupBoxRepeatSetup.Enabled = False
            ' Cal_Mode is a shared global, so other code sees cal mode as soon as this runs.
            GroupBoxfastRate.Enabled = False

            frmBlockSetup.btnAddBlock.Enabled = False
            frmBlockSetup.btnRemoveBlock.Enabled = False
            frmBlockSetup.btnNext.Enabled = False

            'Disable unwanted Sensors
            For s = 0 To cIDBlock.NoOfSensors - 1
                ' First every sensor the firmware reports is unticked, set to 12-bit and hidden.
                ' The loop below then brings back only indices 0 to 2.
                If cLifeNote.SensorEnabled(s) = True Then
                    SensorChkboxPtr.Item(s).Checked = False
                    SetResolution(s, 12)
                    SensorGroupboxPtr.Item(s).Visible = False
                    SensorGroupboxPtr.Item(s).Enabled = False
                End If
            Next


            'Enable Temp, Pressure and Accel to 12bit resolution. Acceleration Z,Y,Y are captured as absolute values for each axis
            s = 0
            ' Indices 0, 1 and 2 are ticked and locked at 12-bit, and their checkbox and buttons
            ' are disabled so the user cannot change them.
            While s <= 2
                SensorChkboxPtr.Item(s).Checked = True
                SensorChkboxPtr.Item(s).Enabled = False
                SensorRadBtn12Ptr.Item(s).Checked = True
                SensorRadBtn12Ptr.Item(s).Enabled = False
                SensorRadBtn10Ptr.Item(s).Enabled = False
                SensorRadBtn8Ptr.Item(s).Enabled = False

                ' enable only the pressure, temp and accel for cal/ veri mode
                SensorGroupboxPtr.Item(s).Text = G_SensorInfo(s).Name
                ' These titles come from G_SensorInfo rather than cLifeNote, so the prefix
                ' matching in the handlers follows the calibration names while this mode is on.
                SensorGroupboxPtr.Item(s).Visible = True
                SensorGroupboxPtr.Item(s).Enabled = True

                s += 1


            End While

            'Enable Accelerometer 
            If (cIDBlock.TagType = eTagType.G7 Or cIDBlock.TagType = eTagType.G7_pDST) AndAlso chkAirTest.Checked = False Then

                ' This extra step applies only to the two tag types above, with firmware 3.8 and
                ' no air test. Sensors from index 3 whose title contains "Gee" are shown, ticked
                ' and locked at 12-bit, and every other sensor from index 3 is hidden.
                If cIDBlock.FirmwareVersionNo = 3.8F Then

                    For s = 3 To SensorChkboxPtr.Count - 1
                        If SensorGroupboxPtr.Item(s).Text.Contains("Gee") Then
                            SensorChkboxPtr.Item(s).Checked = True
                            SensorChkboxPtr.Item(s).Enabled = False
                            SensorRadBtn12Ptr.Item(s).Checked = True
                            SensorRadBtn12Ptr.Item(s).Enabled = False
                            SensorRadBtn10Ptr.Item(s).Enabled = False
                            SensorRadBtn8Ptr.Item(s).Enabled = False
                            SensorGroupboxPtr.Item(s).Visible = True
                            SensorGroupboxPtr.Item(s).Enabled = True
                        Else
                            SensorGroupboxPtr.Item(s).Visible = False
                        End If
                    Next
                End If

            End If


            'Date Time
            Dim t1 As DateTime
            Dim t2 As DateTime

            ' start at 08:00
            t2 = New DateTime(2016, 8, 12, 8, 0, 0)

            ' The start is always the next day. Only the time of day is read from the time picker,
            ' so its date part does not affect the period.
            DTPickerStartDate.Value = Now.AddDays(1)

            t1 = Now
            DTPickerStartTime.Value = t1 - New TimeSpan(0, 0, t1.Second)
            ' This overwrites the seconds-trimmed value set just above, so the start time is
            ' 08:00.
            DTPickerStartTime.Value = t2
            DTPickerStartTime.CustomFormat = "HH':'mm"
            DTPickerStartTime.Format = DateTimePickerFormat.Custom

            ' end at 17:00
            t2 = New DateTime(2016, 8, 12, 17, 0, 0)


            ' The stop time is 17:00 on the same date as the start. The hh:mm values differ, so
            ' CheckPeriod leaves the period text blank.
            DTPickerStopTime.Value = t2
            DTPickerStopTime.CustomFormat = "HH':'mm"
            DTPickerStopTime.Format = DateTimePickerFormat.Custom
            DTPickerStopDate.Value = DTPickerStartDate.Value

            'Sample Rate
            DTPickerSampleRate.CustomFormat = "HH':'mm':'ss"
            DTPickerSampleRate.Format = DateTimePickerFormat.Custom
            ' Calibration and verification sample every 5 seconds. Clearing chkAirTest just after
            ' raises its handler, which resets Cal_Conditional and Cal_AirTest if it was ticked.
            DTPickerSampleRate.Value = New DateTime(2000, 1, 1, 0, 0, 5)

            ' to ensure there is no flag set to True
            chkAirTest.Checked = False


        Else
            'Disabled 
            Cal_Mode = 0
            ' The restore path re-enables block add and remove and the two locked groups. The
            ' sensor loop below then makes every firmware-reported sensor visible, ticked and
            ' 12-bit again.
            GroupBoxfastRate.Enabled = True
            GroupBoxRepeatSetup.Enabled = True
            frmBlockSetup.btnAddBlock.Enabled = True
            frmBlockSetup.btnRemoveBlock.Enabled = True
            'Reactivate all default Sensors
            For s = 0 To cIDBlock.NoOfSensors - 1
                ' Sensors not reported by the firmware stay as they are, so a sensor hidden in cal
                ' mode because it is absent stays hidden.
                If cLifeNote.SensorEnabled(s) = True Then
                    SensorChkboxPtr.Item(s).Checked = True
                    SetResolution(s, 12)
                    SensorChkboxPtr.Item(s).Enabled = True
                    SensorRadBtn12Ptr.Item(s).Enabled = True
                    SensorRadBtn10Ptr.Item(s).Enabled = True
                    SensorRadBtn8Ptr.Item(s).Enabled = True

                    SensorGroupboxPtr.Item(s).Text = cLifeNote.SensorName(s)
                    SensorGroupboxPtr.Item(s).Visible = True
                    SensorGroupboxPtr.Item(s).Enabled = True
                End If
            Next

        End If

    End Sub


    ''' <summary>
    ''' Cal mode is accepted only for firmware below 3.9. For newer firmware, ticking shows a
    ''' warning and the box is unticked again.
    ''' </summary>
    Private Sub chkCalibration_CheckedChanged(sender As Object, e As EventArgs) Handles chkCalibration.CheckedChanged
        If cIDBlock.FirmwareVersionNo < 3.9F Then

            If chkCalibration.Checked = True Then
                ' Unticking verification raises its handler, which exits early because calibration
                ' is now ticked. Calibration then sets the flags and calls Cal_Veri_Setup itself.
                ChkVerification.Checked = False
                chkAirTest.Checked = False
                chkAirTest.Enabled = True
                mdGlobals.Cal_run = True
                mdGlobals.Veri_Run = False
                mdGlobals.Cal_Mode = 1
                ' Accelerometer correction is turned off first so the Pressure/"Gee" coupling in
                ' AccelCorrection_Sensors cannot re-check sensors that cal mode hides.
                cDeploynote.AccelCorrection = False
                ' At this point Cal_run is True, so Cal_Veri_Setup takes its locking branch.
                Cal_Veri_Setup()
            Else
                mdGlobals.Cal_run = False
                mdGlobals.Cal_Mode = 0
                Cal_Veri_Setup()
                'disable Cal conditional
                chkAirTest.Enabled = False
                ' Unticking air test here raises its handler, which clears Cal_Conditional and
                ' Cal_AirTest.
                chkAirTest.Checked = False
            End If
        Else

            If chkCalibration.Checked = True Then
                MessageBox.Show("The connected Tag: " & cLifeNote.TagID & " firmware  (" & cIDBlock.FirmwareVersionNo & ") is not compatible with cal mode deployment", "Can not use Cal mode", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Unticking re-enters this handler with the firmware still 3.9 or above and the
                ' box unchecked, so nothing further happens.
                chkCalibration.Checked = False
            End If
        End If
    End Sub

    Private Sub chkAirTest_CheckedChanged(sender As Object, e As EventArgs) Handles chkAirTest.CheckedChanged

        Dim t1 As DateTime

        If chkAirTest.Checked = True Then

            ' The air test sets both shared flags before the schedule is rewritten below.
            Cal_Conditional = True
            Cal_AirTest = True

            ' start with air test times: today, lazy erase (in min) + 5 minutes, at least 30 minutes
            ' sampling rate: 1 s

            ' start
            DTPickerStartDate.Value = Now

            'start time is = current time + lazy erase
            If cRam.LazyEraseTime > 30 Then
                ' With a lazy erase time of 40, the start is now + 45 minutes. With 30 or less, it
                ' is now + 30 minutes, because the test is strictly greater than 30.
                t1 = Now.AddMinutes(cRam.LazyEraseTime)
                t1 = t1.AddMinutes(5)
            Else
                t1 = Now.AddMinutes(30)
            End If
            ' Setting the pickers one by one raises CheckPeriod in between, and that check may
            ' pull the stop date back. The assignments further down overwrite whatever it did.
            DTPickerStartTime.Value = t1
            ' The start date follows the start time, so a start pushed past midnight lands on the
            ' next day.
            DTPickerStartDate.Value = t1
            DTPickerStartTime.CustomFormat = "HH':'mm"
            DTPickerStartTime.Format = DateTimePickerFormat.Custom

            ' stop time: start time + 1 hour
            t1 = DTPickerStartTime.Value
            t1 = t1.AddHours(1)
            ' The air test runs for one hour, sampling every second.
            DTPickerStopTime.Value = t1

            DTPickerStopTime.CustomFormat = "HH':'mm"
            DTPickerStopTime.Format = DateTimePickerFormat.Custom

            ' the stop date follows the stop time in the same way
            DTPickerStopDate.Value = t1

            ' sampling rate: 1 s
            DTPickerSampleRate.CustomFormat = "HH':'mm':'ss"
            DTPickerSampleRate.Format = DateTimePickerFormat.Custom
            ' The air test samples every second. DTPickerSampleRate's handler accepts this value
            ' unchanged.
            DTPickerSampleRate.Value = New DateTime(2000, 1, 1, 0, 0, 1)


        Else
            ' set all to false
            Cal_Conditional = False
            ' Unticking clears only the two air-test flags and leaves the schedule as it is.
            Cal_AirTest = False

        End If

    End Sub

    ''' <summary>
    ''' Verification and calibration exclude each other. Ticking verification unticks calibration,
    ''' and the calibration handler runs first with Veri_Run still False, which restores the page.
    ''' The verification flags are then set and Cal_Veri_Setup runs last, locking the page again.
    ''' </summary>
    Private Sub ChkVerification_CheckedChanged(sender As Object, e As EventArgs) Handles ChkVerification.CheckedChanged
        ' calibration becomes verification mode

        If ChkVerification.Checked = True Then

            ' disable all deployment options
            Cal_Conditional = False
            ' The air test belongs to calibration only, so it is both unticked and disabled here.
            chkAirTest.Enabled = False
            chkAirTest.Checked = False
            chkCalibration.Checked = False

            mdGlobals.Cal_AirTest = False
            mdGlobals.Cal_run = False
            ' Cal_Veri_Setup checks Cal_run or Veri_Run, so setting Veri_Run is what sends it into
            ' the locking branch.
            mdGlobals.Veri_Run = True
            mdGlobals.Cal_Mode = 1

            Cal_Veri_Setup()
        Else
            ' Ticking calibration unticks verification; calibration then sets up its own mode.
            If chkCalibration.Checked Then Exit Sub

            ' reset to unticked options
            chkAirTest.Checked = False
            ' The calibration box is already unticked here, since the early exit above handles the
            ' ticked case. Veri_Run is cleared so that Cal_Veri_Setup restores the page.
            chkCalibration.Checked = False
            Cal_Conditional = False
            mdGlobals.Cal_AirTest = False
            mdGlobals.Cal_run = False
            mdGlobals.Veri_Run = False
            mdGlobals.Cal_Mode = 0

            Cal_Veri_Setup()


        End If


    End Sub

    ''' <summary>
    ''' Shows the current width of the tab control, then widens both the tab control and
    ''' frmBlockSetup by 10 pixels.
    ''' </summary>
    Private Sub TabUserControl_Click(sender As Object, e As EventArgs)
        MessageBox.Show(CStr(frmBlockSetup.BlocksTabControl.Width))

        With frmBlockSetup.BlocksTabControl
            .Width = .Width + 10
        End With

        With frmBlockSetup
            .Width += 10
        End With
    End Sub
End Class
