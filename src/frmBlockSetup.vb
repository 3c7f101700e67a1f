' Collects a deployment regime as up to ten blocks, one tab each, with every tab holding a
' TabUserControl that is edited into the matching DataBlocks entry. SubmitBlock runs UpdateTab,
' which checks the current tab's times, samples, sensors and resolutions and stores them. It then
' expands every block, with its repeats, into missionblocks, rejects overlaps, and rebuilds block
' pointers and total memory for MemCalcs and Membar to show. PVerify records whether the last
' submit passed; it gates tab switching and the Add and Next buttons, and Form_Lock clears it
' whenever blocks change. CurrentSet must always index both the selected tab and its DataBlocks
' entry.
Imports System.Math
Imports System.Windows.Forms

Public Class frmBlockSetup
    ''' <summary>
    ''' Earliest start and latest stop over all mission blocks, kept in the packed day +
    ''' minutes/10000 form and set by CheckMissionBlocks.
    ''' </summary>
    Dim early, late As Double
    ''' <summary>
    ''' Set at the end of UpdateTab from the tag's total bytes, less the time-series offset, the
    ''' minimum fast log size and MemoryUsed.
    ''' </summary>
    Private pFastSpace As Single
    ''' <summary>
    ''' The single bar that MemCalcs moves into the current tab's memory group box on each call;
    ''' Shadows hides any inherited member named p.
    ''' </summary>
    Private Shadows p As New MyProgressBar
    Private BlockData As New clsDeployNote.DeploymentBlock
    ''' <summary>
    ''' True only after the most recent SubmitBlock passed every check; the Selected handler and the
    ''' Next tooltip read it.
    ''' </summary>
    Public PVerify As Boolean
    ''' <summary>
    ''' Lets the Selected handler accept the one tab change made by btnAddBlock while the new block
    ''' is still unverified; that handler clears it.
    ''' </summary>
    Private NewBlock As Boolean

    Private FgenList As frmGenList = Nothing
    Private missionblocks As List(Of clsMissionBlock)

    Private Const MIN_FORM_WIDTH As Integer = 910
    Private Const GAP As Integer = 5
    ''' <summary>
    ''' Bytes of Size plus FastSize summed over all blocks, rebuilt from zero on each successful
    ''' pass of UpdateTab.
    ''' </summary>
    Dim pMemoryUsed As Integer
    ''' <summary>
    ''' Index of the block being edited, used as both the tab page index and the DataBlocks index.
    ''' </summary>
    Dim pCurrentSet As Integer

    Public Property MemoryUsed() As Integer
        Get
            Return pMemoryUsed
        End Get
        Set(ByVal value As Integer)
            pMemoryUsed = value
        End Set
    End Property

    Public Property CurrentSet() As Integer
        Get
            Return pCurrentSet
        End Get
        Set(ByVal value As Integer)
            pCurrentSet = value
        End Set
    End Property

    Sub New()
        InitializeComponent()

        Me.MdiParent = frmMDIMain
        ' With no connected tag and no tag-free setup mode, Close is called from the constructor,
        ' before the form is ever shown.
        If Not (cComms.TagConnected) And Not (cComms.NoTag_Setup) Then
            Close()
        End If


        ToolTipVerify.Hide(btnNext)

        Me.Text = "Deployment Regime Setup"

        Me.Tag = "BLOCKSETUP"

        BlocksTabControl.Height = 450
        ' Starts locked, so the first block must be submitted before another block can be added or
        ' Next used.
        Form_Lock()
    End Sub
    ''' <summary>
    ''' Replaces the designer tab with one tab holding a fresh TabUserControl and resets DataBlocks
    ''' to one entry, then sizes and lays out the form around it.
    ''' </summary>
    Private Sub frmBlockSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Create the first page
        Dim tb As New TabUserControl
        ' Bounds are upper indices: DataSet(0) gives one block and Integer(7) gives eight
        ' resolution slots, indices 0 to 7.
        DataBlocks = New DataSet(0) {}
        DataBlocks(0).Resolution = New Integer(7) {}

        BlocksTabControl.TabPages.Remove(BlocksTabControl.SelectedTab)
        ' Add(0) creates a page whose text is "0"; the next lines fill it and rename it "Block 1".
        BlocksTabControl.TabPages.Add(0)
        BlocksTabControl.TabPages(0).Controls.Add(tb)
        BlocksTabControl.TabPages(0).Text = "Block 1"


        ' The tab control reaches the sensor group box when five or more sensors are active,
        ' otherwise the memory usage box, with a 60-pixel margin.
        If tb.Active_Sensors >= 5 Then
            BlocksTabControl.Width = tb.GroupBoxSensors.Right + 60
        Else
            BlocksTabControl.Width = tb.GroupBoxMemUsage.Right + 60
        End If

        Me.ClientSize = New Size(BlocksTabControl.Width + (5 * BlocksTabControl.Left), Me.ClientSize.Height)


        ' CurrentSet is 0 here, so this draws the memory figures on the single new tab.
        MemCalcs(MemoryUsed)


        TabPage1.Height = 350
        BlocksTabControl.Height = 390

        ' Buttons are laid out along one row from the right: Cancel, Next, Submit, Back; Add and
        ' Remove start at the tab control's left edge.
        btnCancel.Top = BlocksTabControl.Height + 100
        btnCancel.Left = BlocksTabControl.Right - btnCancel.Width - 20
        btnNext.Top = btnCancel.Top
        btnNext.Left = btnCancel.Left - btnNext.Width - 20
        btnSubmitBlock.Top = btnCancel.Top
        btnSubmitBlock.Left = btnNext.Left - btnSubmitBlock.Width - 5

        btnBack.Top = btnCancel.Top
        btnBack.Left = btnSubmitBlock.Left - btnBack.Width - 5

        btnAddBlock.Top = btnCancel.Top
        btnAddBlock.Left = BlocksTabControl.Left
        btnRemoveBlock.Top = btnCancel.Top
        btnRemoveBlock.Left = btnAddBlock.Right + 5

        Panel2.Left = 10
        lblDeploymentProgress.Left = Panel2.Left

        Me.Height = 570 'Changed from 700 as we had the problem in issue #371
        ' Centres the form horizontally in the MDI parent's client area; VisibleChanged repeats
        ' this placement.
        Me.Left = (frmMDIMain.ClientRectangle.Width - Me.Width) / 2
        Me.Top = 86
    End Sub  'frmBlockSetup_Load

    Private Sub frmBlockSetup_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated

        ' Resets the three progress labels to white on blue each time the form gains focus.
        lblProgress3.BackColor = Color.DodgerBlue
        lblProgress3.ForeColor = Color.White
        lblProgress1.BackColor = Color.DodgerBlue
        lblProgress1.ForeColor = Color.White
        lblProgress2.BackColor = Color.DodgerBlue
        lblProgress2.ForeColor = Color.White
    End Sub

    Private Sub frmBlockSetup_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        MemCalcs(MemoryUsed)
    End Sub

    Private Sub frmBlockSetup_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Runs on every close, including the one from btnCancel, which calls CancelDeployment
        ' itself first; hiding the form through Next or Back does not raise this event.
        CancelDeployment(Me.Tag)
    End Sub

    Private Sub BlocksTabControl_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles BlocksTabControl.Selected

        'Reset to last page if not verified - ASK WHOLE PAGE TO REVERT to last page if not verified
        If PVerify = False And NewBlock = False Then

            BlocksTabControl.SelectedIndex = CurrentSet
            Exit Sub
        End If

        ' Cleared here so that only the selection made by btnAddBlock skips the verification
        ' check.
        NewBlock = False
        'Record new page pointer
        CurrentSet = BlocksTabControl.SelectedIndex

        'display memory free
        MemCalcs(MemoryUsed)

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Sets the first tab's expanded-list flag back to True before the deployment is cancelled
        ' and the form closed.
        CType(BlocksTabControl.TabPages(0).Controls.Item(0), TabUserControl).ExpandedListEnabled = True
        'Tidy up on the way out
        CancelDeployment(Me.Tag)
        Me.Close()

    End Sub

    Private Sub btnSubmitBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmitBlock.Click

        Call SubmitBlock()
    End Sub

    Private Sub btnAddBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddBlock.Click

        Dim ptab As TabUserControl
        Dim tb As TabUserControl

        ' The last tab is read before the new one is added, so its stop date and time can seed the
        ' new block's defaults.
        ptab = CType(BlocksTabControl.TabPages(BlocksTabControl.TabPages.Count - 1).Controls.Item(0), TabUserControl)


        ' Ten tabs is the block limit; at that count nothing changes.
        If BlocksTabControl.TabPages.Count = 10 Then
            MsgBox("Maximum number of blocks reached")
            Exit Sub
        End If

        ' The new block is unverified, so Add and Next stay locked until it is verified.
        NewBlock = True
        ' PVerify becomes False here, but NewBlock lets the selection of the new tab at the end go
        ' through.
        Form_Lock()

        ' DataBlocks grows by one; the new last index becomes CurrentSet, and its Resolution array
        ' is given eight slots like the first block's.
        ReDim Preserve DataBlocks(UBound(DataBlocks) + 1)
        CurrentSet = UBound(DataBlocks)
        ReDim DataBlocks(CurrentSet).Resolution(7)

        BlocksTabControl.TabPages.Add("Block " & BlocksTabControl.TabPages.Count + 1)
        BlocksTabControl.TabPages(BlocksTabControl.TabPages.Count - 1).Controls.Add(New TabUserControl)
        tb = CType(BlocksTabControl.TabPages(BlocksTabControl.TabPages.Count - 1).Controls.Item(0), TabUserControl)

        'Provide default start and stop times
        tb.DTPickerStartDate.Value = ptab.DTPickerStopDate.Value
        tb.DTPickerStopDate.Value = tb.DTPickerStartDate.Value
        ' Example: the previous block stops 14:30, so the new block starts 14:31 and stops 14:32
        ' on the same date as that stop.
        tb.DTPickerStartTime.Value = ptab.DTPickerStopTime.Value.AddMinutes(1)
        tb.DTPickerStopTime.Value = tb.DTPickerStartTime.Value.AddMinutes(1)

        ' Selecting the new tab raises Selected, which, with NewBlock set, records it as
        ' CurrentSet and redraws memory use on it.
        BlocksTabControl.SelectedTab = BlocksTabControl.TabPages(BlocksTabControl.TabPages.Count - 1)

    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click

        ' Closes any open expanded list, then hides this form rather than closing it, so
        ' FormClosing and its CancelDeployment do not run.
        IfFormExistsClose(Me.Tag.ToString, "EXPANDED LIST")

        Me.Visible = False
        Dim newform As New frmdeploy
        newform.Show()


    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        'Back to previous selection screen

        Me.Visible = False
        ' Hides this form and shows the mission parameters form again; this form keeps its blocks.
        frmMissionParameters.Show()

    End Sub

    ''' <summary>
    ''' Deletes the block at CurrentSet from both DataBlocks and the tabs, renumbers the tabs,
    ''' selects the last one and resubmits it, so pointers, memory and verification reflect the
    ''' remaining blocks.
    ''' </summary>
    Private Sub btnRemoveBlock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveBlock.Click

        Dim X As Integer
        ' With only one block (upper bound 0) nothing is removed.
        If UBound(DataBlocks) = 0 Then Exit Sub
        'first remove selected tab and data structure

        Dim tb As TabUserControl
        tb = CType(BlocksTabControl.TabPages(CurrentSet).Controls.Item(0), TabUserControl)


        ' Shifts later entries down one place; e.g. with blocks 0 to 3 and block 1 removed, 2
        ' moves to 1 and 3 to 2, then the array is cut to 0 to 2.
        For X = CurrentSet To UBound(DataBlocks) - 1
            DataBlocks(X) = DataBlocks(X + 1)
        Next
        ReDim Preserve DataBlocks(UBound(DataBlocks) - 1)
        BlocksTabControl.TabPages.RemoveAt(CurrentSet)

        ' CurrentSet is set to the last tab before it is selected, so an unverified snap-back in
        ' the Selected handler lands on the same tab.
        CurrentSet = BlocksTabControl.TabPages.Count - 1
        BlocksTabControl.SelectedIndex = BlocksTabControl.TabPages.Count - 1

        'now fix all the tab names
        For X = 0 To UBound(DataBlocks)
            BlocksTabControl.TabPages.Item(X).Text = "Block " & (X + 1).ToString
        Next

        ' Runs UpdateTab on the last block, which also rebuilds mission blocks, pointers and
        ' memory totals for every remaining block.
        Call SubmitBlock()

    End Sub

    Private Sub btnNext_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If PVerify = True Then ToolTipVerify.Active = False
    End Sub 'btnNext_MouseHover

    ''' <summary>
    ''' Does the reverse of UpdateTab: loads DataBlocks(NewCurrentSet) back into the controls of its
    ''' tab and redraws memory use.
    ''' </summary>
    Public Sub UpdateSetupForm(ByVal NewCurrentSet As Integer)

        Dim I As Integer
        Dim tmpDate As Date
        Dim myTime As New DateTime(2000, 1, 1, 0, 0, 0)
        Dim pTab As TabUserControl

        CurrentSet = NewCurrentSet

        pTab = CType(BlocksTabControl.TabPages(CurrentSet).Controls.Item(0), TabUserControl)

        ' Date is G_DatumDate plus StopDOC days plus StopTime minutes; e.g. StopDOC 10 and
        ' StopTime 90 gives the datum date plus 10 days at 01:30.
        tmpDate = G_DatumDate.AddDays(DataBlocks(CurrentSet).StopDOC)
        tmpDate = tmpDate.AddMinutes(DataBlocks(CurrentSet).StopTime)
        pTab.DTPickerStopDate.Value = tmpDate
        ' The time picker gets the same full DateTime; UpdateTab reads only its hour and minute.
        pTab.DTPickerStopTime.Value = pTab.DTPickerStopDate.Value

        tmpDate = G_DatumDate.AddDays(DataBlocks(CurrentSet).StartDOC)
        tmpDate = tmpDate.AddMinutes(DataBlocks(CurrentSet).StartTime)
        pTab.DTPickerStartDate.Value = tmpDate
        pTab.DTPickerStartTime.Value = pTab.DTPickerStartDate.Value

        ' Rate seconds are added to a fixed midnight so the picker shows them as a time of day;
        ' e.g. Rate 90 shows 00:01:30.
        myTime = myTime.AddSeconds(DataBlocks(CurrentSet).Rate)
        pTab.DTPickerSampleRate.Value = myTime

        Dim SensorBit As Double

        'Set sensor states and resolution for this set
        For I = 0 To pTab.SensorChkboxPtr.Count - 1
            SensorBit = Math.Pow(2, I)
            If DataBlocks(CurrentSet).Sensors And SensorBit Then
                pTab.SensorChkboxPtr.Item(I).Checked = True
                ' Only 12, 10 and 8 select a radio button; any other stored resolution leaves the
                ' radios as they were.
                Select Case DataBlocks(CurrentSet).Resolution(I)
                    Case 12
                        pTab.SensorRadBtn12Ptr.Item(I).Checked = True

                    Case 10
                        pTab.SensorRadBtn10Ptr.Item(I).Checked = True

                    Case 8
                        pTab.SensorRadBtn8Ptr.Item(I).Checked = True

                End Select
            Else
                pTab.SensorChkboxPtr.Item(I).Checked = False
            End If
        Next

        ' DiveLog is checked first; the Unconditional radio is then set from the value 16 in
        ' Flags, which UpdateTab sets when that radio is checked.
        pTab.RadDiveLog.Checked = True

        If DataBlocks(CurrentSet).Flags And 16 Then
            pTab.RadUnConditional.Checked = True
        Else
            pTab.RadUnConditional.Checked = False
        End If

        'Sort out complexink . edges - (expanded list
        If DataBlocks(CurrentSet).Frate = 0 Then
            pTab.ComboFastRate.SelectedIndex = 0
        Else
            For I = 0 To pTab.ComboFastRate.Items.Count - 1
                If pTab.FastRate_Value(I) = DataBlocks(CurrentSet).Frate Then
                    pTab.ComboFastRate.SelectedIndex = I
                    Exit For
                End If
            Next
        End If

        ' The period box is filled only when start and stop minutes match, as whole days; e.g.
        ' StartDOC 10 and StopDOC 13 at the same minute gives 3.
        If DataBlocks(CurrentSet).StartTime = DataBlocks(CurrentSet).StopTime Then pTab.txtPeriod.Text = DataBlocks(CurrentSet).StopDOC - DataBlocks(CurrentSet).StartDOC
        pTab.txtRepeatCount.Text = DataBlocks(CurrentSet).RptCount
        pTab.txtRepeatRate.Text = DataBlocks(CurrentSet).RptRate

        'Show memory and capacity
        MemCalcs(MemoryUsed)


    End Sub 'UpdateSetupForm

    ''' <summary>
    ''' Called whenever the block set or its resolutions change; only a successful SubmitBlock
    ''' enables Add and Next again.
    ''' </summary>
    Public Sub Form_Lock()

        'Allow add new/delete block only after form has been verified

        btnAddBlock.Enabled = False
        btnNext.Enabled = False
        PVerify = False
    End Sub

    ''' <summary>
    ''' Returns True when the active sensors on tab BlockNo have differing resolutions. It then sets
    ''' every active sensor to the lowest maximum resolution among them and locks the form;
    ''' otherwise it returns False and changes nothing.
    ''' </summary>
    Private Function ResolutionCheck(ByVal BlockNo As Integer) As Boolean
        Dim Sensor As Integer
        Dim Sensor1 As Integer
        Dim Variation As Boolean
        Dim NewResolution As Integer
        Dim pTab As TabUserControl
        pTab = CType(BlocksTabControl.TabPages(BlockNo).Controls.Item(0), TabUserControl)

        'Check variation - no variation is OK
        For Sensor = 0 To cIDBlock.NoOfSensors - 1
            If pTab.SensorState(Sensor) Then Exit For
        Next

        Variation = False
        For Sensor1 = Sensor + 1 To cIDBlock.NoOfSensors - 1
            ' Each later active sensor is compared with the first one; e.g. sensor 0 at 12 bit and
            ' sensor 2 at 10 bit sets Variation.
            If Not pTab.Resolution(Sensor) = pTab.Resolution(Sensor1) And pTab.SensorState(Sensor1) Then
                Variation = True
                Exit For
            End If
        Next
        'Change to a lower resolution if variation
        If Variation Then
            ' Starts at 12 and falls to the smallest SensorMaxResolution of any active sensor;
            ' e.g. maximums of 12 and 10 give 10, whatever is currently selected.
            NewResolution = 12
            For Sensor1 = 0 To cIDBlock.NoOfSensors - 1
                If pTab.SensorState(Sensor1) Then If cLifeNote.SensorMaxResolution(Sensor1) <= NewResolution Then NewResolution = cLifeNote.SensorMaxResolution(Sensor1)
            Next
            MsgBox("Different resolutions are not permitted when Fast Logging or Accelerometer correction is enabled." & ControlChars.NewLine & "All resolutions will be set to " & NewResolution & " bit")

            'Set all Sensors to no larger than the most restricted resolution function permits
            For Sensor1 = 0 To cIDBlock.NoOfSensors - 1
                If pTab.SensorState(Sensor1) Then pTab.SetResolution(Sensor1, NewResolution)
            Next Sensor1
            ' The tab has been changed, so the caller treats this as a failed submit and the user
            ' must submit again.
            Form_Lock()
            ResolutionCheck = True
        Else : ResolutionCheck = False
        End If

    End Function

    ''' <summary>
    ''' Rebuilds missionblocks from every DataBlocks entry. A block with a nonzero repeat rate
    ''' yields RptCount entries, each shifted by RptRate minutes from the last; BlockNumber is the
    ''' 1-based source block index.
    ''' </summary>
    Public Sub CreateMissionBlocks()

        Dim I As Integer
        Dim m As clsMissionBlock
        missionblocks = New List(Of clsMissionBlock) 'Start again

        For I = 0 To UBound(DataBlocks)

            Dim Rep As Integer
            Dim GBlock As DataSet
            If DataBlocks(I).RptRate = 0 Then
                Rep = 0
            Else
                ' Rep counts copies after the first; e.g. RptCount 3 gives Rep 2 and three mission
                ' blocks.
                Rep = DataBlocks(I).RptCount - 1
            End If

            'First unreplicated iteration
            GBlock = DataBlocks(I)
            'Additional iterations is RepCount > 0
            Do
                m = New clsMissionBlock
                m.StartTime = GBlock.StartTime
                m.StartDOC = GBlock.StartDOC
                m.StopTime = GBlock.StopTime
                m.StopDOC = GBlock.StopDOC
                m.StartDate = GBlock.StartDate
                m.StopDate = GBlock.StopDate
                m.Frate = GBlock.Frate
                m.Sensors = GBlock.Sensors
                m.Colour = GBlock.Colour
                m.RptCount = GBlock.RptCount
                m.BlockNumber = I + 1

                missionblocks.Add(m)
                If Rep = 0 Then Exit Do
                Rep -= 1
                'Increment dates and times
                GBlock.StartTime = GBlock.StartTime + GBlock.RptRate
                If GBlock.StartTime >= 1440 Then
                    GBlock.StartDOC = (GBlock.StartDOC + Int(GBlock.StartTime / 1440))
                    GBlock.StartTime = GBlock.StartTime Mod 1440
                End If

                GBlock.StopTime = GBlock.StopTime + GBlock.RptRate
                If GBlock.StopTime >= 1440 Then
                    GBlock.StopDOC = (GBlock.StopDOC + Int(GBlock.StopTime / 1440))
                    GBlock.StopTime = GBlock.StopTime Mod 1440
                End If
                ' Repacks day and minutes into one number; e.g. day 3 at 80 minutes gives 3.008.
                GBlock.StartDate = GBlock.StartDOC + (GBlock.StartTime / 10000)
                GBlock.StopDate = GBlock.StopDOC + (GBlock.StopTime / 10000)


            Loop
        Next
    End Sub


    ''' <summary>
    ''' Fills the expanded-list window with one row per mission block, reusing FgenList when that
    ''' window already exists, then places this form to its right.
    ''' </summary>
    Private Sub ShowMissionBlocks()
        Dim tmpDate As Date
        Dim TmpStartTime As Date          'Had to use 2 vars as lvWindow column 
        Dim TmpStopTime As Date          'displayed the wrong time.

        Dim I As Integer
        Dim HeaderList(8) As String

        'Dump existing frmFgenlist
        If FormExists("EXPANDED LIST") Then
            ' An open list is emptied and hidden while its rows are rebuilt, then shown again at
            ' the end.
            FgenList.lvWindow.Clear()
            FgenList.Visible = False

        Else
            FgenList = New frmGenList
            FgenList.Tag = "EXPANDED LIST"
        End If
        With FgenList

            'Initialise lvWindow display
            .lvWindow.View = View.Details
            .lvWindow.GridLines = True
            .lvWindow.FullRowSelect = True
            .lvWindow.HideSelection = False
            .lvWindow.MultiSelect = False

            'Set up alias string titles
            HeaderList(0) = "Block"
            HeaderList(1) = "Start Date"
            HeaderList(2) = "Start Time"
            HeaderList(3) = "Stop Date"
            HeaderList(4) = "Stop Time"
            HeaderList(5) = "Sensors"
            HeaderList(6) = "Block type"
            HeaderList(7) = "Fast Log Type"
            HeaderList(8) = "Set Up Block"


            .headers(HeaderList)
            FgenList.Text = "Expanded List of Deployment Blocks"

        End With

        With FgenList

            Dim blocklist(8) As String


            For I = 0 To missionblocks.Count - 1

                tmpDate = DateTime.FromOADate(0)
                Dim TmpStopDate As Date = DateTime.FromOADate(0)

                TmpStartTime = DateTime.FromOADate(0)
                TmpStopTime = DateTime.FromOADate(0)

                ' Dates come from whole days after G_DatumDate; times come from minutes as a day
                ' fraction, e.g. 810 minutes is 0.5625, which shows as 13:30:00.
                tmpDate = DateAdd("d", missionblocks(I).StartDOC, G_DatumDate)
                TmpStopDate = DateAdd("d", missionblocks(I).StopDOC, G_DatumDate)
                TmpStartTime = DateTime.FromOADate(missionblocks(I).StartTime / 1440)
                TmpStopTime = DateTime.FromOADate(missionblocks(I).StopTime / 1440)

                blocklist(0) = (I + 1).ToString
                blocklist(1) = tmpDate.ToString("dd/MM/yyyy")
                blocklist(2) = TmpStartTime.ToString("HH:mm:ss")
                blocklist(3) = TmpStopDate.ToString("dd/MM/yyyy")
                blocklist(4) = TmpStopTime.ToString("HH:mm:ss")

                blocklist(5) = ""
                For j As Integer = 0 To cIDBlock.NoOfSensors - 1
                    ' Builds the initials of each active sensor followed by a comma; the next line
                    ' drops the final comma.
                    If (missionblocks(I).Sensors And (Math.Pow(2, j))) Then blocklist(5) += cLifeNote.SensorInitial(j) & ","
                Next j
                blocklist(5) = Strings.Left(blocklist(5), blocklist(5).Length - 1)

                ' Any nonzero RptCount counts as True, so the row reads Repeating.
                If missionblocks(I).RptCount Then
                    blocklist(6) = "Repeating "
                Else : blocklist(6) = "Normal"
                End If

                If missionblocks(I).Frate > 0 Then

                    ' The fast log type is read from the live radio on the source block's tab,
                    ' found through BlockNumber - 1, not from stored Flags.
                    If CType(BlocksTabControl.TabPages(missionblocks(I).BlockNumber - 1).Controls(0), TabUserControl).RadUnConditional.Checked Then
                        blocklist(7) = "Un-conditional"
                    Else
                        blocklist(7) = "Dive Log"
                    End If
                Else
                    blocklist(7) = "No Fast Data"
                End If

                blocklist(8) = CStr(missionblocks(I).BlockNumber)


                FgenList.AddLine(blocklist)
                ' FlagError is set by CheckMissionBlocks on both blocks of a conflicting pair, so
                ' both rows turn red.
                If missionblocks(I).FlagError Then
                    FgenList.SetItemColour(-(I + 1), Color.Red)
                End If
            Next

            .SizeForm(620, 300)
            .Visible = True

            .Top = 10
            .Left = 0
            ' After the list is sized and placed at the top left, this form is moved to sit just
            ' right of it.
            .AutoFit() 'shows required regions
            Me.Top = .Top
            Me.Left = .Right

        End With 'FgenList


    End Sub
    ''' <summary>
    ''' Shows Mem bytes as MB and as a percent of time-series memory on the current tab. Use below
    ''' half a percent shows as "&lt;" that half-percent figure, e.g. with 4194304 bytes of
    ''' time-series memory, 10000 bytes shows "&lt;0.02 MB (0.5%)".
    ''' </summary>
    Public Sub MemCalcs(ByVal Mem As Integer)
        Dim MemCurUsed As Single
        Dim MemPercentUsed As Single
        Dim HalfPercentMem As Integer
        Dim myTabPage As TabUserControl


        myTabPage = CType(BlocksTabControl.TabPages(CurrentSet).Controls.Item(0), TabUserControl)
        'Add new progressbar
        myTabPage.GroupBoxMemUsage.Controls.Add(p)

        p.BackColor = Color.White
        p.Style = ProgressBarStyle.Continuous
        p.Name = "memory Usage"
        p.Top = myTabPage.lblMemused.Top + 20
        p.Maximum = 100
        p.Minimum = 0
        p.Step = 0
        p.Width = 250
        p.Left = 18
        p.BringToFront()

        ' Shows time-series memory in MB, with the tag's total bytes in MB in brackets.
        myTabPage.LblAvailMemVal.Text = (cIDBlock.TimeSeriesMemorySize / 1048576).ToString("#0.#0MB") & " (" & (cIDBlock.TotalTagBytes / 1048576).ToString("##MB Tag)")

        myTabPage.lblMemusedVal.ForeColor = Color.Blue

        'Display amount of memory used in bytes
        HalfPercentMem = cIDBlock.TimeSeriesMemorySize / 200 '0.5%
        MemCurUsed = Mem / 1048576
        MemPercentUsed = Mem / cIDBlock.TimeSeriesMemorySize * 100

        If Mem < HalfPercentMem Then
            ' Below 0.005 MB, three decimals are used so the figure does not print as 0.00.
            If HalfPercentMem / 1048576 < 0.005 Then
                myTabPage.lblMemusedVal.Text = "<" & (HalfPercentMem / (1048576)).ToString("0.##0 MB") & " (0.5%)"
            Else
                myTabPage.lblMemusedVal.Text = "<" & (HalfPercentMem / (1048576)).ToString("0.#0 MB") & " (0.5%)"
            End If
            MemPercentUsed = 0.5
            p.Value = MemPercentUsed
        Else
            If MemPercentUsed > 100 Then
                ' Over 100 percent the used figure turns red; Membar colours the bar to match.
                myTabPage.lblMemusedVal.ForeColor = Color.Red
            End If

            myTabPage.lblMemusedVal.Text = MemCurUsed.ToString("0.#0MB (") & MemPercentUsed.ToString("0.#0") & "%)"
        End If

        Membar(MemPercentUsed)

    End Sub 'MemCalcs

    ''' <summary>
    ''' Colours the bar green up to 75 percent, orange above 75 and red above 100; over 100 the
    ''' value is held at 100 to stay within the bar's Maximum. E.g. 82.5 is orange.
    ''' </summary>
    Private Sub Membar(ByVal x As Single)
        Dim Percen As Single

        Percen = x
        If Percen > 100 Then
            p.ForeColor = Color.Red
            x = 100
        ElseIf Percen <= 75 Then
            p.ForeColor = Color.Green
        ElseIf Percen > 75 Then
            p.ForeColor = Color.Orange
        End If
        p.Value = x

    End Sub 'Membar

    ''' <summary>
    ''' Tests every pair of mission blocks and, at the first overlap that is fast on both or shares
    ''' a sensor, flags the pair, clears PVerify and returns True. Otherwise it stores the
    ''' deployment's earliest start and latest stop and returns False.
    ''' </summary>
    Private Function CheckMissionBlocks() As Boolean
        Dim I As Integer
        Dim j As Integer
        Dim aDate As Date
        For I = 0 To missionblocks.Count - 1
            For j = I + 1 To missionblocks.Count - 1
                ' Packed values order by day, then minute. Touching ends count as overlap: a block
                ' stopping at 5.12 and another starting at 5.12 overlap.
                If (missionblocks(I).StopDate >= missionblocks(j).StartDate And missionblocks(I).StartDate <= missionblocks(j).StopDate) Then
                    If (missionblocks(I).Frate <> 0 And missionblocks(j).Frate <> 0) Then
                        MsgBox("Two blocks overlap and both are fast enabled, this is not allowed (Blocks " & I + 1 & " and " & j + 1 & ")")
                        missionblocks(I).FlagError = True : missionblocks(j).FlagError = True
                        PVerify = False
                        Return True
                    End If
                    ' Sensor masks that share a bit conflict; e.g. 5 and 4 share bit 4, while 5
                    ' and 2 share none.
                    If (missionblocks(I).Sensors And missionblocks(j).Sensors) <> 0 Then
                        MsgBox("Two blocks overlap and have a common sensor enabled, this is not allowed (Blocks " & I + 1 & " and " & j + 1 & ")")

                        missionblocks(I).FlagError = True : missionblocks(j).FlagError = True
                        'Force verify again
                        PVerify = False
                        Return True
                    End If
                End If
            Next
        Next

        ' missionblocks holds at least one entry, since CreateMissionBlocks adds at least one per
        ' DataBlocks entry and DataBlocks always has one.
        early = missionblocks(0).StartDate : late = missionblocks(0).StopDate
        For I = 0 To missionblocks.Count - 1
            early = IIf(missionblocks(I).StartDate < early, missionblocks(I).StartDate, early)
            late = IIf(missionblocks(I).StopDate > late, missionblocks(I).StopDate, late)
        Next

        'Sort out the complex ink . edges - for the expanded list 
        'This is a potential source of bugs as it breaks the rule about not using mdGlobals DataBlocks
        aDate = DateAdd(DateInterval.Day, Int(early), G_DatumDate)
        ' Unpacks the fraction back to minutes; e.g. 5.063 gives day 5 and 630 minutes, so 10:30
        ' on the fifth day after the datum.
        aDate = DateAdd(DateInterval.Minute, CInt((early Mod 1) * 10000), aDate)
        cDeploynote.DeploymentStart = aDate
        aDate = DateAdd(DateInterval.Day, Int(late), G_DatumDate)
        aDate = DateAdd(DateInterval.Minute, CInt((late Mod 1) * 10000), aDate)
        cDeploynote.DeploymentEnd = aDate

        RegimeStart = cDeploynote.DeploymentStart

        Return False
    End Function

    ''' <summary>
    ''' Runs UpdateTab on the tab at CurrentSet; a failure locks Add and Next and clears PVerify,
    ''' and a pass unlocks them and sets it.
    ''' </summary>
    Private Sub SubmitBlock()
        'sort out the DataBlocks structure and create records for each individual mission block

        ' after the UpdateTab subroutine, the missionblocks Collection (list type object)
        ' should be populated with individual mission blocks 

        If UpdateTab(CurrentSet) Then
            btnAddBlock.Enabled = False
            btnNext.Enabled = False
            PVerify = False
        Else
            btnAddBlock.Enabled = True
            btnNext.Enabled = True
            PVerify = True
        End If
    End Sub
    'returns true if has to repeat UpDateTab
    Public Function UpdateTab(ByVal ptr As Integer) As Boolean ' ptr takes value of Setpoint (selected tab) from calling sub
        Dim pResol As Byte
        Dim Stot As Integer

        Dim pTab As TabUserControl  'pointer to tab

        Dim I As Integer
        Dim FastRateIndex As Integer

        'attach tab and block structure
        pTab = CType(BlocksTabControl.TabPages(ptr).Controls.Item(0), TabUserControl)
        With DataBlocks(ptr)     ' current block
            'if the mission start date is in the past then abort...edited to only do the start date not the mission stop date
            If pTab.DTPickerStartDate.Value.Date < Now.Date Then
                MsgBox("The selected start date has already past, please select a new start date", MsgBoxStyle.Exclamation)
                Call Normal()
                Return True
                'if the mission start date is today
            ElseIf pTab.DTPickerStartDate.Value.Date = Now.Date Then
                '  then check that the start time is in the future
                If pTab.DTPickerStartTime.Value.TimeOfDay <= Now.TimeOfDay Then
                    MsgBox("Start time can not be in the past,  please correct")
                    Call Normal()
                    Return True
                End If
            End If
            ' Assign times to structure element
            .StartTime = pTab.DTPickerStartTime.Value.Hour * 60 + pTab.DTPickerStartTime.Value.Minute
            .StopTime = pTab.DTPickerStopTime.Value.Hour * 60 + pTab.DTPickerStopTime.Value.Minute
            ' Whole-day counts from G_DatumDate, found with DateDiff.
            .StartDOC = DateDiff("d", G_DatumDate, pTab.DTPickerStartDate.Value)
            .StopDOC = DateDiff("d", G_DatumDate, pTab.DTPickerStopDate.Value)

            'copy pData.BlockPeriod  Days to minutes
            .BlockPeriod = (((.StopDOC - .StartDOC) * 1440) + (.StopTime - .StartTime))
            ' Minutes stay under 1440, so minutes/10000 stays below 0.144 and never reaches the
            ' day part, keeping comparisons in day-then-minute order.
            .StartDate = .StartDOC + (.StartTime / 10000)
            .StopDate = .StopDOC + (.StopTime / 10000)

            'Added Check - no back to back blocks - Id 120
            If .StartDate >= .StopDate Then
                MsgBox("Start time is equal to or later than Stop time,  please correct")
                Call Normal()
                Return True
            End If

            ' Sample interval in seconds; e.g. 00:01:30 gives 90.
            .Rate = (pTab.DTPickerSampleRate.Value.Hour * 3600) + (pTab.DTPickerSampleRate.Value.Minute * 60) + (pTab.DTPickerSampleRate.Value.Second)

            FastRateIndex = pTab.ComboFastRate.SelectedIndex
            ' With no fast rate selected, the block keeps its earlier Frate.
            If FastRateIndex <> -1 Then
                .Frate = pTab.FastRate_Value(FastRateIndex)
            End If
            ' E.g. 1380 minutes at Rate 90 gives 82800 / 90 = 920 samples; Int drops any part
            ' sample.
            .Samples = Int((.BlockPeriod * 60) / .Rate)

            If .Samples < SAMPLES_PER_PACKET Then
                MsgBox("Minimum number of samples per Block must 4" & ControlChars.NewLine & "Please increase your deployment length or reduce your sample rate")
                Call Normal()
                Return True
            End If

            ' Only whole packets are counted, so samples past the last full packet add nothing to
            ' Size.
            .packets = Int(.Samples / SAMPLES_PER_PACKET)
            .Size = 0
            .Sensors = 0
            Stot = 0
            .ActiveSensors = 0

            For I = 0 To cIDBlock.NoOfSensors - 1
                If pTab.SensorState(I) Then
                    .Sensors = .Sensors Or Math.Pow(2, I)
                    Stot += 1
                    .ActiveSensors += 1
                    .Resolution(I) = pTab.Resolution(I)

                    ' Each active sensor adds packets × SAMPLES_PER_PACKET samples at its
                    ' resolution in bits, divided by 8 for bytes; a 12-bit sensor adds 1.5 bytes
                    ' per counted sample.
                    .Size = .Size + (.packets * SAMPLES_PER_PACKET * .Resolution(I)) / 8

                Else : .Sensors = .Sensors And Not (Math.Pow(2, I))
                    ' Inactive sensors get resolution 0; the fast size loop below relies on this
                    ' to find the first active sensor's resolution.
                    .Resolution(I) = 0
                End If
            Next
            HourGlass()

            ' A zero or blank in either field clears both, so a repeat always needs both a count
            ' and a rate.
            If Val(pTab.txtRepeatCount.Text) = 0 Or Val(pTab.txtRepeatRate.Text) = 0 Then pTab.txtRepeatRate.Text = "0" : pTab.txtRepeatCount.Text = "0"

            .RptCount = Val(pTab.txtRepeatCount.Text)
            .RptRate = Val(pTab.txtRepeatRate.Text)

            ' Size then covers every repeat; e.g. RptCount 3 triples it.
            If .RptCount Then .Size = .Size * .RptCount

            If .Sensors = 0 Then
                MsgBox("No sensors activated for this block, please correct")
                Call Normal()
                Return True
            End If


            ' Resolutions are evened out only when the block fast logs or acceleration correction
            ' is on; a change means the user has to submit again.
            If .Frate <> 0 Or cDeploynote.AccelCorrection Then
                If ResolutionCheck(ptr) Then
                    Call Normal()
                    Return True
                End If
            End If

            ' Mission blocks are rebuilt from all DataBlocks entries, not just this one; on a
            ' conflict, the list is shown with the offending rows in red.
            CreateMissionBlocks()
            If CheckMissionBlocks() Then
                ShowMissionBlocks()
                Call Normal()
                Return True
            End If

            ' The expanded list is shown when this tab asks for it; otherwise any open list is
            ' closed and the form recentred.
            If pTab.ExpandedListEnabled Then
                ShowMissionBlocks()
                Call Normal()
            Else : IfFormExistsClose(Me.Tag.ToString, "EXPANDED LIST")
                Me.Left = 100
                Me.Left = (frmMDIMain.ClientRectangle.Width - Me.Width) / 2
            End If

            ' Pointers are cumulative: the first block starts at 0 and each later block starts where
            ' the previous block's Size ends. FastSize is not included in the pointers.
            DataBlocks(0).Pointer = 0
            ' E.g. sizes 1000 and 2500 for blocks 0 and 1 give pointers 0, 1000 and 3500.
            For I = 1 To UBound(DataBlocks)
                DataBlocks(I).Pointer = DataBlocks(I - 1).Pointer + DataBlocks(I - 1).Size
            Next
            ' Points just past the last block's time-series data, offset by TimeSeriesOffset.
            HostFLogPtr = DataBlocks(UBound(DataBlocks)).Size + DataBlocks(UBound(DataBlocks)).Pointer + cIDBlock.TimeSeriesOffset
            HostFLogPtr_Wiz = HostFLogPtr


            'These are flags set in the pBlock Structure - Line will only be issued it this is a sentence and not when 1st run. 
            If pTab.RadUnConditional.Checked Then
                ' Only the current block's Flags change here; the fast size loop below reads them
                ' for every block.
                .Flags = .Flags Or 16
            Else : .Flags = .Flags And (Not 16)
            End If

            'Work out fast data size for each block

            'Clear memory count
            pMemoryUsed = 0

            'Sort out all the blocks (size and pointer)
            For I = 0 To UBound(DataBlocks)
                With DataBlocks(I)
                    'Work out fast data size for each block
                    'Check for fast logging AND Unconditional fast logging in this mission block
                    If (.Frate <> 0) And ((.Flags And 16) <> 0) Then

                        ' Minutes × 60 gives seconds, times the per-second factor Math.Round(32768
                        ' / Frate); Math.Round rounds halves to even.
                        .FastSize = .BlockPeriod * 60 * Math.Round(32768 / .Frate)

                        'Either way multiply by active sensors for remaining mission block size
                        .FastSize = .FastSize * .ActiveSensors

                        'Determine fast log resolution - get fast resolution based on ONLY fast sensors selected and NOT cLifeNotes variable
                        'finds first non-zero resolution value in the loop so that the highest resolution selected for the fast log can be used to calculate fast log size
                        For pResol = 0 To .Resolution.GetUpperBound(0)
                            If .Resolution(pResol) <> 0 Then Exit For
                        Next pResol

                        'Now multiply by first non-zero resolution found
                        .FastSize = .FastSize * .Resolution(pResol) / 8.0F

                        'Modify size for repeating mission blocks
                        If .RptCount Then .FastSize = .FastSize * .RptCount
                    Else
                        .FastSize = 0
                    End If

                    'Add up total size of mission block required
                    pMemoryUsed += .FastSize + .Size
                End With 'DataBlocks(I)
            Next

            'Plot total size
            Call MemCalcs(MemoryUsed)

            'Show fast mode used as blocks inserted
            pFastSpace = cIDBlock.TotalTagBytes - cIDBlock.TimeSeriesOffset - cIDBlock.MinFastLogSize - MemoryUsed

            pFastSpace = pFastSpace * 8 / 12 / 10 / 60 / 60        '12 bits, 10 bits, event markers and converted to hours

            ' Only time-series memory is compared; DataBlocks keeps this block's new values even
            ' when this check fails.
            If MemoryUsed > cIDBlock.TimeSeriesMemorySize Then
                MsgBox("Memory capacity exceeded, please adjust data block parameters to correct")
                Call Normal()
                Return True
            End If

            ' Resynchronises CurrentSet with the tab now selected before returning success.
            CurrentSet = BlocksTabControl.SelectedIndex
            'Exit point
            Call Normal()

            Return False
        End With
    End Function 'UpdateTab

    ''' <summary>
    ''' Recentres the form horizontally at a fixed top on every show or hide, as when returning from
    ''' Back or Next.
    ''' </summary>
    Private Sub frmBlockSetup_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged

        Me.Left = (frmMDIMain.ClientRectangle.Width - Me.Width) / 2
        Me.Top = 86

    End Sub

End Class
