Public Class clsDeployNote
    'Provides the structures and routines required to manipulate and report the lifetime of the tag

#Region "Class Level Variables"
    ''' <summary>
    ''' Sizes and sample counts are rounded down to whole packets of this many samples.
    ''' </summary>
    Public Const SAMPLES_PER_PACKET As Integer = 4
    ''' <summary>
    ''' Bytes per block record in the note; the records follow the 2-byte count.
    ''' </summary>
    Public Const G_DSPB_SIZE As Integer = 24
    ''' <summary>
    ''' Flags bits 5 and 6 select 8, 10 or 12 bit samples, or the special format with resolution 0.
    ''' </summary>
    Private Const RESMASK As Byte = &H60
    Private Const RES8BIT As Byte = &H40
    Private Const RES10BIT As Byte = &H20
    Private Const RES12BIT As Byte = &H0
    Private Const RESSPECIAL As Byte = &H60

    Private Deploymentblocks As New List(Of DeploymentBlock)

    Private pMyWidth As Integer                                             'Width of form on the screen (form is not owner of this class)
    Private pDeployNoteSize As Integer = 256                                'Legally the stig reserves 1 sector for ths Notebook
    Private pDeployNoteSectors As Integer = 1                               'Sectors required to hold this entity
    Private pDeployNoteData As Byte()                                       'Data read from the tag
    Private pDeployNoteBlocks As Integer                                    'Number of Deployment Blocks.        
    Private pTotalBlocks As Integer                                         'Number of blocks required (expanded value)
    Private pPreTrigTime As Integer                                         'Seconds of Pre-trig data.. holdinmg the format
    Private pWetThreshHold As Integer                                       'Wet dry threshold 
    Private pShallowDepthADC As Integer                                     'Value indicating the depth at which the tag should cease to stop logging data
    Private pShallowCount As Integer                                        'ADC count should the tag be set to tripdown and to monitor for tripup
    Private pShallowDepthPercent As Integer                                 'Percentage depth expressed as an integer
    Private pDeployedFastLogPtr As Long                                     'Value giving the initial pointer for the 8151 into the next block to hold fastlog data.
    Private pFastLogPointer As Integer                                      'If the tag has been launched by a user then this will be non zero (if failed it will be FFFFEF00)
    Private pDiveTerminationDepth As Single                                 'Diver termination depth
    Private pWetDryLogged As Boolean                                        'Determines if wet dry logging is active
    Private pFastInhibit As Boolean                                         'Inhibit logging of Dive data
    Private pDeploymentMode As eDeploymentMode
    Private pDeploymentStart As Date                                        'Calculated start of Deployment data
    Private pDeploymentEnd As Date                                          'Calculated end of Mission data
    Private pVirginTag As Boolean                                           'Set true if it is believed that the tag is virgin
    Private pDeploymentdata As Byte()
    Private pGRange As Byte 'gee range
    Private pGyroRange As Byte 'gyro range
    Private pAccelCorrection As Boolean
#End Region

#Region "Class Accessor functions"

#Region "Deployment Block Data"
#Region "Class"
    ''' <summary>
    ''' Every field is a value type, so Clone gives a copy that is independent of the original.
    ''' </summary>
    Public Class DeploymentBlock
        Public OriginalBlockNo As Integer
        Public MissionBlockNo As Integer        'Block number when the repeats have been expanded
        Public TagStartDate As Integer
        Public TagStartTime As Integer
        Public StartDate As Date
        Public TagStopDate As Integer
        Public TagStopTime As Integer
        Public StopDate As Date
        Public Rate As Integer
        Public Pointer As Long
        Public PaInc As Byte
        Public Sensors As Byte
        Public Flags As Byte
        Public Resolution As Integer
        Public PreTrigBytes As Byte
        Public FastRate As Integer
        Public RepeatRate As Integer
        Public RepeatCount As Integer
        Public Size As Long
        Public NoOfSamples As Integer
        Public Packets As Integer
        Public PreTrigTime As Integer
        Public FastLogPtr As Long
        Public BlocksActiveSensors As Integer  'If multiple active sensors = how many
        Public Holding As Long
        Public Function Clone() As DeploymentBlock
            Return DirectCast(Me.MemberwiseClone(), DeploymentBlock)
        End Function
    End Class
#End Region

    'Information relating to the Deployments - one entry for each deployment block data.
    Public ReadOnly Property DeploymentBlockData() As List(Of DeploymentBlock)
        Get
            Return Deploymentblocks
        End Get
    End Property
#End Region
#Region "Fast Log Fields"
    Public ReadOnly Property FastLogPointer() As Integer        'Pointer to the FastLog Data
        Get
            Return pFastLogPointer
        End Get
    End Property
#End Region

    Public ReadOnly Property DeploymentMode() As eDeploymentMode
        Get
            Return pDeploymentMode
        End Get
    End Property

    ''' <summary>Date set up for the start of a mission</summary>
    Public Property DeploymentStart() As Date
        Get
            'calculated date which is the lowest of all deployment block start deployment date.
            Return pDeploymentStart
        End Get
        Set(value As Date)
            pDeploymentStart = value
        End Set
    End Property

    ''' <summary>Date set for the termination of a mission</summary>
    Public Property DeploymentEnd() As Date
        Get
            'calculated date which is the highest from all the Deployment.
            Return pDeploymentEnd
        End Get
        Set(value As Date)
            pDeploymentEnd = value 'calculated date which is the highest from all the Deployment.
        End Set
    End Property

    Public ReadOnly Property VirginTag() As Boolean
        Get
            Return pVirginTag
        End Get
    End Property

    Public Property ShallowDepthADC() As Integer
        Get
            Return pShallowDepthADC
        End Get
        Set(value As Integer)
            pShallowDepthADC = value
        End Set
    End Property

    Public ReadOnly Property GetNoteContents() As Byte()
        Get
            Return pDeployNoteData
        End Get
    End Property

    Public ReadOnly Property DSPB_SIZE() As Integer
        Get
            Return G_DSPB_SIZE
        End Get
    End Property

    Public Property DiveTerminationDepth() As Single
        Get
            Return pDiveTerminationDepth
        End Get
        Set(value As Single)
            pDiveTerminationDepth = value
        End Set
    End Property

    Public Property GRange() As Byte
        Get
            Return pGRange
        End Get
        Set(ByVal value As Byte)
            pGRange = value
        End Set
    End Property

    Public Property GyroRange() As Byte
        Get
            Return pGyroRange
        End Get
        Set(ByVal value As Byte)
            pGyroRange = value
        End Set
    End Property

    Public Property WetDryLogged() As Boolean
        Get
            Return pWetDryLogged
        End Get
        Set(ByVal value As Boolean)
            pWetDryLogged = value
        End Set
    End Property
    Public Property FastInhibit() As Boolean
        Get
            Return pFastInhibit
        End Get
        Set(ByVal value As Boolean)
            pFastInhibit = value
        End Set
    End Property

    Public Property AccelCorrection() As Boolean
        Get
            Return pAccelCorrection
        End Get
        Set(ByVal value As Boolean)
            pAccelCorrection = value
        End Set
    End Property

#End Region

#Region "Class Setup procedures"

    Public Sub Show()
        'Mission note copied to another form
        Dim G As frmGenList
        Dim strHeaders(11) As String
        Dim strLine(11) As String

        If FormExists("DEPLOYNOTE") = False Then
            G = New frmGenList
            G.Tag = "DEPLOYNOTE"

            'Set up the headers
            strHeaders(0) = "Block Number"
            strHeaders(1) = "Start"
            strHeaders(2) = "Stop"
            strHeaders(3) = "Rate"
            strHeaders(4) = "Pointer"
            strHeaders(5) = "Pa Inc"
            strHeaders(6) = "Sensors"
            strHeaders(7) = "Flags"
            strHeaders(8) = "Resolution"
            strHeaders(9) = "Fast Rate"
            strHeaders(10) = "Repeat Rate"
            strHeaders(11) = "Repeat Count"
            G.headers(strHeaders)
            For Each _DB As DeploymentBlock In Deploymentblocks
                strLine(0) = _DB.OriginalBlockNo.ToString
                strLine(1) = _DB.StartDate.ToString
                strLine(2) = _DB.StopDate.ToString
                strLine(3) = _DB.Rate.ToString()
                strLine(4) = _DB.Pointer.ToString
                strLine(5) = _DB.PaInc.ToString
                strLine(6) = DecipherSensors(_DB.Sensors)
                strLine(7) = _DB.Flags.ToString
                strLine(8) = _DB.Resolution.ToString()
                If _DB.FastRate <> 0 Then
                    ' Bit 4 of Flags marks unconditional fast logging. The rate is shown as
                    ' 32768/FastRate, so a FastRate of 1024 shows 32Hz.
                    If (_DB.Flags And 16) Then
                        strLine(9) = (CInt(32768 / _DB.FastRate)).ToString & "Hz Un-conditional"
                    Else
                        strLine(9) = (CInt(32768 / _DB.FastRate)).ToString & "Hz"
                    End If
                Else
                    strLine(9) = "Not Set"
                End If
                'if repeat rate is a negative number then this is a repeat block
                If _DB.RepeatRate = -1 Then
                    strLine(10) = "~"
                    strLine(11) = "~"
                Else
                    strLine(10) = _DB.RepeatRate.ToString
                    strLine(11) = _DB.RepeatCount.ToString
                End If
                G.AddLine(strLine)
            Next
            G.AddBlankLine()

            ' Columns left from the last block row would otherwise carry into the summary rows.
            Array.Clear(strLine, 0, strLine.Length)
            strLine(0) = "Fast Log Pointer = "
            strLine(1) = pDeployedFastLogPtr.ToString
            strLine(2) = "Chip Number"
            strLine(3) = Int(pDeployedFastLogPtr / (cIDBlock.PagesPerChip * cIDBlock.BytesPerPage)).ToString
            strLine(4) = "Page"
            strLine(5) = (Int(pDeployedFastLogPtr / cIDBlock.BytesPerPage) Mod cIDBlock.PagesPerChip).ToString
            strLine(6) = "Byte"
            ' With 512-byte pages, pointer 1300 is byte 276 of its page.
            strLine(7) = (pDeployedFastLogPtr Mod cIDBlock.BytesPerPage).ToString
            G.AddLine(strLine)

            Array.Clear(strLine, 0, strLine.Length)
            strLine(0) = "Accelerometer correction enabled = "
            strLine(1) = pAccelCorrection.ToString
            strLine(2) = ""
            G.AddLine(strLine)

            strLine(0) = "Fast Log Wet Thresh Hold ="
            strLine(1) = pWetThreshHold.ToString
            strLine(2) = "ADC value"
            G.AddLine(strLine)

            strLine(0) = "Fast Log Shallow Depth (Termination depth) ="
            strLine(1) = pShallowDepthADC.ToString("###0 ADC")
            strLine(2) = "ADC offset value"
            ' With PressureDenom 100, an ADC of 2000 shows 20 - 10.13 = 9.87 metres.
            strLine(3) = CStr(pShallowDepthADC / cLifeNote.PressureDenom - 10.13)
            strLine(4) = "meters"
            G.AddLine(strLine)

            strLine(0) = "Fast Log Shallow Count ="
            strLine(1) = pShallowCount.ToString
            ' Columns 3 and 4 still hold the depth row's values until blanked here.
            strLine(2) = vbNullString
            strLine(3) = vbNullString
            strLine(4) = vbNullString
            G.AddLine(strLine)

            If cLifeNote.AccelType = eAccelType.TwoBytesPerAxisMode Then
                ' A fresh 14-element array drops everything left from the earlier rows.
                strLine = Nothing
                ReDim strLine(13)
                strLine(0) = "Gee range = "
                strLine(1) = (2 ^ ((pGRange / 16) + 1)).ToString & "g"
                G.AddLine(strLine)
                strLine = Nothing
                ReDim strLine(13)
                strLine(0) = "Gyro range = "
                strLine(1) = (250 * 2 ^ (GyroRange / 4)).ToString & "°/s"
                G.AddLine(strLine)
            End If

            If cIDBlock.FirmwareVersionNo >= 3.6F Then

                strLine = Nothing
                ReDim strLine(13)
                strLine(0) = "Wet dry logging -  "
                If pWetDryLogged = True Then
                    strLine(1) = "Active"
                Else
                    strLine(1) = "Inhibited"
                End If
                G.AddLine(strLine)
                strLine(0) = "Logging of Dive data -  "
                If pFastInhibit = True Then
                    strLine(1) = "Inhibited"
                Else
                    strLine(1) = "Active"
                End If
                G.AddLine(strLine)

            End If
            G.Text = "Deployment Notebook"
            G.SizeForm(1200, 300)
            G.Visible = True
            G.Top = cIDBlock.frmIDShow.MyBottom
            G.Left = 0
            G.AutoFit()
            ' The right edge is kept so later windows can be placed beside this one.
            pMyWidth = G.Width + G.Left
        End If
    End Sub

    Public Sub CSV(ByRef fn As System.IO.StreamWriter)
        fn.WriteLine("The following data are the Deployment notebook contents")
        ' The three engineering columns must be added to both the header and every row, or the CSV
        ' columns shift.
        If G_HostMode = eHostVersion.EngineeringMode Then
            fn.WriteLine("Start,Stop,Logging Rate,Sensors,Resolution,Fast Rate,Repeat Rate,Repeat Count,Pointer,PA inc,Flags")
        Else
            fn.WriteLine("Start,Stop,Logging Rate,Sensors,Resolution,Fast Rate,Repeat Rate,Repeat Count")
        End If
        For Each _DB As DeploymentBlock In Deploymentblocks
            fn.Write(_DB.StartDate & ",")
            fn.Write(_DB.StopDate & ",")
            fn.Write(_DB.Rate & ",")
            fn.Write(DecipherSensors(_DB.Sensors) & ",")
            fn.Write(_DB.Resolution & ",")
            If _DB.FastRate <> 0 Then
                If (_DB.Flags And 16) Then
                    fn.Write((CInt(32768 / _DB.FastRate)).ToString & "Hz Un-conditional,")
                Else
                    fn.Write((CInt(32768 / _DB.FastRate)).ToString & "Hz,")
                End If
            Else
                fn.Write("Not Set,")
            End If
            fn.Write(_DB.RepeatRate & ",")
            fn.Write(_DB.RepeatCount & ",")
            If G_HostMode = eHostVersion.EngineeringMode Then
                fn.Write(_DB.Pointer & ",")
                fn.Write(_DB.PaInc & ",")
                fn.Write(_DB.Flags & ",")
            End If
            ' Each row ends with a trailing comma before the line break.
            fn.WriteLine()
        Next

        fn.WriteLine()
        fn.WriteLine("Mission Parameters")
        ' Older deployment hosts used a fixed 1.5%. With PressureRange 100 that is 0.015*100*10 =
        ' 15 m.
        If cDiary.DeploymentHost < 6.5 Then
            fn.WriteLine("Dive Termination Percentage = 1.5%")
            fn.WriteLine("Dive Termination Depth = " & (0.015 * cLifeNote.PressureRange * 10) & "m")
        Else
            ' pShallowDepthPercent holds twice the percentage: 3 prints 1.5%, and with
            ' PressureRange 100 the depth is 3/200*100*10 = 15 m.
            fn.WriteLine("Dive Termination Percentage = " & (pShallowDepthPercent / 2) & "%")
            fn.WriteLine("Dive Termination Depth = " & (pShallowDepthPercent / 200 * cLifeNote.PressureRange * 10) & "m")
        End If
        If cLifeNote.AccelType = eAccelType.TwoBytesPerAxisMode Then
            fn.WriteLine("Gee range selected = " & (2 ^ ((pGRange / 16) + 1)).ToString & "g")
            fn.WriteLine("Acceleromter correction = " & IIf(cDeploynote.AccelCorrection, "Enabled", "Disabled"))
            fn.WriteLine("Gyro range selected = " & (250 * 2 ^ (pGyroRange / 4)).ToString & "°/s")
        End If
        If cIDBlock.FirmwareVersionNo >= 3.6F And cLifeNote.TagMode = eTagMode.Fast_Logging Then
            If pWetDryLogged = True Then
                fn.WriteLine("Wet dry logging - Active")
            Else
                fn.WriteLine("Wet dry logging - Inhibited")
            End If
            If pFastInhibit = True Then
                fn.WriteLine("Logging of Dive data - Inhibited")
            Else
                fn.WriteLine("Logging of Dive data - Active")
            End If
        End If
        fn.WriteLine()
        fn.WriteLine()


    End Sub

    ''' <summary>
    ''' Returns True only when every write succeeds. Each write reports True on error, and that ends
    ''' the deploy with False before any later step runs. The note is written only after the flag
    ''' register has been cleared and, under lazy erase, sector one erased.
    ''' </summary>
    Public Function DeployTag(ByVal DeployData As Byte()) As Boolean

        'Routine to deploy the tag
        Dim tmpData As Integer
        Dim cR As New clsRam

        DeployTag = False

        With frmMDIMain
            Select Case cComms.WriteData("Clearing Flags", Gflags, CUShort(0), eWriteOptions.Write_Only)
                Case True : cR.RamSetError("Deployment failed, Tag still running") : Return False
            End Select

            'The tag did not start so the user wants to launch, now if the lazy erase is active then erase sector one before continuing
            If cIDBlock.LazyErase = True Then If cComms.SendcmdBinary(ClsComms.eTagCommands.SPECIAL, 216, 1, ClsComms.eMemLocation.External, ClsComms.CommsType.SendingData) Then cComms.GeneralError("Erasing of first memory sector not completed") : Return False
            If cComms.WriteData("", cIDBlock.DeployNoteOffset, CUShort(DeployData.Length), 1, ClsComms.eMemLocation.External, DeployData) Then cComms.GeneralError("Deployment Data not written to tag") : Return False
            tmpData = Cal_Mode Or &H8
            If cComms.WriteData("", mode, CUShort(tmpData), eWriteOptions.Write_Validate) Then cR.RamSetError("Deployment failed, Tag may not be in correct mode") : Return False
            Normal()
            Return True
        End With

    End Function
    ''' <summary>
    ''' Writes 0x80 to the same register DeployTag cleared. Diary write results do not affect the
    ''' return value, and diary entries are written only for firmware 3 and later.
    ''' </summary>
    Public Function InitiateLogging(ByVal StopLazyErase As Boolean) As Boolean

        'Routine to deploy the tag
        InitiateLogging = False

        If cComms.WriteData("", Gflags, CUShort(&H80), eWriteOptions.Write_Only) Then cRam.RamSetError("Deployment failed. Tag Not started!") : Exit Function

        'Lazy erase needs to be stopped under certain conditions
        If StopLazyErase = True Then
            If cComms.WriteData("", cIDBlock.LazyEraseStateAddr, CUShort(0), eWriteOptions.Write_Only) Then cRam.RamSetError("Failed to halt the Lazy Erase!") : Exit Function
        End If

        If cIDBlock.FirmwareVersionNo >= 3 Then
            cDiary.WriteDiaryEntry(eDiaryType.eDeploy, "Diary update for deployment failed")
            If cIDBlock.IntegratedPopoff = True Then
                cDiary.WriteDiaryEntry(eDiaryType.ePopOffDT, "Diary update For popoff time failed")
            End If
        End If

        Return True
    End Function

#End Region

#Region "Class Methods"
    ''' <summary>
    ''' Returns True when the read call reports True, for a virgin tag, or for a bad count outside
    ''' engineering mode. Otherwise it returns the ExpandDeployNote result, where False means the
    ''' blocks are ready.
    ''' </summary>
    Public Function GetDeployNote() As Boolean
        'Makes sense to read everything at one shot and then fill the blanks

        If cComms.SourceFileName = Nothing Then
            'Read the deployment note from the tag
            If cComms.GetSectorBlockBinary("Reading Deployment Notebook from Tag", cIDBlock.DeployNoteOffset, pDeployNoteSize, pDeployNoteSectors, ClsComms.eMemLocation.External, pDeployNoteData) Then Return True
        Else
            ReDim pDeployNoteData(cIDBlock.TimeSeriesOffset - cIDBlock.DiaryOffset)
            ' In a saved file the note follows the ID block, the RAM image and the life note, at
            ' DeployNoteOffset within that area. Only the first 256 bytes are copied into the
            ' larger buffer.
            Array.ConstrainedCopy(G_abFileData, cIDBlock.Size + cIDBlock.RamSize + cLifeNote.Size + cIDBlock.DeployNoteOffset, pDeployNoteData, 0, 256)
        End If

        'The first 2 bytes = number of entries in the mission note 
        pDeployNoteBlocks = pDeployNoteData(0) + (pDeployNoteData(1) * 256)
        ' Both count bytes at 0xFF mean the note area is cleared. The tag is flagged virgin and
        ' nothing is expanded.
        If pDeployNoteBlocks = 65535 Then
            'In this case this data cleared 
            pVirginTag = True
            Return True
        End If
        pVirginTag = False
        ' Valid counts are 1 to 10. In engineering mode execution continues into expansion
        ' whichever answer is given; only VirginTag differs.
        If pDeployNoteBlocks < 1 Or pDeployNoteBlocks > MAX_BLOCKS Then
            If G_HostMode = eHostVersion.EngineeringMode Then
                If MsgBox("Invalid number blocks in deployment, tag corrupted!" & vbNewLine & "Open as virgin Tag?", vbYesNo) = vbYes Then 'That data is invalid so assume a deployt note never existed
                    pVirginTag = True
                End If
            Else
                MsgBox("Invalid number of blocks in deployment, Tag is corrupt" & vbNewLine & "Please contact TELDENO")
                Return True
            End If
        End If

        Dim i As Integer
        Dim localSize As Integer
        'Get the size used by the deployment blocks
        ' At most ten records fit the note, whatever a corrupt count says.
        For i = 0 To Math.Min(pDeployNoteBlocks, MAX_BLOCKS) - 1
            ' Bytes 24 and 25 of record i are that block's RepeatCount (records start after the
            ' 2-byte count). A count of 3 adds 3 blocks, and a count of 0 still adds 1 for the
            ' block itself.
            localSize = (pDeployNoteData(i * (DSPB_SIZE) + 24) + (pDeployNoteData(i * (DSPB_SIZE) + 25) * 256))
            'Add the size of this block to the total size
            If localSize <> 0 Then
                pTotalBlocks += localSize
            Else
                pTotalBlocks += 1
            End If
        Next

        If ExpandDeployNote() Then Return True Else Return False
    End Function
    Public Function ExpandDeployNote() As Boolean
        'Routine to place the contents of the deployment note into a class format, take account of repeat
        Dim i As Integer = 0
        Dim j As Integer = 0
        Dim tmpDeploymentBlock As DeploymentBlock
        Dim tmpDeploymentBlockExtra As DeploymentBlock
        Dim tmpBlockNo As Integer = 1
        Dim tmpRate As Integer

        Deploymentblocks.Clear()

        Try
            For i = 0 To pDeployNoteBlocks - 1
                tmpDeploymentBlock = Nothing
                tmpDeploymentBlock = New DeploymentBlock
                tmpDeploymentBlock.OriginalBlockNo = i
                tmpDeploymentBlock.MissionBlockNo = tmpBlockNo
                ' Record i starts at byte 2 + 24*i because the first two bytes hold the block
                ' count, so each field below is read at j plus its offset. With at most 10
                ' records, bytes 2 to 241 are used and the settings from byte 242 are never
                ' overlapped.
                j = (i * (DSPB_SIZE))
                tmpDeploymentBlock.TagStartDate = pDeployNoteData(j + 2) + (pDeployNoteData(j + 3) * 256)
                tmpDeploymentBlock.TagStartTime = pDeployNoteData(j + 4) + (pDeployNoteData(j + 5) * 256)
                tmpDeploymentBlock.StartDate = DateAdd(DateInterval.Day, tmpDeploymentBlock.TagStartDate, G_DatumDate)
                ' Tag times count down the minutes left in the day, so the time of day is 1440
                ' minus the stored value. Stored 1440 gives 00:00 and stored 60 gives 23:00.
                tmpDeploymentBlock.StartDate = DateAdd(DateInterval.Minute, 1440 - tmpDeploymentBlock.TagStartTime, tmpDeploymentBlock.StartDate)
                tmpDeploymentBlock.TagStopDate = pDeployNoteData(j + 6) + (pDeployNoteData(j + 7) * 256)
                tmpDeploymentBlock.TagStopTime = pDeployNoteData(j + 8) + (pDeployNoteData(j + 9) * 256)
                tmpDeploymentBlock.StopDate = DateAdd(DateInterval.Day, tmpDeploymentBlock.TagStopDate, G_DatumDate)
                tmpDeploymentBlock.StopDate = DateAdd(DateInterval.Minute, 1440 - tmpDeploymentBlock.TagStopTime, tmpDeploymentBlock.StopDate)
                tmpDeploymentBlock.Rate = pDeployNoteData(j + 10) + (pDeployNoteData(j + 11) * 256)
                ' The pointer is little-endian over four bytes, summed as Double so a top byte of
                ' 128 or more cannot overflow Integer before it is stored in the Long.
                tmpDeploymentBlock.Pointer = pDeployNoteData(j + 12) + (pDeployNoteData(j + 13) * 256.0) + (pDeployNoteData(j + 14) * 256 ^ 2) + (pDeployNoteData(j + 15) * 256 ^ 3)
                tmpDeploymentBlock.PaInc = pDeployNoteData(j + 16)
                tmpDeploymentBlock.Sensors = pDeployNoteData(j + 17)
                tmpDeploymentBlock.Flags = pDeployNoteData(j + 18)
                ' Bits 5 and 6 of Flags pick the resolution, and the mask's four values are all
                ' covered. Active sensors = PaInc*8 / (4*resolution): PaInc 15 at 10 bits gives
                ' 120/40 = 3.
                Select Case tmpDeploymentBlock.Flags And RESMASK
                    Case RES10BIT : tmpDeploymentBlock.Resolution = 10 : tmpDeploymentBlock.BlocksActiveSensors = CInt((tmpDeploymentBlock.PaInc * 8) / (SAMPLES_PER_PACKET * tmpDeploymentBlock.Resolution))
                    Case RES12BIT : tmpDeploymentBlock.Resolution = 12 : tmpDeploymentBlock.BlocksActiveSensors = CInt((tmpDeploymentBlock.PaInc * 8) / (SAMPLES_PER_PACKET * tmpDeploymentBlock.Resolution))
                    Case RES8BIT : tmpDeploymentBlock.Resolution = 8 : tmpDeploymentBlock.BlocksActiveSensors = CInt((tmpDeploymentBlock.PaInc * 8) / (SAMPLES_PER_PACKET * tmpDeploymentBlock.Resolution))
                    Case RESSPECIAL : tmpDeploymentBlock.Resolution = 0 : tmpDeploymentBlock.BlocksActiveSensors = 1
                End Select
                tmpDeploymentBlock.PreTrigBytes = pDeployNoteData(j + 19)
                tmpDeploymentBlock.FastRate = pDeployNoteData(j + 20) + (pDeployNoteData(j + 21) * 256)
                tmpDeploymentBlock.RepeatRate = pDeployNoteData(j + 22) + (pDeployNoteData(j + 23) * 256)
                tmpDeploymentBlock.RepeatCount = pDeployNoteData(j + 24) + (pDeployNoteData(j + 25) * 256)
                ' Size is seconds divided by Rate, giving samples, then whole packets of 4 samples
                ' times PaInc bytes. For one day at rate 10: 86400/10 = 8640 samples, 2160
                ' packets, times PaInc 15 = 32400 bytes. A Rate of 0 gives a non-finite quotient
                ' whose conversion to Long throws, and the Catch then reports failure.
                tmpDeploymentBlock.Size = (DateDiff(DateInterval.Second, tmpDeploymentBlock.StartDate, tmpDeploymentBlock.StopDate) / tmpDeploymentBlock.Rate)
                tmpDeploymentBlock.Size = Int(tmpDeploymentBlock.Size / SAMPLES_PER_PACKET) * tmpDeploymentBlock.PaInc
                Deploymentblocks.Add(tmpDeploymentBlock)
                If tmpDeploymentBlock.RepeatCount Then
                    tmpRate = tmpDeploymentBlock.RepeatRate
                    tmpBlockNo += 1
                    ' A RepeatCount of 1 adds no copies. j is reused as the loop counter here,
                    ' which is safe only because it is reassigned at the top of each outer pass.
                    For j = 1 To tmpDeploymentBlock.RepeatCount - 1
                        tmpDeploymentBlockExtra = Deploymentblocks(Deploymentblocks.Count - 1).Clone
                        With Deploymentblocks(Deploymentblocks.Count - 1)
                            ' Each copy is shifted from the previous entry in the list, not from
                            ' the original, so copy n lands n*RepeatRate minutes after it. Because
                            ' times count down, the minutes are subtracted. A result of 0 or less
                            ' wraps to the next day: 22:20 (stored 80) plus 200 minutes gives
                            ' -120, which becomes stored 1320, i.e. 02:00 the next day.
                            tmpDeploymentBlockExtra.TagStartDate = .TagStartDate + Int(tmpRate / 1440)
                            tmpDeploymentBlockExtra.TagStartTime = .TagStartTime - (tmpRate Mod 1440)
                            If tmpDeploymentBlockExtra.TagStartTime <= 0 Then
                                tmpDeploymentBlockExtra.TagStartTime += 1440
                                tmpDeploymentBlockExtra.TagStartDate += 1
                            End If
                            tmpDeploymentBlockExtra.StartDate = DateAdd(DateInterval.Day, tmpDeploymentBlockExtra.TagStartDate, G_DatumDate)
                            tmpDeploymentBlockExtra.StartDate = DateAdd(DateInterval.Minute, 1440 - tmpDeploymentBlockExtra.TagStartTime, tmpDeploymentBlockExtra.StartDate)
                            tmpDeploymentBlockExtra.TagStopDate = .TagStopDate + Int(tmpRate / 1440)
                            tmpDeploymentBlockExtra.TagStopTime = .TagStopTime - (tmpRate Mod 1440)
                            If tmpDeploymentBlockExtra.TagStopTime <= 0 Then
                                tmpDeploymentBlockExtra.TagStopTime += 1440
                                tmpDeploymentBlockExtra.TagStopDate += 1
                            End If
                            tmpDeploymentBlockExtra.StopDate = DateAdd(DateInterval.Day, tmpDeploymentBlockExtra.TagStopDate, G_DatumDate)
                            tmpDeploymentBlockExtra.StopDate = DateAdd(DateInterval.Minute, 1440 - tmpDeploymentBlockExtra.TagStopTime, tmpDeploymentBlockExtra.StopDate)
                            ' Copies are laid back to back in memory, each starting where the
                            ' previous one's Size ends.
                            tmpDeploymentBlockExtra.Pointer = .Pointer + .Size
                            ' A value of -1 marks an expanded copy. Show prints "~" for it and CSV
                            ' prints -1.
                            tmpDeploymentBlockExtra.RepeatRate = -1
                            tmpDeploymentBlockExtra.RepeatCount = -1
                            tmpDeploymentBlockExtra.MissionBlockNo = tmpBlockNo
                            Deploymentblocks.Add(tmpDeploymentBlockExtra)
                            tmpBlockNo += 1
                        End With
                    Next
                Else
                    tmpBlockNo += 1
                End If
                'Intentionally skipping the 27th byte which is the pre trig time
            Next

            pAccelCorrection = IIf(pDeployNoteData(242) <> 1, False, True)
            ' Mask 48 keeps bits 4 and 5 for the gee range; display uses 2^(v/16+1), so 0, 16, 32
            ' and 48 give 2, 4, 8 and 16 g. Mask 12 keeps bits 2 and 3 for the gyro; 250*2^(v/4)
            ' gives 250, 500, 1000 and 2000 °/s.
            pGRange = (pDeployNoteData(243) And 48)
            pGyroRange = (pDeployNoteData(243) And 12)

            ' Bit 6 sets wet/dry logging and bit 7 inhibits dive data; any nonzero result converts
            ' to True.
            pWetDryLogged = pDeployNoteData(243) And 64
            pFastInhibit = pDeployNoteData(243) And 128

            pWetThreshHold = pDeployNoteData(246) + (pDeployNoteData(247) * 256)
            pShallowDepthADC = pDeployNoteData(248) + (pDeployNoteData(249) * 256)
            pShallowCount = pDeployNoteData(250) + (pDeployNoteData(251) * 256)
            'To express the shallow depth percentage as an integer, divide by 2. (payload software divideds by 2 to fit inti one byte)
            pShallowDepthPercent = pDeployNoteData(244) - Math.Abs(TERMINATION_PERCENT_MIN)

            'Capture the FastLog pointer
            If pDeployNoteData(255) < 128 Then
                ' Bytes 252 to 255 hold the pointer little-endian, assembled from the top byte
                ' down. A top byte under 128 keeps the result a positive Integer. When the top bit
                ' is set, both pointer fields keep their previous values.
                pFastLogPointer = pDeployNoteData(255)
                pFastLogPointer = (pFastLogPointer * 256 + pDeployNoteData(254))
                pFastLogPointer = (pFastLogPointer * 256 + pDeployNoteData(253))
                pFastLogPointer = (pFastLogPointer * 256 + pDeployNoteData(252))
                'Preservation
                pDeployedFastLogPtr = pFastLogPointer
            End If

            ' Bit 0 of the tag mode matches eDeploymentMode.Calibration.
            If (cRam.GetTagMode() And 1) Then
                pDeploymentMode = eDeploymentMode.Calibration
            Else
                pDeploymentMode = eDeploymentMode.Normal
            End If

            'Populate the deployment start and end date
            Dim _deploymentStart, _deploymentEnd As Date

            _deploymentStart = Nothing
            _deploymentEnd = Nothing
            ' An empty list makes this index throw, and the Catch returns True.
            _deploymentStart = Deploymentblocks(0).StartDate
            _deploymentEnd = Deploymentblocks(0).StopDate
            For k As Integer = 0 To Deploymentblocks.Count - 1
                _deploymentStart = IIf(Deploymentblocks(k).StartDate < _deploymentStart, Deploymentblocks(k).StartDate, _deploymentStart)
                _deploymentEnd = IIf(Deploymentblocks(k).StopDate > _deploymentEnd, Deploymentblocks(k).StopDate, _deploymentEnd)
            Next

            pDeploymentStart = _deploymentStart
            pDeploymentEnd = _deploymentEnd

            ' False means success here. Any exception during expansion returns True, and the list
            ' may then be partly filled.
            Return False
        Catch ex As Exception
            Return True
        End Try

    End Function

    Public Function MapTimeSeriesData(ByVal BlockSize As Integer) As Boolean
        'Procedure calculates and populates the membership of the timeseries in the saved object and populates the standing data structures
        Dim i As Integer
        Dim StartBlock As Integer
        Dim EndBlock As Integer


        If cDeploynote.DeploymentMode = clsDeployNote.eDeploymentMode.Calibration Then
            'Calibration mode is a special case
            With Deploymentblocks(0)
                .Holding = cIDBlock.CalibrationEndPtrAddr
                cRam.GetRamValue(CInt(.Holding), clsRam.FetchSize.FetchLong, .Holding)

                'Rewind t the start of Calibration data
                .Holding = (.Holding - cIDBlock.TimeSeriesOffset)
            End With
        Else
            'First we need to know how much time series data is actually available up to now
            For Each D As DeploymentBlock In Deploymentblocks
                'If the start date is in the future then we have no time series data available
                If D.TagStartDate > cRam.TagDate Then
                    D.Holding = 0
                    Continue For
                ElseIf D.TagStartDate = cRam.TagDate And D.TagStartTime <= cRam.TagTime Then
                    D.Holding = 0
                    Continue For
                End If
                ' Holding is first the elapsed seconds, taken as day plus fraction of day. Start
                ' day 100 at 00:00 (100.0) to day 101 at 12:00 (101.5) gives 1.5*86400 = 129600 s.
                If D.TagStopDate > cRam.TagDate Then
                    'The end date of this block is in the future so we need to consider how much data has been written to the tag
                    'The available days are now - start date, and also now.time - start.. in minutes
                    '1==>1440 minutes
                    D.Holding = ((cRam.TagDate + ((1440 - cRam.TagTime) / 1440)) - (D.TagStartDate + ((1440 - D.TagStartTime) / 1440))) * 1440 * 60
                ElseIf D.TagStopDate = cRam.TagDate And D.TagStopTime < cRam.TagTime Then
                    'The end date of this block is Today But the time is in the future again as above but take time only into account here
                    D.Holding = ((cRam.TagDate + ((1440 - cRam.TagTime) / 1440)) - (D.TagStartDate + ((1440 - D.TagStartTime) / 1440))) * 1440 * 60
                Else
                    'Calculate differential in seconds for this block, then convert to samples
                    'that is stop date(B) - start date (B) + 1 as the samples are logged past the 00:01 point
                    D.Holding = ((D.TagStopDate + ((1440 - D.TagStopTime) / 1440)) - (D.TagStartDate + ((1440 - D.TagStartTime) / 1440))) * 1440 * 60
                End If
                ' For 10-bit, rate 10, 3 sensors: 129600/10 = 12960 samples, *10/8 = 16200, *3 =
                ' 48600 bytes. Holding is a Long, so each step rounds. With Resolution 0 it stays
                ' in seconds.
                If D.Resolution Then
                    'if resolution = 0 then we have the special times and the TS data is calculated differently
                    'Special case for special times.. size is in bytes here
                    'Calculate the number of samples in this block
                    D.Holding = D.Holding / D.Rate
                    D.NoOfSamples = D.Holding
                    D.NoOfSamples = Int(D.NoOfSamples / SAMPLES_PER_PACKET) * SAMPLES_PER_PACKET
                    'Compute the size of the block in bytes assuming that there are 4 samples per packet
                    D.Holding = D.Holding * D.Resolution / 8
                    D.Holding = D.Holding * D.BlocksActiveSensors
                End If

            Next
        End If

        'Only concerned with the live ones now
        For Each D As DeploymentBlock In Deploymentblocks
            ' Every memory block touched by the data is marked, both ends included. With BlockSize
            ' 4096, Pointer 10000 and Holding 5000, blocks 2 and 3 are marked.
            If D.Holding Then
                StartBlock = Int(D.Pointer / BlockSize)
                EndBlock = Int((D.Pointer + D.Holding) / BlockSize)
                For i = StartBlock To EndBlock
                    G_DownLoadMap(i) = eMemMapCodes.Needs_Download
                    G_DownloadMap2(i, 0) = eMemMapCodes.Needs_Download
                Next
            End If
        Next


        ' Always returns False.
        MapTimeSeriesData = False
    End Function

    ''' <summary>
    ''' Indexes the expanded list, so repeat copies count as entries, unlike OriginalBlockNo.
    ''' </summary>
    Default Public ReadOnly Property GetBlockInfo(ByVal blockno As Integer) As DeploymentBlock
        Get
            Return Deploymentblocks(blockno)
        End Get
    End Property

    Public ReadOnly Property GetNoOfBlocks() As Integer
        Get
            Return Deploymentblocks.Count
        End Get
    End Property


    ''' <summary>
    ''' Repeat copies are in the list, so their Size counts too.
    ''' </summary>
    Public Function GetMemoryUsed() As Long

        Dim lMemoryUsed As Long = 0
        'Routine return the amount of memory used by any deployment
        For Each _DB As DeploymentBlock In DeploymentBlockData
            lMemoryUsed += _DB.Size

        Next
        Return lMemoryUsed
    End Function

#End Region

#Region "Tag commands"
    ''' <summary>
    ''' The values must match bit 0 of the tag mode flags read from RAM.
    ''' </summary>
    Public Enum eDeploymentMode
        'These modes have to be maintained and fit data held in the flags register of the ram
        Normal = &H0
        Calibration = &H1
    End Enum
#End Region

#Region "Data pertinent to Deployment Notes"

    'The data associated with this class

    ' Mission Note is held over the first 10 Deployments stored on the Tag
    'Contains Date Started and a time series format.

#End Region

End Class
