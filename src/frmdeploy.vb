''' <summary>
''' Builds the deployment blocks a tag will run from the global DataBlocks, shows each one on its
''' own tab, and on Deploy writes them to the tag as a 256-byte notebook. Loading splits every data
''' block by sensor resolution into up to three deploy blocks (12, 10 and 8 bit). Each of these gets
''' its own memory start pointer and is stored in deployblocks in the same order as the tabs. The
''' Deploy click packs deployblocks and global settings into Deploydata and runs a chain of tag
''' writes. It then reads the notebook and flag byte back through ValidateDeployment. The tag clock
''' is checked at load through Check_Tag_Clock, which sets pClockset, and again at deploy, where
''' pClockset picks the warning text.
''' </summary>
Public Class frmdeploy
    Private Const HIGH = 6090
    Private Const WIDE = 8700
    ''' <summary>
    ''' One entry per resolution group per data block, filled at load; entry n is shown on tab n and
    ''' packed as block n of the notebook.
    ''' </summary>
    Private deployblocks() As DSPB
    ''' <summary>
    ''' The 256-byte notebook image built on Deploy, kept after writing so ValidateDeployment can
    ''' compare the tag's copy against it.
    ''' </summary>
    Private Deploydata() As Byte
    Private DeployinPast As String
    ''' <summary>
    ''' Set True just before the tag is written and back to False only when the whole write chain
    ''' succeeds, so the next Deploy click after a failure checks that the same tag is back in
    ''' place.
    ''' </summary>
    Private DeployFailed As Boolean 'Keep a record of previous attempt at deployment

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        MdiParent = frmMDIMain
        Text = "Deployment Summary"
    End Sub
    Private Sub frmdeploy_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Leave

    End Sub
    Private Sub frmdeploy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim Finished As Boolean
        Dim BlockCnt As Integer
        Dim CyclesCnt As Long
        Dim TotalSens As Integer
        Dim fsamp As DSPB()
        ' Three working copies: index 0 for 12-bit, 1 for 10-bit and 2 for 8-bit sensors; the
        ' index also becomes the resolution code in Flags.
        ReDim fsamp(2)
        Dim Startd As Long
        Dim DeployTab As New UDeploySummary

        Label4.BackColor = Color.DodgerBlue
        Label4.ForeColor = Color.White
        Label6.BackColor = Color.DodgerBlue
        Label6.ForeColor = Color.White
        Label1.BackColor = Color.DodgerBlue
        Label1.ForeColor = Color.White
        Label2.BackColor = Color.DodgerBlue
        Label2.ForeColor = Color.White

        ' Each data block is split into one deploy block per sensor resolution it uses, so a block
        ' with both 12-bit and 8-bit sensors yields two deploy blocks.
        For BlockCnt = 0 To UBound(DataBlocks)
            fsamp(0).StartDOC = (DataBlocks(BlockCnt).StartDOC)
            ' Times of day are stored as minutes counted back from the end of the day: a start of
            ' 480 minutes (08:00) becomes 960, and LoadValues subtracts from 1440 again to show
            ' it.
            fsamp(0).StartTOD = (1440 - DataBlocks(BlockCnt).StartTime)
            fsamp(0).StopDOC = (DataBlocks(BlockCnt).StopDOC)
            fsamp(0).StopTOD = (1440 - DataBlocks(BlockCnt).StopTime)
            fsamp(0).Rate = DataBlocks(BlockCnt).Rate
            fsamp(0).Flags = DataBlocks(BlockCnt).Flags
            fsamp(0).Sensors = 0
            fsamp(0).PaInc = 0
            ' Pointer first accumulates the byte size of the group's data and is turned into a
            ' start address further down.
            fsamp(0).Pointer = 0
            fsamp(0).FastRate = DataBlocks(BlockCnt).Frate
            fsamp(0).RepeatCount = DataBlocks(BlockCnt).RptCount
            fsamp(0).RepeatRate = DataBlocks(BlockCnt).RptRate
            ' The copies share all timing fields; only Sensors, Pointer, PaInc and Flags differ
            ' between the three.
            fsamp(1) = fsamp(0)
            fsamp(2) = fsamp(0)
            For CyclesCnt = 0 To 7
                ' Bit n of the block's Sensors mask selects sensor n, and its resolution decides
                ' which group it joins; a resolution other than 12, 10 or 8 leaves the sensor out
                ' of every group.
                If (DataBlocks(BlockCnt).Sensors And Math.Pow(2, CyclesCnt)) Then
                    Select Case DataBlocks(BlockCnt).Resolution(CyclesCnt)
                        Case 12
                            fsamp(0).Sensors = fsamp(0).Sensors Or Math.Pow(2, CyclesCnt)
                            ' Pointer grows by the sensor's whole data size (packets times bytes
                            ' per packet) while PaInc grows by one packet, so PaInc ends as the
                            ' bytes per sample across the group.
                            fsamp(0).Pointer += DataBlocks(BlockCnt).packets * BYTES_PER_PACKET_12BIT
                            fsamp(0).PaInc += BYTES_PER_PACKET_12BIT
                        Case 10
                            fsamp(1).Sensors = fsamp(1).Sensors Or Math.Pow(2, CyclesCnt)
                            fsamp(1).Pointer += DataBlocks(BlockCnt).packets * BYTES_PER_PACKET_10BIT
                            fsamp(1).PaInc += BYTES_PER_PACKET_10BIT
                        Case 8
                            fsamp(2).Sensors = fsamp(2).Sensors Or Math.Pow(2, CyclesCnt)
                            fsamp(2).Pointer += DataBlocks(BlockCnt).packets * BYTES_PER_PACKET_8BIT
                            fsamp(2).PaInc += BYTES_PER_PACKET_8BIT
                    End Select
                End If
            Next CyclesCnt
            ' All three copies carry the same RepeatCount, so testing fsamp(0) covers them; a zero
            ' count leaves the sizes unchanged.
            If fsamp(0).RepeatCount <> 0 Then
                fsamp(0).Pointer *= fsamp(0).RepeatCount
                fsamp(1).Pointer *= fsamp(1).RepeatCount
                fsamp(2).Pointer *= fsamp(2).RepeatCount
            End If
            TotalSens = 0
            ' Groups are laid out back to back from the data block's own pointer: with a block
            ' pointer of 1000, a 12-bit size of 400 and a 10-bit size of 200, the 12-bit group
            ' starts at 1000 and the 10-bit at 1400, each plus TimeSeriesOffset.
            Startd = DataBlocks(BlockCnt).Pointer
            For CyclesCnt = 0 To 2
                If fsamp(CyclesCnt).Sensors Then
                    TotalSens += 1
                    Dim tmplong As Long
                    tmplong = fsamp(CyclesCnt).Pointer
                    fsamp(CyclesCnt).Pointer = Startd + cIDBlock.TimeSeriesOffset
                    Startd += tmplong
                    ' CyclesCnt*32 writes the resolution code into Flags: 0 for 12-bit, 32 for
                    ' 10-bit, 64 for 8-bit, which LoadValues reads back for the group box caption.
                    fsamp(CyclesCnt).Flags = fsamp(CyclesCnt).Flags Or CyclesCnt * 32
                End If
            Next CyclesCnt
            ' Finished marks that deployblocks has been sized once; later blocks extend it with
            ' Preserve so earlier entries stay.
            If Finished = False Then
                ReDim deployblocks(TotalSens - 1)
                Finished = True
            Else
                ReDim Preserve deployblocks(UBound(deployblocks) + TotalSens)
            End If

            For CyclesCnt = 0 To 2
                If fsamp(CyclesCnt).Sensors Then
                    ' Fills the TotalSens new slots at the end in order: with UBound 4 and two
                    ' groups, the first goes to index 3, then TotalSens drops to 1 and the second
                    ' goes to index 4.
                    deployblocks(UBound(deployblocks) - (TotalSens - 1)) = fsamp(CyclesCnt)
                    TotalSens -= 1
                End If
            Next CyclesCnt
        Next BlockCnt

        ' The tab selected at load is removed first so that tab index z and deployblocks index z
        ' match, which LoadValues relies on.
        SummaryTabControl.TabPages.Remove(SummaryTabControl.SelectedTab)
        'Add deployment blocks
        For z As Integer = 0 To UBound(deployblocks)
            AddTab(z)
            LoadValues(z)
        Next

        SizeForm()

        '0xFA has run out, so need to terminate here
        If UBound(deployblocks) > MAX_BLOCKS - 1 Then
            ' The tabs stay visible so the user can inspect the blocks, but Deploy is hidden and
            ' disabled.
            MsgBox("Too many deployment blocks have been created, check multi resolution blocks", vbOKOnly)
            btnDeploy.Visible = False
            btnDeploy.Enabled = False
        End If
        ' The clock is only checked when a tag is attached.
        If Not cComms.NoTag_Setup Then
            If Check_Tag_Clock() Then
                MsgBox("Failed to read tags clock")
                Exit Sub
            End If
        End If
    End Sub

    Private Sub frmdeploy_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
    End Sub
    ''' <summary>
    ''' Lays the form out top to bottom: the tab control 5 pixels under Panel2, the three buttons on
    ''' one row half a button height below it, and the client area ending half a button height under
    ''' them; the form is then placed 130 pixels down and centred across the MDI main window.
    ''' </summary>
    Public Sub SizeForm()
        Dim DeployTab As New UDeploySummary
        SummaryTabControl.Left = 5
        SummaryTabControl.Top = Panel2.Bottom + 5

        btnCancel.Top = (SummaryTabControl.Bottom + (btnCancel.Height / 2))
        btnBack.Top = btnCancel.Top
        btnDeploy.Top = btnCancel.Top

        Me.ClientSize = New Size(SummaryTabControl.Width + 10, btnCancel.Bottom + (btnCancel.Height / 2))
        Me.Top = 130
        Me.Left = (frmMDIMain.Width - Me.Width) / 2

        'Center Panel3
        Panel3.Left = (Me.ClientRectangle.Width - Panel3.Width) / 2
        ' The progress label is aligned with the centred Panel3, so this must follow the centring.
        lblDeploymentProgress.Left = Panel3.Left

    End Sub

    ''' <summary>
    ''' Each tab gets a new UDeploySummary as its first control, which LoadValues fetches as
    ''' Controls(0); captions count from 1 while index counts from 0.
    ''' </summary>
    Public Sub AddTab(ByVal index As Integer)
        Dim DeployTab As New UDeploySummary

        SummaryTabControl.TabPages.Add("Block " & index + 1)
        SummaryTabControl.TabPages(SummaryTabControl.TabPages.Count - 1).Controls.Add(DeployTab)
    End Sub

    ''' <summary>
    ''' Fills the summary control on tab BlockNo from deployblocks(BlockNo), so AddTab for that
    ''' index must run first.
    ''' </summary>
    Public Function LoadValues(ByVal BlockNo As Integer) As Boolean
        Dim TotalPacketSize(2) As Single
        Dim SensorCnt As Integer
        Dim SensorNo As Integer
        Dim tmpDateTime As DateTime
        Dim DeployTab As UDeploySummary = SummaryTabControl.TabPages(BlockNo).Controls(0)
        ' Dates are day counts from G_DatumDate.
        DeployTab.lblStartDate.Text = DateAdd(DateInterval.Day, deployblocks(BlockNo).StartDOC, G_DatumDate)
        ' Undoes the 1440-minus storage used at load: a StartTOD of 960 gives 480 minutes after
        ' midnight, shown as 08:00:00.
        tmpDateTime = DateAdd(DateInterval.Minute, 1440 - deployblocks(BlockNo).StartTOD, G_DatumDate)
        DeployTab.lblStartTime.Text = CDate(Format(tmpDateTime, "HH:mm:ss"))

        DeployTab.lblStopDate.Text = DateAdd(DateInterval.Day, deployblocks(BlockNo).StopDOC, G_DatumDate)
        tmpDateTime = DateAdd(DateInterval.Minute, 1440 - deployblocks(BlockNo).StopTOD, G_DatumDate)
        DeployTab.lblStopTime.Text = CDate(Format(tmpDateTime, "HH:mm:ss"))

        DeployTab.lblLoggingRate.Text = CStr(deployblocks(BlockNo).Rate) & " seconds"
        'fast Image rate
        If deployblocks(BlockNo).FastRate <> 0 Then
            ' FastRate is shown in units of 1/32768 second, so 16384 reads as 0.50 of a second.
            DeployTab.lblfastRate.Text = Format(deployblocks(BlockNo).FastRate / 32768, "0.00") & " of a second"
            DeployTab.lblfastRateType.Visible = True
            DeployTab.Label9.Visible = True
            ' Flag bit 4 (16) selects unconditional fast logging.
            If deployblocks(BlockNo).Flags And CByte(16) Then
                DeployTab.lblfastRateType.Text = "Un-conditional"
            Else
                DeployTab.lblfastRateType.Text = "Dive Log"
            End If
        Else
            DeployTab.lblfastRate.Text = "Fast Logging Disabled"
            DeployTab.lblfastRateType.Visible = False
            DeployTab.Label9.Visible = False
        End If

        DeployTab.lblRepeatCount.Text = deployblocks(BlockNo).RepeatCount
        DeployTab.lblRepeatRate.Text = deployblocks(BlockNo).RepeatRate
        ' The whole Flags byte is matched, so bit 4 adds 16 to each resolution code; any other
        ' value leaves the caption unchanged.
        Select Case deployblocks(BlockNo).Flags
            Case 0, 16
                DeployTab.GroupBoxSensors.Text = "Sensors (12 bits)"
            Case 32, 48
                DeployTab.GroupBoxSensors.Text = "Sensors (10 bits)"
            Case 64, 80
                DeployTab.GroupBoxSensors.Text = "Sensors (8 bits)"
            Case 96
                DeployTab.GroupBoxSensors.Text = "Sensors (Special)"
        End Select

        'Sensors
        SensorNo = 1
        ' SensorNo is a 1-based counter kept next to the 0-based bit index; both are passed on.
        For SensorCnt = 0 To cIDBlock.NoOfSensors - 1
            If (ExamineBit(deployblocks(BlockNo).Sensors, SensorCnt)) Then
                DeployTab.SetSensor(SensorNo, SensorCnt, True)
            Else
                DeployTab.SetSensor(SensorNo, SensorCnt, False)
            End If
            SensorNo += 1
        Next

    End Function

    ''' <summary>
    ''' Tests bit MyBit with a mask of 2^MyBit, so bit 3 of 12 gives 12 And 8 = 8, which is True.
    ''' </summary>
    Public Function ExamineBit(ByVal MyByte As Byte, ByVal MyBit As Byte) As Boolean
        'Check if a specific bit display flag is either true or false.
        ExamineBit = CBool(MyByte And CByte(Math.Pow(2, MyBit)))
    End Function
    ''' <summary>
    ''' Returns True when the deployment did not take: on the first note byte that differs from
    ''' Deploydata, when the RAM read fails, or when the flag byte lacks the expected calibration
    ''' bits. The caller reads the note with GetDeployNote just before, so the bytes compared are
    ''' the tag's.
    ''' </summary>
    Private Function ValidateDeployment() As Boolean
        Dim ndx As Integer
        Dim nextblock() As Byte
        nextblock = cDeploynote.GetNoteContents
        ' Only as many bytes as the note holds are compared.
        For ndx = 0 To UBound(nextblock)
            If nextblock(ndx) <> Deploydata(ndx) Then
                ValidateDeployment = True
                Exit Function
            End If
        Next ndx
        ' The 512-byte read ends at Mode2FlagsAddr, so its last byte is the mode 2 flag byte.
        If cComms.GetSectorBlockBinary("Reading info from RAM", 512, cIDBlock.Mode2FlagsAddr - 512 + 1, 1, ClsComms.eMemLocation.Internal, nextblock) Then
            ValidateDeployment = True
        Else
            ' Keeps only bits 2 and 5 of the flag byte and takes bit 0 from byte 15 of the read,
            ' then builds the same three bits from Cal_Mode, Cal_Conditional and Cal_AirTest;
            ' conditional plus air test without calibration mode expects 36.
            nextblock(0) = nextblock(UBound(nextblock)) And CByte(4 + 32)
            If nextblock(15) And 1 Then nextblock(0) = nextblock(0) Or 1
            Dim tmpByte As Byte
            tmpByte = 0
            If Cal_Mode Then tmpByte = 1
            If Cal_Conditional Then tmpByte = tmpByte Or 4
            If Cal_AirTest Then tmpByte = tmpByte Or CByte(32)
            If nextblock(0) <> tmpByte Then ValidateDeployment = True 'Flags block
        End If
    End Function

    ''' <summary>
    ''' Reads the tag's time and offers the clock dialog when it differs from the PC by more than 5
    ''' seconds. If the time cannot be read, tmpDiff stays 0, so no prompt appears and pClockset is
    ''' set False; btnDeploy_Click later uses pClockset to choose its warning.
    ''' </summary>
    Public Function Check_Tag_Clock() As Boolean
        Dim tagTime() As Long
        ReDim tagTime(3)
        Dim tmpDiff As Long
        Dim tmpDate As Date

        If Not cRam.UpdateTagTime Then
            tmpDate = cRam.TagDateTime
            ' The absolute value means a tag 6 seconds ahead or 6 seconds behind both prompt.
            tmpDiff = Math.Abs(DateDiff(DateInterval.Second, tmpDate, Now))
        End If
        Dim tmpResponce As MsgBoxResult
        If tmpDiff > 5 Then
            tmpResponce = MsgBox("The current tag time is " & tmpDate & vbCrLf & _
                      "This is more than 5 seconds different from the PC time, Do you wish to set the tag clock before deployment" _
                      , vbYesNo, "Tag Clock Error")
        End If
        If tmpResponce = MsgBoxResult.Yes Then
            Dim ClksetForm As New frmClockSet("CLOCKSET")
            ClksetForm.ShowDialog()
        Else
            pClockset = False
        End If
    End Function

    ''' <summary>
    ''' Checks the tag, builds the notebook, writes it and hands over to the wizard with the result.
    ''' With NoTag_Setup set, every tag check and write is skipped and the result is complete once
    ''' the notebook is built.
    ''' </summary>
    Private Sub btnDeploy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeploy.Click
        Dim loop1 As Integer
        Dim tmpint As Integer
        Dim tmplong As Long
        Dim tmpbyte() As Byte

        ' Stays eWizError unless the write chain succeeds; the wizard is started with this value.
        Dim MyResponce As eFormWiz = eFormWiz.eWizError

        If Not cComms.NoTag_Setup Then
            ' A True result from CheckSameTag is treated as the wrong tag being in place and stops
            ' the deployment.
            If cLifeNote.CheckSameTag Then
                MsgBox("Please replace with original tag")
                Exit Sub

            End If
            ' The form stays disabled during the checks; every early exit below re-enables it.
            Me.Enabled = False
            Dim MyDate As DateTime
            Dim diff As Long
            If Not cRam.UpdateTagTime Then
                MyDate = cRam.TagDateTime
                diff = DateDiff(DateInterval.Second, MyDate, Now)
            End If
            ' A clock error only warns here; pClockset, set by Check_Tag_Clock at load, picks
            ' which warning is shown.
            If Math.Abs(diff) > 5 Then
                If Not pClockset Then
                    MsgBox("This tags clock has not been set and is in error.", MsgBoxStyle.Exclamation, Title:="Warning Clock Error")

                Else
                    MsgBox("This tags clock has been set but is still in error", MsgBoxStyle.Exclamation, Title:="Warning Clock Error")

                End If


            End If

            If cRam.UpdateTagTime Then
                MsgBox("Unable to check tags clock against deployment start time")
                Me.Enabled = True
                Exit Sub
            End If
            ' RegimeStart must lie at least 2 plus LazyEraseTime minutes after the tag's time;
            ' with a LazyEraseTime of 3, a start 4 minutes away is rejected.
            Dim timediff As Long = DateDiff(DateInterval.Minute, cRam.TagDateTime, RegimeStart)
            If timediff < 2 + cRam.LazyEraseTime Then
                CriticalMessage("Tag time is too close to the earliest start time" & vbCrLf & vbCrLf & _
                                "Start time must be at least " & (2 + cRam.LazyEraseTime).ToString & " minutes ahead of the current tag time")
                Me.Enabled = True
                Exit Sub
            End If
            HourGlass()
            If cIDBlock.FirmwareVersionNo < 3 Then
                MsgBox("Sorry this tag is not compatible with this version of G5 Host", MsgBoxStyle.Information)
                Me.Enabled = True
                Exit Sub
            End If

            Dim mode2Flags(0) As Byte
            Dim mode2FlagsByte As Integer
            Do
                cRam.GetRamByte(cIDBlock.Mode2FlagsAddr, mode2Flags)
                mode2FlagsByte = mode2Flags(0)
            Loop While mode2FlagsByte < 0
            ' Bit 6 is the data download flag this routine sets before writing, so finding it set
            ' means the last deployment's data is still on the tag.
            mode2FlagsByte = mode2FlagsByte And CByte(64)
            ' retreiving data has been flagged in RAM so check with user
            If mode2FlagsByte Then
                Select Case MsgBox("Data from the previous deployment has not been downloaded, redeploying the tag will lose all previous data" & vbCrLf & _
                      "Do you wish to continue with the deployment?", MsgBoxStyle.YesNo)
                    Case MsgBoxResult.No
                        Normal()
                        Form_Disable(True)
                        ' Mono does not close a disabled form.
                        Me.Enabled = True
                        Me.Close()
                        Exit Sub
                End Select
            End If
            If Default_Termination_Percentage Then
                ' The default path converts the percentage straight to an ADC value: with 20
                ' percent, a PressureRange of 100 and a PressureDenom of 10, (0.1*100*10 +
                ' 10.13)*10 = 1101.3, stored as 1101.
                tmpint = ((DiveTerminationPercentage / 200) * cLifeNote.PressureRange * 10 + 10.13) * cLifeNote.PressureDenom
            Else


                ' Otherwise the tag's current pressure is read and the same percentage offset,
                ' without the 10.13 term, is added to it.
                If cComms.GetSectorBlockBinary("", Gflags, 1, 1, ClsComms.eMemLocation.Internal, tmpbyte) Then
                    MsgBox("Failed to read tags pressure, please try again")
                    Me.Enabled = True
                    Exit Sub
                End If
                ' Clears bits 5 and 7 (160) and sets bit 0 of the byte at Gflags before the pressure
                ' reading.
                tmpbyte(0) = tmpbyte(0) And Not 160
                tmpbyte(0) = tmpbyte(0) Or 1
                If cComms.WriteData("Clearing flags", Gflags, tmpbyte(0), mdGlobals.eWriteOptions.Write_Only) Then
                    MsgBox("Failed to read tags pressure, please try again")
                    Me.Enabled = True
                    Exit Sub
                End If
                Threading.Thread.Sleep(1100)
                If cComms.GetSectorBlockBinary("", cIDBlock.A2DBuffAddr + 2, 2, 1, ClsComms.eMemLocation.Internal, tmpbyte) Then
                    MsgBox("Failed to read tags pressure, please try again")
                    Me.Enabled = True
                    Exit Sub
                End If
                ' The reading is taken from G_binarybuffer, low byte first.
                tmpint = (G_binarybuffer(0) + 256 * G_binarybuffer(1))
                tmpint += (DiveTerminationPercentage / 200) * cLifeNote.PressureRange * 10 * cLifeNote.PressureDenom
            End If
            ' A negative result is refused before it reaches ShallowDepthADC.
            If tmpint < 0 Then
                MessageBox.Show("Cannot set the selected Dive Termination percenatge, try a lower value", "Error in mission parameter", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Enabled = True
                Exit Sub
            Else
                cDeploynote.ShallowDepthADC = tmpint
            End If
        End If

        'Create Deploy data block
        Try
            ' Bytes 0-1 hold the block count low byte first, each block takes DSPB_SIZE bytes from
            ' offset 2 with multi-byte fields low byte first, and bytes 242 to 255 carry global
            ' settings.
            ReDim Deploydata(255)
            Deploydata(0) = (UBound(deployblocks) + 1) Mod 256
            Deploydata(1) = Int((UBound(deployblocks) + 1) / 256)
            For loop1 = 0 To UBound(deployblocks)
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 2) = deployblocks(loop1).StartDOC Mod 256
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 3) = Int(deployblocks(loop1).StartDOC / 256)
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 4) = deployblocks(loop1).StartTOD Mod 256
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 5) = Int(deployblocks(loop1).StartTOD / 256)
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 6) = deployblocks(loop1).StopDOC Mod 256
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 7) = Int(deployblocks(loop1).StopDOC / 256)
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 8) = deployblocks(loop1).StopTOD Mod 256
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 9) = Int(deployblocks(loop1).StopTOD / 256)
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 10) = deployblocks(loop1).Rate Mod 256
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 11) = Int(deployblocks(loop1).Rate / 256)
                ' Pointer goes in as four bytes, low byte first; a pointer of 70000 gives 112, 17,
                ' 1, 0.
                tmpint = CInt(deployblocks(loop1).Pointer)
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 12) = Int(tmpint / (2 ^ 0)) And 255
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 13) = Int(tmpint / (2 ^ 8)) And 255
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 14) = Int(tmpint / (2 ^ 16)) And 255
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 15) = Int(tmpint / (2 ^ 24)) And 255
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 16) = deployblocks(loop1).PaInc

                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 17) = deployblocks(loop1).Sensors

                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 18) = deployblocks(loop1).Flags
                ' Byte 19 is the largest multiple of PaInc not above 512, minus 257: with PaInc 6
                ' that is 510 - 257 = 253. Only groups with a sensor were kept, so PaInc is above
                ' zero here.
                Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 19) = Int(512 / deployblocks(loop1).PaInc) * deployblocks(loop1).PaInc - 257
                ' FASTLOG rate
                If cIDBlock.FirmwareVersionNo >= 2 Then
                    If Cal_Mode Then 'if calibration mode is on set rate to 0
                        tmplong = 0
                    Else
                        tmplong = deployblocks(loop1).FastRate
                    End If
                    Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 20) = Int(tmplong / (2 ^ 0)) And 255
                    Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 21) = Int(tmplong / (2 ^ 8)) And 255
                    tmplong = deployblocks(loop1).RepeatRate
                    Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 22) = Int(tmplong / (2 ^ 0)) And 255
                    Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 23) = Int(tmplong / (2 ^ 8)) And 255
                    tmplong = deployblocks(loop1).RepeatCount
                    Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 24) = Int(tmplong / (2 ^ 0)) And 255
                    Deploydata((loop1 * cDeploynote.DSPB_SIZE) + 25) = Int(tmplong / (2 ^ 8)) And 255
                End If
            Next loop1
            ' Byte 243 holds the sum of GRange and GyroRange, with bit 7 added for InhibitDivedata
            ' and bit 6 for LogWetDry.
            Deploydata(243) = cDeploynote.GRange + cDeploynote.GyroRange
            If InhibitDivedata Then Deploydata(243) = Deploydata(243) Or &H80
            If LogWetDry Then Deploydata(243) = Deploydata(243) Or &H40
            ' Math.Abs(TERMINATION_PERCENT_MIN) is 10, so a 20 percent setting stores 30.
            Deploydata(244) = DiveTerminationPercentage + Math.Abs(TERMINATION_PERCENT_MIN)
            Deploydata(242) = IIf(cDeploynote.AccelCorrection, 1, 0)
            Deploydata(246) = 252
            Deploydata(247) = Int(8.984375) And 255
            Deploydata(248) = cDeploynote.ShallowDepthADC Mod 256
            Deploydata(249) = Int(cDeploynote.ShallowDepthADC / 256) And 255
            Deploydata(250) = 5
            Deploydata(251) = Int(10 / (2 ^ 9)) And 255
            ' HostFLogPtr goes in bytes 252-255, low byte first.
            Deploydata(252) = Int(HostFLogPtr / (2 ^ 0)) And 255
            Deploydata(253) = Int(HostFLogPtr / (2 ^ 8)) And 255
            Deploydata(254) = Int(HostFLogPtr / (2 ^ 16)) And 255
            Deploydata(255) = Int(HostFLogPtr / (2 ^ 24)) And 255
        Catch ex As Exception
            MessageBox.Show("4:Check compile deployment notebook info " & ex.Message & ex.Source.ToString)
            ' Nothing is written with an incomplete notebook.
            Me.Enabled = True
            Exit Sub
        End Try
        Try
            ' A retry is checked before the download flag is set, so a cancelled retry leaves the
            ' tag's flag as it was.
            If DeployFailed = True And cComms.NoTag_Setup = False Then
                If cLifeNote.CheckSameTag Then
                    MsgBox("This tag does not have the same Serial Number as the tag that prevously failed please re insert the failed tag.", MsgBoxStyle.YesNo)
                    Me.Enabled = True
                    Exit Sub
                End If
            End If
            If Not cIDBlock.FirmwareVersionNo < 3 Then
                If Not cComms.NoTag_Setup Then
                    ' Bit 6 of the mode 2 flags is set before the notebook is written, marking
                    ' that the tag will hold data to download.
                    If cRam.SetClearRamBit(6, cIDBlock.Mode2FlagsAddr, clsRam.BitStatus.SetBit, True) Then
                        MsgBox("Data download flag failed to set, deployment cancelled")
                        Me.Enabled = True
                        Exit Sub
                    End If
                End If
            End If
            ' Marked as failed before the writes start, so a failure or exception anywhere below
            ' leaves it set.
            DeployFailed = True

            If Not cComms.NoTag_Setup Then

                ' Steps run in order and the first failure stops the chain; SetPopOffTimer,
                ' SetClearRamBit and GetDeployNote report failure with True, while DeployTag and
                ' InitiateLogging report success with True.
                If cReleaseTimer.SetPopOffTimer Then
                    MsgBox("Deployment Failed")
                ElseIf Not cDeploynote.DeployTag(Deploydata) Then
                    MsgBox("Deployment Failed")
                ElseIf cRam.SetClearRamBit(2, cIDBlock.Mode2FlagsAddr, CInt(IIf(Cal_Conditional = True, Bitstatus.SetBit, Bitstatus.clearbit)), True) Then
                    MsgBox("Deployment Failed")
                ElseIf cRam.SetClearRamBit(5, cIDBlock.Mode2FlagsAddr, CInt(IIf(Cal_AirTest = True, Bitstatus.SetBit, Bitstatus.clearbit)), True) Then
                    MsgBox("Deployment Failed")
                ElseIf cDeploynote.GetDeployNote Then
                    MsgBox("Deployment Failed")
                ElseIf ValidateDeployment() Then
                    MsgBox("Deployment Failed")
                ElseIf Not cDeploynote.InitiateLogging(False) Then
                    MsgBox("Deployment Failed")
                Else
                    DeployFailed = False 'Good Deployment 
                    MyResponce = eFormWiz.eWizComplete

                    Dim cal_mess As String = Nothing
                    If Cal_Mode Then cal_mess &= "Calibration Mode"
                    If Cal_Conditional Then cal_mess &= " + Conditional Calibration"
                    If Cal_AirTest Then cal_mess &= " + Auto Airtest"
                    If cal_mess <> Nothing Then
                        MsgBox(cal_mess)
                    End If
                    Trace(cLifeNote.TagID.ToString, "Deployed", Date.Now, Now.TimeOfDay.ToString, cal_mess)


                End If
            Else
                MyResponce = eFormWiz.eWizComplete
            End If
        Catch ex As Exception
            MessageBox.Show("5:Final deployment checks and confirm to user" & ex.Message & ex.Source.ToString)
        End Try
        ' The form is hidden rather than closed whether or not the deployment succeeded, and the
        ' summary is refreshed.
        Me.Visible = False
        frmSummary.UpdateSummary()
        'TEMP solution to review change on blocks page
        Try
            ' Any error while reading the block setup tab is ignored.
            Active_SensorsTmp = (DirectCast(frmBlockSetup.BlocksTabControl.TabPages(0).Controls(0), TabUserControl).Active_Sensors)
        Catch ex As Exception

        End Try

        ' The wizard is only opened, and this form only re-enabled, when no wizard is already
        ' showing.
        If Not FormExists("WIZARD") Then
            Dim deploywizard As New frmWizard(MyResponce)
            deploywizard.Show()
            Me.Enabled = True
            Normal()
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        CancelDeployment(Me.Tag)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Back shows block setup again and closes this form without calling CancelDeployment, unlike
    ''' Cancel.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        frmBlockSetup.Visible = True
        Me.Close()
    End Sub

End Class
