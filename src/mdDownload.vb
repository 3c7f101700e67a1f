Option Explicit On
Module mdDownload

    'hold information about each sensors abilities
    Structure SensorInfo
        Dim Enabled As Boolean
        Dim sensortype As eSensorType
        Dim SensorName As String
        Dim FileName As String
        ''' <summary>
        ''' The bytes one sensor takes for its four samples in a packet: 4, 5 or 6 at 8, 10 or 12
        ''' bits.
        ''' </summary>
        Dim BytePerSampleSet As Integer
        ''' <summary>
        ''' The four raw samples of the current packet, scaled to the 12-bit range.
        ''' </summary>
        Dim SampleSet() As Integer
        Dim EngValues() As Single
        Dim CorrectedSet() As Single
        ''' <summary>
        ''' The time of the first sample in the current packet.
        ''' </summary>
        Dim TimeStamp As Date
        Dim CorrectedParam As Double
        Dim Binary_Writer As System.IO.BinaryWriter
        Dim CSV_Writer As System.IO.TextWriter
    End Structure

    ''' <summary>
    ''' Set by DownloadSetUp and written into the CSV header by WriteFileHeader.
    ''' </summary>
    Public TagComment As String = Nothing ' the comment that is put at the beginning of an output file
    Dim foscount As Integer = 0 ' this is the frac of second but since rolled into the first sample point delivered
    ''' <summary>
    ''' Selects the fast log branch in WriteBlockHeader.
    ''' </summary>
    Private DiveData As Boolean ' set true if the data bieng output is dive data
    ''' <summary>
    ''' The CSV output writer. It is opened in OutputData and must be open before any header or data
    ''' writer runs.
    ''' </summary>
    Private HeaderName As System.IO.StreamWriter

    ''' <summary>
    ''' The minimum sample count a fast log needs to be written. A negative value from the dialog
    ''' means cancel.
    ''' </summary>
    Private FastSampleLimit As Integer
    Private Download_type As eLoggingMode
    'this function downloads both the binary image and then does the CSV output.
    Public Function DownloadData(ByVal DownLoadType As eLoggingMode, ByRef DownLoadFileName As String) As Boolean

        ' Returns True when the download fails or is cancelled, and False when it completes. For
        ' the non-normal modes, DownLoadFileName comes in as a folder path and goes back out as
        ' the full .bin path.
        Dim Bin_File_Name As String
        Dim Bin_FileStream As System.IO.FileStream
        Dim Bin_Writer As System.IO.BinaryWriter

        Dim DeployMode As Boolean
        ' Bit 0 of the tag mode is set for air test, calibration, verification and XT calibration
        ' logging, and clear for normal logging. DownloadSetUp and SortSensors both rely on this
        ' bit.
        DeployMode = (cRam.GetTagMode And 1) <> 0
        ' error on comms
        If cComms.Connect(False) Then
            Return True
        End If

        'check if everthing is OK
        If DownloadSetUp(DownLoadType, DownLoadFileName, DeployMode) Then
            Return True
        End If

        FrmWorkingForm.Show()

        ' start the downloading proccess
        FrmWorkingForm.Prompt("Starting Download")

        HourGlass()

        'this section is to enable the download of the Eng log as well as the normal logs. 
        'the CSV file will have been extracted as part of the deployed mode download.
        If G_DownloadMap2 Is Nothing Then
            Try
                'remove the file if it exists and has been loaded from the data base
                If FileIO.FileSystem.FileExists(DownLoadFileName) Then
                    FileIO.FileSystem.DeleteFile(DownLoadFileName)
                End If
            Catch ex As Exception
                MsgBox("Problem creating new binary file" & DownLoadFileName, MsgBoxStyle.Information)
                Return True
            End Try
        End If

        ' here we want to get the download type based on tag mode. Mode 0 tag we can download the other logs but mode 1 tag, the  logs are lost.
        Bin_File_Name = DownLoadFileName
        ' add the ID block first as we know it is always at address zero. But only if the file is new
        If G_DownloadMap2 Is Nothing Then
            ' Create truncates any existing file. The ID block, RAM and life note must go first
            ' and in this order, because OutputData seeks past exactly these three.
            Bin_FileStream = New System.IO.FileStream(Bin_File_Name, IO.FileMode.Create)

            Bin_Writer = New System.IO.BinaryWriter(Bin_FileStream)

            Try
                cIDBlock.BinDump(Bin_Writer)
                cRam.BinDump(Bin_Writer)
                cLifeNote.BinDump(Bin_Writer)
                Bin_Writer.Close()
            Catch ex As Exception
                Bin_Writer.Close()
                ' The half-written file is deleted so that no file is left without its header
                ' blocks.
                FileIO.FileSystem.DeleteFile(Bin_File_Name)
                MsgBox(ex.Message)
                Normal()
                Return True
            End Try
        End If

        ' now to start the download proccess
        ' we know that blocks of 8K can be read, start with this block size
        'and produce a map of the download
        FrmWorkingForm.Prompt("Mapping data to download")
        FrmWorkingForm.SetProgressLimit(4)

        ' the download block size can either be 8K or 32k depending on the comms speed
        ' as well as the the comms speed can change after the tag successfully calibrated
        ' we downlaod the data in 8K chunks so as to speed up data down load rates
        ' however when it comes to performing the calibration the comms rate can increate so we set the block size to 32K
        Dim DownloadBlockSize As Integer = G_DOWNLOAD_BLOCK_SIZE
        ' A block is 32768 bytes at high speed, so the same 4194304 byte tag needs only 128
        ' blocks.
        If cComms.TagCommsSpeed = ClsComms.eCommsSpeed.HighSpeed Then
            DownloadBlockSize = G_DOWNLOAD_BLOCK_SIZE_HIGHSPEED
            ' set the comms to the high speed rate
            If cComms.SetSystemBaudRate(ClsComms.eCommsSpeed.HighSpeed) Then
                MessageBox.Show("Problem setting high speed", "Baud rate Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return True
            End If

        End If

        ' Holds one entry per block. 4194304 tag bytes in 8192 byte blocks give an upper bound of
        ' 511, which is 512 blocks.
        ReDim G_DownLoadMap(((cIDBlock.TotalTagBytes / DownloadBlockSize) - 1))
        If G_DownloadMap2 Is Nothing Then
            ' Column 0 holds what a block contains (0 blank, 1 time series, 2 fast log, 3 diary).
            ' Column 1 is set to 7 once the block has been written to the file.
            ReDim G_DownloadMap2(((cIDBlock.TotalTagBytes / DownloadBlockSize) - 1), 1)
        End If
        FrmWorkingForm.UpdateProgress(1)
        ' The deploy note's block is marked as type 1, so it is read raw from the tag along with
        ' the time series data.
        G_DownLoadMap(CInt(cIDBlock.DeployNoteOffset / DownloadBlockSize)) = eMemMapCodes.Needs_Download
        G_DownloadMap2(CInt(cIDBlock.DeployNoteOffset / DownloadBlockSize), 0) = eMemMapCodes.Needs_Download

        ' now map the rest of the download
        If cDiary.MapDiary(DownloadBlockSize) Then

            MessageBox.Show("Problem mapping the diary", "Mapping Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            frmMDIMain.MDIStatusStrip.Text = Nothing
            FrmWorkingForm.Close()
            Return True
        Else
            FrmWorkingForm.UpdateProgress(2)

            If cDeploynote.MapTimeSeriesData(DownloadBlockSize) Then
                MessageBox.Show("Problem mapping the time series data", "Mapping Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                frmMDIMain.MDIStatusStrip.Text = Nothing
                FrmWorkingForm.Close()
                Return True
            Else
                FrmWorkingForm.UpdateProgress(3)

                If cDiveLogs.MapDiveData(DownloadBlockSize) Then
                    MessageBox.Show("Problem mapping the fast log data", "Mapping Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    frmMDIMain.MDIStatusStrip.Text = Nothing
                    FrmWorkingForm.Close()
                    Return True

                Else
                    FrmWorkingForm.UpdateProgress(4)
                    'and now to start the download
                    Dim FF As Integer = 0
                    ' Blank blocks are written as a full block of FF bytes, not skipped. This
                    ' keeps each later block at its tag address, plus the header size, in the
                    ' file.
                    Dim BlankSector(0 To DownloadBlockSize - 1) As Byte
                    Do Until FF > BlankSector.GetUpperBound(0)
                        BlankSector(FF) = 255
                        FF = FF + 1
                    Loop
                    ' Append places the memory blocks straight after the header blocks written
                    ' above, or after the blocks written by an earlier pass.
                    Bin_FileStream = New System.IO.FileStream(Bin_File_Name, IO.FileMode.Append)
                    Bin_Writer = New System.IO.BinaryWriter(Bin_FileStream)

                    FrmWorkingForm.SetProgressLimit(CInt(cIDBlock.TotalTagBytes / DownloadBlockSize))
                    FrmWorkingForm.UpdateProgress(0)
                    FrmWorkingForm.Prompt(Nothing)
                    Dim DR() As Byte = Nothing

                    For OuterLoop = 0 To G_DownLoadMap.GetUpperBound(0)
                        Select Case G_DownloadMap2(OuterLoop, 0)
                            Case Is = eMemMapCodes.Blank ' unused or blank memory, write ones to the file save time
                                If G_DownloadMap2(OuterLoop, 1) = eMemMapCodes.Block_Downloaded Then ' block already downloaded
                                Else
                                    FrmWorkingForm.Prompt("Downloading Block " + (OuterLoop + 1).ToString + " of " + (G_DownLoadMap.GetUpperBound(0) + 1).ToString)
                                    Bin_Writer.Write(BlankSector)
                                    G_DownloadMap2(OuterLoop, 1) = eMemMapCodes.Block_Downloaded
                                End If

                            Case Is = eMemMapCodes.Needs_Download ' time series data
                                If G_DownloadMap2(OuterLoop, 1) = eMemMapCodes.Block_Downloaded Then ' block already downloaded
                                Else
                                    ' Returns True on failure. Blocks already flagged 7 stay
                                    ' flagged, so a later call that still has the map set skips
                                    ' them.
                                    If cComms.GetSectorBlockBinary(Nothing, OuterLoop * DownloadBlockSize, CUShort(DownloadBlockSize), 1, ClsComms.eMemLocation.External, DR) Then
                                        Bin_Writer.Close()
                                        MessageBox.Show("Problem in downloading the tag, download aborted", "Downloading Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        FrmWorkingForm.Close()
                                        Return True
                                    Else
                                        FrmWorkingForm.Prompt("Downloading Block " + (OuterLoop + 1).ToString + " of " + (G_DownLoadMap.GetUpperBound(0) + 1).ToString)
                                        Bin_Writer.Write(DR)
                                        G_DownloadMap2(OuterLoop, 1) = eMemMapCodes.Block_Downloaded
                                    End If
                                End If
                            Case Is = eMemMapCodes.FastLog_Index_Block 'fast log data
                                If G_DownloadMap2(OuterLoop, 1) = eMemMapCodes.Block_Downloaded Then ' block already downloaded
                                Else
                                    ' This block's content is written by cDiveLogs.BinDump and is
                                    ' not read with GetSectorBlockBinary.
                                    If cDiveLogs.BinDump(Bin_Writer) Then
                                        Bin_Writer.Close()
                                        MessageBox.Show("Problem writing the fast log index", "Downloading Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        FrmWorkingForm.Close()
                                        Return True
                                    Else

                                        G_DownloadMap2(OuterLoop, 1) = eMemMapCodes.Block_Downloaded
                                    End If
                                End If
                            Case Is = eMemMapCodes.Diary_Block 'diary
                                ' The diary is dumped once. The flagging below runs even when it
                                ' was already written.
                                If Not G_DownloadMap2(OuterLoop, 1) = eMemMapCodes.Block_Downloaded Then ' block already downloaded

                                    If cDiary.BinDump(Bin_Writer) Then
                                        Bin_Writer.Close()
                                        MessageBox.Show("Problem writing the diary", "Downloading Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                        FrmWorkingForm.Close()
                                        Return True

                                    End If

                                End If
                                'flag all the sectors up to the single bytes as done
                                OuterLoop = cIDBlock.DeployNoteOffset / DownloadBlockSize - 1
                                ' The assignment above changes the For variable itself, so the
                                ' loop carries on from OuterLoop + 1, the block holding the deploy
                                ' note. With a 65536 byte DeployNoteOffset and 8192 byte blocks,
                                ' OuterLoop becomes 7, blocks 0 to 7 are flagged with 7 and the
                                ' next pass handles block 8. Every block before the deploy note is
                                ' treated as covered by the diary dump.
                                For i = 0 To OuterLoop
                                    G_DownloadMap2(i, 1) = eMemMapCodes.Block_Downloaded
                                Next
                        End Select

                        ' Below block 200 every block updates the progress bar; after that only
                        ' every 200th block does.
                        If OuterLoop < 200 Then
                            FrmWorkingForm.UpdateProgress(OuterLoop)
                        Else
                            'reducing the load on the progress bar object which grows to consume the cpu
                            If (OuterLoop Mod 200) = 0 Then
                                FrmWorkingForm.UpdateProgress(OuterLoop)
                            End If
                        End If
                    Next

                    ' The baud rate is set back before the calibration tables are read, so they
                    ' are always fetched at the low rate.
                    If cComms.SystemBaudRate = ClsComms.eCommsSpeed.HighSpeed Then
                        ' put the comms back to a reliable rate
                        cComms.SetSystemBaudRate(ClsComms.eCommsSpeed.LowSpeed)
                    End If

                    'and now as calibration tables have been written we add them on the end.
                    Try
                        FrmWorkingForm.Prompt("Finalising data download")
                        FrmWorkingForm.SetProgressLimit(4)
                        ' Get_Cal_Tables returns True on failure. The throw reuses the single
                        ' Catch path. The tables are appended after the last memory block.
                        If cCalTables.Get_Cal_Tables(Nothing) Then
                            Throw New ArgumentException("Could not get calibration tables")

                        Else
                            cCalTables.BinDump(Bin_Writer)

                        End If
                    Catch ex As Exception
                        Bin_Writer.Close()
                        MessageBox.Show("Problem completeing download", "Downloading Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        FrmWorkingForm.Close()
                        Return True

                    End Try
                    Bin_Writer.Close()

                End If
            End If
        End If
        'and now we should be done
        Return False

    End Function


    'this function determines if the download should take place based on the Download type
    Private Function DownloadSetUp(ByVal DownLoadType As eLoggingMode, ByRef DownLoadFileName As String, ByVal DeployMode As Boolean) As Boolean

        ' Returns True to stop the download. For non-normal modes, a valid folder gets
        ' TagID_date.bin appended to DownLoadFileName.
        Dim DateNow As String = GetNowDate()
        ' output the tag comment
        ' get a comment for the bin file

        Select Case DownLoadType
            Case Is = eLoggingMode.AirTest
                If DeployMode Then
                    'Check that the downlad folder is appropriate
                    If ValidFolder(DownLoadFileName, "Air Test") Then
                        MsgBox("Attempting Airtest download into invalid folder")
                        Return True
                    End If
                    DownLoadFileName = DownLoadFileName + cLifeNote.TagID + "_" + DateNow + ".bin"

                    TagComment = "NOTE :- This tag was running an Air Test in Calibration Mode"
                Else
                    MsgBox("Trying to perform a Airtest download on a tag that" + vbNewLine + "has been deployed in Normal logging mode!")
                    Return True
                End If


            Case Is = eLoggingMode.Calibration
                If DeployMode Then
                    'Check that the downlad folder is appropriate
                    If ValidFolder(DownLoadFileName, "Calibrations") Then
                        MsgBox("Attempting Calibration download into invalid folder")
                        Return True
                    End If
                    DownLoadFileName = DownLoadFileName + cLifeNote.TagID + "_" + DateNow + ".bin"
                    ' output the tag comment

                    TagComment = "NOTE :- This tag was running in Calibration Mode"
                    'put the atromspheric pressure in the tag
                    cLifeNote.AtmosPressure = G_CalAtmospheric
                    cLifeNote.TempOffset = G_TemperatureOffset
                    ' The atmospheric pressure and temperature offset are posted to the tag before
                    ' its binary image is taken.
                    If cLifeNote.SetLifeNote(False) Then
                        MsgBox("Unable to post atmospheric pressure to tag")
                        Return True
                    End If
                Else
                    MsgBox("Trying to perform a Calibration download on a tag that" + vbNewLine + "has been deployed in Normal logging mode!")
                    Return True
                End If

            Case Is = eLoggingMode.Verification
                If DeployMode Then
                    'Check that the downlad folder is appropriate
                    If ValidFolder(DownLoadFileName, "Verifications") Then
                        MsgBox("Attempting Verification download into invalid folder")
                        Return True
                    End If
                    DownLoadFileName = DownLoadFileName + cLifeNote.TagID + "_" + DateNow + ".bin"
                    TagComment = "NOTE :- This Tag was running in Verification Mode"
                Else
                    MsgBox("Trying to perform a Verification download on a tag that" + vbNewLine + "has been deployed in Normal logging mode!")
                    Return True
                End If ' output the tag comment


            Case Is = eLoggingMode.XT_Calibration
                If DeployMode Then
                    'Check that the downlad folder is appropriate
                    If ValidFolder(DownLoadFileName, "Calibrations") Then
                        MsgBox("Attempting Calibration download into invalid folder")
                        Return True
                    End If
                    DownLoadFileName = DownLoadFileName + cLifeNote.TagID + "_" + DateNow + "_XT.bin"

                    TagComment = "NOTE :- This tag was running in XT Calibration Mode"
                    cLifeNote.TempOffset = G_TemperatureOffset
                    If cLifeNote.SetLifeNote(False) Then
                        MsgBox("Unable to post temperature offset to the tag")
                        Return True
                    End If
                Else
                    MsgBox("Trying to perform a Calibration download on a tag that" + vbNewLine + "has been deployed in Normal logging mode!")
                    Return True
                End If


            Case Is = eLoggingMode.Normal
                If DeployMode Then
                    MsgBox("Trying to perform a Normal download on a tag that" + vbNewLine + "has been deployed in Calibration/Verification logging mode!")
                    Return True
                Else
                    ' get a comment for the calibration
                    TagComment = InputBox("Enter comment to be stored at head of file", "Enter comment", "Downloaded on " & DateNow)
                    ' InputBox gives an empty string on Cancel. An empty string equals Nothing in
                    ' a VB string compare, so both a blank comment and Cancel stop the download.
                    If TagComment = Nothing Then Return True
                End If ' output the tag comment

        End Select
        Return False ' if we get this far the above tests passed

    End Function
    'this function checks that the downlad folder is approriate for the download
    'note :- this functionality might need to be elswhere but is placed here for timeing requirement
    Private Function ValidFolder(ByVal DownLoadPath As String, ByVal NamePart As String) As Boolean
        'check the folder name is appropriate
        Dim ProminentFolder As String ' this is the folder that should be the name time stamp
        Dim Folders() As String
        ' Returns True when the folder is wrong. The folder name must be NamePart followed by any
        ' 11 characters, the length of "_00_00_0000". The characters after NamePart are not
        ' checked.
        ProminentFolder = NamePart & "_00_00_0000"
        Folders = DownLoadPath.Split("\"c)
        ' The second to last element is the last folder only when the path ends with a backslash.
        ' For "X\Calibrations_00_00_0000\" the split ends in an empty string. The path must
        ' contain at least one backslash.
        If Len(Folders(Folders.GetUpperBound(0) - 1)) < Len(ProminentFolder) Then
            Return True
        Else
            ProminentFolder = Folders(Folders.GetUpperBound(0) - 1)
            ProminentFolder = Left(ProminentFolder, (Len(ProminentFolder) - Len("_00_00_0000")))
            If Not (ProminentFolder = NamePart) Then
                Return True
            End If
        End If
        Return False

    End Function

    ''' <summary>
    ''' Always returns False. HeaderName must already be open. The sections are written in the order
    ''' the CSV report shows them.
    ''' </summary>
    Public Function WriteFileHeader(ByVal FPath As String, ByVal DownLoadType As eLoggingMode) As Boolean

        'write of file headers
        HeaderName.WriteLine("Data for Tag " & cLifeNote.TagID & " which is a " & cIDBlock.TagType.ToString)
        HeaderName.WriteLine("File created using G5 Host version " & My.Application.Info.Version.ToString)
        HeaderName.WriteLine()
        HeaderName.WriteLine("Comment :- " & TagComment)
        HeaderName.WriteLine()

        cIDBlock.CSV(HeaderName)
        cRam.CSV(HeaderName)
        cLifeNote.CSV(HeaderName)
        cDeploynote.CSV(HeaderName)
        cDiary.CSV(HeaderName)


        Return False

    End Function
    'this opens the binary file to extract the data to a CSV file
    Public Function OutputData(ByVal binfile As String, ByVal OutputType As eLoggingMode, ByRef DeploymentBlocks As List(Of clsDeployNote.DeploymentBlock), ByRef DiveLogs As List(Of clsDiveLogs.SingleDive)) As Boolean

        ' Returns True when the user cancels the fast log filter or the header fails. Returns
        ' False when it completes or when the user declines to overwrite the CSV. The CSV takes
        ' the .bin file's folder and name.
        Dim CSVfile As String = Nothing
        Dim Block1 As clsDeployNote.DeploymentBlock


        Dim DiveBlock1 As clsDiveLogs.SingleDive

        Dim SampleCount As Integer
        Dim sensors(0 To cIDBlock.NoOfSensors - 1) As SensorInfo

        Dim buffer() As Byte
        Dim TotalPackets As Integer = 0
        ' Open throws if the binary file does not exist.
        Dim fs1 As New System.IO.FileStream(binfile, IO.FileMode.Open)
        Dim br1 As New System.IO.BinaryReader(fs1)
        Dim frac As Integer ' this makes allowance for the frac second offset in the first frame of fast logging

        CSVfile = System.IO.Path.GetDirectoryName(binfile) & "\" & System.IO.Path.GetFileNameWithoutExtension(binfile) & ".csv"

        If FileIO.FileSystem.FileExists(CSVfile) Then
            If MessageBox.Show("File " & CSVfile & " already exists." & vbNewLine & "Do you want to replace it?", "Replace file", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                br1.Close()
                Return False
            End If
        End If

        FrmWorkingForm.Prompt("Converting binary data to CSV")

        FrmWorkingForm.UpdateProgress(0)

        FrmWorkingForm.Update()

        ' if there is fast log data then we need to filter it 
        If cDiveLogs.NoOfDives <> Nothing And Not cDeploynote.FastInhibit Then
            ' need to get a user defined value that reduces the size of the fast log data
            'get the minimum number of samples before data is displayed
            frmDiveFilter.ShowDialog()
            ' A negative result from the dialog means cancel, and the conversion stops before the
            ' CSV is created.
            FastSampleLimit = frmDiveFilter.Result
            frmDiveFilter.Dispose()
            If FastSampleLimit < 0 Then
                br1.Close()
                Return True
            End If
        End If

        'open the output file Header file first
        HeaderName = IO.File.CreateText(CSVfile)

        If Not cComms.TagConnected Then
            Download_type = OutputType
        End If
        If WriteFileHeader(System.IO.Path.GetDirectoryName(binfile) & "\", Download_type) Then
            br1.Close()
            HeaderName.Close()
            Return True
        End If
        'get our progress limit
        'first need to establish how many frames of 8 samples or 24 bytes will be needed
        ' this is calculatable as it is variable with resolution. It can be calculated by counting the number of bytes
        ' needed for 1 packet based on its sampling resolution and then a progress bar ca be established
        ' use this to get the progress bar to go through so many cycles
        '  figure the data blocks first
        For Each Block1 In DeploymentBlocks
            ' Keeping DiveData False makes WriteBlockHeader take the time series branch for these
            ' blocks.
            DiveData = False
            'check the time condition
            If Block1.TagStartDate <= cRam.TagDate Then 'started before now
                If Not ((Block1.TagStartDate = cRam.TagDate) And (Block1.TagStartTime <= cRam.TagTime)) Then

                    'first check that there is more data
                    If (Block1.TagStopDate > cRam.TagDate) Then
                        ' Dates are whole days and times are minutes of the day (1440 per day), so
                        ' the difference times 1440 * 60 is in seconds.
                        Block1.NoOfSamples = CInt((((cRam.TagDate + ((1440 - cRam.TagTime) / 1440)) - (Block1.TagStartDate + ((1440 - Block1.TagStartTime) / 1440))) * 1440 * 60)) ' number of samples = seconds in day * number of days         ' the first points are lost
                    Else
                        If (Block1.TagStopDate = cRam.TagDate) And (Block1.TagStopTime < cRam.TagTime) Then
                            Block1.NoOfSamples = CInt((((cRam.TagDate + ((1440 - cRam.TagTime) / 1440)) - (Block1.TagStartDate + ((1440 - Block1.TagStartTime) / 1440))) * 1440 * 60)) ' number of samples = seconds in day * number of days         ' the first points are lost
                        Else
                            Block1.NoOfSamples = CInt((((Block1.TagStopDate + ((1440 - Block1.TagStopTime) / 1440)) - (Block1.TagStartDate + ((1440 - Block1.TagStartTime) / 1440))) * 1440 * 60)) ' number of samples = seconds in day * number of days
                        End If
                    End If
                    ' Seconds divided by Rate gives the sample count. The count is then cut down
                    ' to whole packets of 4 samples: 86400 seconds at Rate 5 gives 17280 samples
                    ' and 4320 packets. A block that fails the time checks adds nothing to
                    ' TotalPackets.
                    Block1.NoOfSamples = CInt(Block1.NoOfSamples / Block1.Rate) ' convert intervals to number of samples
                    Block1.Packets = CInt(Int(Block1.NoOfSamples / SAMPLES_PER_PACKET))
                    Block1.NoOfSamples = Block1.Packets * SAMPLES_PER_PACKET
                    TotalPackets = TotalPackets + Block1.Packets
                End If
            End If
        Next
        'now figure how many fast log packets are available to log out
        Dim DiveBlock As clsDiveLogs.SingleDive
        For Each DiveBlock In DiveLogs
            ' Fast log packets also hold 4 samples each. TotalPackets only sets the progress bar
            ' limit.
            TotalPackets = TotalPackets + CInt(DiveBlock.NoOfSamples / SAMPLES_PER_PACKET)
        Next
        FrmWorkingForm.SetProgressLimit(TotalPackets)
        'getting to this point means that the file format and the number of deployment blocks should 
        ' get the data read and written to disc.

        ' the activity data is written with the following 2 bytes of time, 2 bytes spare then depends on the number of sensors activated but is written
        ' in the sequence Ax, Ay, Az, O2, CT, Pressure. the unused data is assumed to be FFFF. normal logging operation will only log 3 values A, O2 and P

        For Each Block1 In DeploymentBlocks
            ' The same sensors array is reused for every block, so SortSensors must run before
            ' each block header and read.
            SortSensors(Block1, sensors, CSVfile)
            Dim DiveData1 As New clsDiveLogs.SingleDive
            Call WriteBlockHeader(Block1, DiveData1, sensors, OutputType)
            'first update the output file with the number of samples read out 
            'and seek to the start of the 
            br1.BaseStream.Position = (cIDBlock.Size + cIDBlock.RamSize + cLifeNote.LIFENOTE_SIZE + Block1.Pointer)

            ' The seek above adds the sizes of the ID block, RAM and life note to the block's tag
            ' memory pointer. Those sizes must equal the bytes their BinDump calls wrote at the
            ' start of the file, and each downloaded block must take exactly one block size in the
            ' file, or every read here lands at the wrong place.
            For j = 0 To CInt(Block1.NoOfSamples / SAMPLES_PER_PACKET) - 1
                ' read the number of bytes per block enabled sensors first. read the next available bytes assigned to each sensor in turn based on the format
                buffer = br1.ReadBytes(Block1.PaInc)
                ' Starting one step below zero means the first enabled sensor adds its size and
                ' lands on offset 0. Every sensor has the same BytePerSampleSet, so with PaInc =
                ' 15 and three active sensors the offsets are 0, 5 and 10.
                SampleCount = 0 - sensors(0).BytePerSampleSet ' this picks what point the buffers start point on the next sample and needs a pre increment to work correctly. taper off data does not need this 
                '  work out how many sets of samples are present
                For i = 0 To sensors.GetUpperBound(0)
                    ' The arrays are recreated for every packet, so a disabled sensor always holds
                    ' zeros.
                    ReDim sensors(i).SampleSet(0 To 3)
                    ReDim sensors(i).EngValues(0 To 3)
                    If sensors(i).Enabled Then
                        SampleCount = SampleCount + sensors(i).BytePerSampleSet
                        Select Case Block1.Resolution
                            ' Each 8-bit sample takes one byte and is multiplied by 16 to reach
                            ' the 12-bit range, so 255 becomes 4080.
                            Case Is = 8
                                sensors(i).SampleSet(0) = buffer(0 + SampleCount) * 16 ' make the 8 bit data fit
                                sensors(i).SampleSet(1) = buffer(1 + SampleCount) * 16 ' make the 8 bit data fit
                                sensors(i).SampleSet(2) = buffer(2 + SampleCount) * 16 ' make the 8 bit data fit
                                sensors(i).SampleSet(3) = buffer(3 + SampleCount) * 16 ' make the 8 bit data fit
                            ' Four 10-bit samples are packed into 5 bytes, high bits first, and
                            ' each is multiplied by 4 to reach the 12-bit range. Bytes FF C0 give
                            ' 255 * 4 + 3 = 1023 for the first sample, stored as 4092.
                            Case Is = 10
                                'this is extracting a 10 bit value from the byte stream and muliplies it up to fit a 12 bit value
                                sensors(i).SampleSet(0) = CInt((buffer(0 + SampleCount) * 4 + ((buffer(1 + SampleCount) And &HC0) / (2 ^ 6))) * 4)
                                sensors(i).SampleSet(1) = CInt((buffer(1 + SampleCount) And &H3F) * 16 + (buffer(2 + SampleCount) And &HF0) / (2 ^ 4)) * 4
                                sensors(i).SampleSet(2) = CInt((buffer(2 + SampleCount) And &HF) * 64 + (buffer(3 + SampleCount) And &HFC) / (2 ^ 2)) * 4
                                sensors(i).SampleSet(3) = (((buffer(3 + SampleCount) And &H3) * 256) + buffer(4 + SampleCount)) * 4

                            ' Two 12-bit samples share 3 bytes, high nibble first: bytes AB CD EF
                            ' give ABC and DEF. Four samples take 6 bytes. Any resolution other
                            ' than 8, 10 or 12 leaves all four values at zero.
                            Case Is = 12
                                sensors(i).SampleSet(0) = CInt((buffer(0 + SampleCount) * 256 + (buffer(1 + SampleCount) And &HF0)) / (2 ^ 4))
                                sensors(i).SampleSet(1) = ((buffer(1 + SampleCount) And &HF) * 256) + buffer(2 + SampleCount)
                                sensors(i).SampleSet(2) = CInt((buffer(3 + SampleCount) * 256 + (buffer(4 + SampleCount) And &HF0)) / (2 ^ 4))
                                sensors(i).SampleSet(3) = ((buffer(4 + SampleCount) And &HF) * 256) + buffer(5 + SampleCount)
                        End Select
                        Convert2Eng(sensors(i))
                    End If

                Next
                WriteTSDataToFile(sensors, Block1, OutputType, False)
                FrmWorkingForm.UpdateProgress(-1)

                For i = 0 To sensors.GetUpperBound(0)
                    ' Each packet covers 4 samples, so the next packet starts Rate * 4 seconds
                    ' later.
                    sensors(i).TimeStamp = sensors(i).TimeStamp.AddSeconds(Block1.Rate * SAMPLES_PER_PACKET)
                Next
                ' In every mode except Normal, each packet is followed by 16 bytes, so the stride
                ' is PaInc + 16. In Normal mode the stride is PaInc.
                If Not (OutputType = eLoggingMode.Normal) Then
                    buffer = br1.ReadBytes(16) ' two bytes for time, 14 spare
                End If
            Next

            ' Writes two empty lines between data blocks.
            HeaderName.WriteLine("" & vbNewLine)
        Next
        'now we can add the dive data
        HeaderName.WriteLine()
        If DiveLogs.Count = 0 Then
            HeaderName.WriteLine("No Fast Data" & vbNewLine)
        Else

            If cDeploynote.FastInhibit Then
                HeaderName.WriteLine("Fast Log Data was Inhibited" & vbNewLine)

            Else
                HeaderName.WriteLine("Fast Log Data Follows" & vbNewLine)

                ' A dive with fewer samples than FastSampleLimit is left out completely.
                For Each DiveBlock1 In DiveLogs
                    'determine of the size of the Fast log sample exceed the users fast resolution option

                    If DiveBlock1.NoOfSamples >= FastSampleLimit Then
                        'get the sensors active in this dive block
                        DiveData = True
                        Dim DeployBlock As clsDeployNote.DeploymentBlock = cDeploynote.DeploymentBlockData(DiveBlock1.BlockNo)
                        SortSensors(DeployBlock, sensors, CSVfile)

                        'now seek to where this block should start
                        br1.BaseStream.Position = DiveBlock1.DiveDataPtr + (cIDBlock.Size + cIDBlock.RamSize + cLifeNote.LIFENOTE_SIZE)
                        ' WriteBlockHeader reads depblock only when DiveData is False, so an empty
                        ' block is enough here. The seek above uses the same header offset rule as
                        ' the time series data.
                        Dim DiveBlockData As clsDeployNote.DeploymentBlock = Nothing ' this holds the width data in the logs
                        Call WriteBlockHeader(DiveBlockData, DiveBlock1, sensors)
                        'and loop through the selected fast log samples
                        ReDim buffer(0 To DeployBlock.PaInc - 1)
                        ' frac is passed ByRef, so the fraction of a second carries on across the
                        ' dive's packets.
                        frac = DiveBlock1.startFOS

                        ' Fast log packets have no 16 byte trailer, so the stride is always PaInc.
                        For Loop2 = 0 To CInt(DiveBlock1.NoOfSamples / SAMPLES_PER_PACKET) - 1
                            ' read the number of bytes per block enabled sensors first. read the next available bytes assigned to each sensor in turn based on the format
                            buffer = br1.ReadBytes(DeployBlock.PaInc)
                            SampleCount = 0 - sensors(0).BytePerSampleSet ' this picks what point the buffers start point on the next sample and needs a pre increment to work correctly. taper off data does not need this 
                            '  work out how many sets of samples are present
                            For i = 0 To sensors.GetUpperBound(0)
                                ReDim sensors(i).SampleSet(0 To 3)
                                ReDim sensors(i).EngValues(0 To 3)
                                If sensors(i).Enabled Then
                                    SampleCount = SampleCount + sensors(i).BytePerSampleSet
                                    Select Case DeployBlock.Resolution
                                        Case Is = 8
                                            sensors(i).SampleSet(0) = buffer(0 + SampleCount) * 16 ' make the 8 bit data fit
                                            sensors(i).SampleSet(1) = buffer(1 + SampleCount) * 16 ' make the 8 bit data fit
                                            sensors(i).SampleSet(2) = buffer(2 + SampleCount) * 16 ' make the 8 bit data fit
                                            sensors(i).SampleSet(3) = buffer(3 + SampleCount) * 16 ' make the 8 bit data fit
                                        Case Is = 10
                                            'this is extracting a 10 bit value from the byte stream and muliplies it up to fit a 12 bit value
                                            sensors(i).SampleSet(0) = CInt((buffer(0 + SampleCount) * 4 + ((buffer(1 + SampleCount) And &HC0) / (2 ^ 6))) * 4)
                                            sensors(i).SampleSet(1) = CInt((buffer(1 + SampleCount) And &H3F) * 16 + (buffer(2 + SampleCount) And &HF0) / (2 ^ 4)) * 4
                                            sensors(i).SampleSet(2) = CInt((buffer(2 + SampleCount) And &HF) * 64 + (buffer(3 + SampleCount) And &HFC) / (2 ^ 2)) * 4
                                            sensors(i).SampleSet(3) = ((buffer(3 + SampleCount) And &H3) * 256 + buffer(4 + SampleCount)) * 4
                                        Case Is = 12
                                            sensors(i).SampleSet(0) = CInt((buffer(0 + SampleCount) * 256 + (buffer(1 + SampleCount) And &HF0)) / (2 ^ 4))
                                            sensors(i).SampleSet(1) = ((buffer(1 + SampleCount) And &HF) * 256) + buffer(2 + SampleCount)
                                            sensors(i).SampleSet(2) = CInt((buffer(3 + SampleCount) * 256 + (buffer(4 + SampleCount) And &HF0)) / (2 ^ 4))
                                            sensors(i).SampleSet(3) = ((buffer(4 + SampleCount) And &HF) * 256) + buffer(5 + SampleCount)
                                    End Select
                                    Convert2Eng(sensors(i))
                                End If

                            Next
                            WriteDiveDataToFile(sensors, DiveBlock1, False, frac)
                            FrmWorkingForm.UpdateProgress(-1)

                        Next
                        HeaderName.WriteLine()
                        HeaderName.WriteLine()
                    End If
                Next
            End If
        End If
        ' The wet/dry table and calibration tables come after all fast log data.
        br1.Close()

        cDiveLogs.CsvWetDryTable(HeaderName)
        cCalTables.CSV(HeaderName)


        HeaderName.Close()
        Return False
    End Function
    ' this function orgainsise the time series data for output 
    Public Sub WriteBlockHeader(ByRef depblock As clsDeployNote.DeploymentBlock, ByRef dive As clsDiveLogs.SingleDive, ByRef sensors() As SensorInfo, Optional ByVal DownLoadType As eLoggingMode = eLoggingMode.Calibration)

        ' The column list must match, sensor for sensor, what WriteTSDataToFile and
        ' WriteDiveDataToFile write per row. Each enabled Gee sensor gets a corrected column when
        ' the corrections are active.
        Dim HD As String = "Time Stamp"
        Dim i As Integer

        If DiveData Then
            ' Only sensors(0).TimeStamp is used for row times.
            sensors(0).TimeStamp = dive.StartTime
            With HeaderName
                .WriteLine("Fast Log " & dive.DiveNumber)
                ' The FOS is appended to the start time as text: 0.25 shows as ".25".
                .WriteLine("Start Time = " & dive.StartTime.ToString & dive.FOS.ToString(".0##"))
                .WriteLine("Fast Rate = " & dive.FHz & "Hz")
                .WriteLine("Resolution = " & cDeploynote.DeploymentBlockData(dive.BlockNo).Resolution & " bits")
                .WriteLine("Data points available = " & dive.NoOfSamples)
                If G_HostMode = eHostVersion.EngineeringMode Then
                    .WriteLine("Index Pointer = " & dive.IndexPtr)
                    .WriteLine("Data Pointer = " & dive.DiveDataPtr)
                    .WriteLine("Data Block Size = " & dive.size)
                    .WriteLine("Deployment block No. = " & dive.BlockNo)
                    .WriteLine("Sensors = " & DecipherSensors(dive.Sensors))
                End If

                ' A dive with size 0 gets no column header line.
                If dive.size <> 0 Then
                    'check if any of the GeeX Y Z  are updated
                    If cLifeNote.GeeX_Correction <> 0 And cDeploynote.AccelCorrection = True And My.Settings.Accel_Correction_Enable Then
                        For i = 0 To sensors.GetUpperBound(0)
                            If sensors(i).Enabled = True And (sensors(i).SensorName.Contains("Gee")) Then
                                HD = HD & "," & sensors(i).SensorName & "," & sensors(i).SensorName & "_Corrected"
                            Else
                                If sensors(i).Enabled = True Then
                                    HD = HD & "," & sensors(i).SensorName
                                End If
                            End If
                        Next
                    Else
                        For i = 0 To sensors.GetUpperBound(0)
                            If sensors(i).Enabled = True Then
                                HD = HD & "," & sensors(i).SensorName
                            End If
                        Next
                    End If
                    .WriteLine(HD)
                End If
            End With
        Else
            ' this is for the activity data
            With HeaderName
                .WriteLine()
                ' & binds after the subtraction, so MissionBlockNo 1 is shown as "Data Block 0".
                .WriteLine("Data Block " & depblock.MissionBlockNo - 1)
                .WriteLine("Start Time = " & Format(depblock.StartDate, "dd/MM/yyyy HH:mm:ss"))
                .WriteLine("Stop Time = " & Format(depblock.StopDate, "dd/MM/yyyy HH:mm:ss"))
                .WriteLine("Logging Rate = " & depblock.Rate)

                .WriteLine("Resolution = " & depblock.Resolution)
                If G_HostMode = eHostVersion.EngineeringMode Then
                    .WriteLine("Pointer = " & depblock.Pointer)
                    .WriteLine("PAinc = " & depblock.PaInc)
                    .WriteLine("Sensors = " & DecipherSensors(depblock.Sensors))
                    .WriteLine("Flags = " & depblock.Flags)
                End If
                .WriteLine("Data points available = " & depblock.NoOfSamples)
                'check if any of the GeeX Y Z  are updated
                If cLifeNote.GeeX_Correction <> 0 And cDeploynote.AccelCorrection = True And My.Settings.Accel_Correction_Enable Then
                    For i = 0 To sensors.GetUpperBound(0)
                        If sensors(i).Enabled = True And (sensors(i).SensorName.Contains("Gee")) Then
                            HD = HD & "," & sensors(i).SensorName & "," & sensors(i).SensorName & "_Corrected"
                        Else
                            If sensors(i).Enabled = True Then
                                HD = HD & "," & sensors(i).SensorName
                            End If
                        End If
                    Next
                Else
                    For i = 0 To sensors.GetUpperBound(0)
                        If sensors(i).Enabled = True Then
                            HD = HD & "," & sensors(i).SensorName
                        End If
                    Next
                End If

                ' Calibration rows end with a Clock Cal column, which WriteTSDataToFile fills with
                ' "0".
                If DownLoadType = eLoggingMode.Calibration Then
                    HD = HD & ",Clock Cal"
                End If

                .WriteLine(HD)
            End With

        End If

    End Sub

    ''' <summary>
    ''' Writes four rows per packet, one per sample, and i selects the sample in each sensor's
    ''' arrays.
    ''' </summary>
    Public Sub WriteTSDataToFile(ByRef s() As SensorInfo, ByRef b As clsDeployNote.DeploymentBlock, ByVal OutputType As eLoggingMode, ByVal BlankLine As Boolean)
        ' this subroutine writes a line of all the data present, starting with the timestamp
        ' the number of sensors printed out should be the same as the number for the header data
        Dim i As Integer = 0
        Dim j As sensorinfo
        Dim tfv As Single 'temperature offset factor
        Dim Vals As Single
        Dim temp_result As String = Nothing

        If BlankLine Then
            HeaderName.WriteLine("" & vbNewLine)
        Else
            For loopcounter = 0 To 3
                ' Row n is stamped at the packet start plus Rate * n seconds.
                HeaderName.Write(Format(s(0).TimeStamp.AddSeconds(b.Rate * loopcounter), "dd/MM/yyyy HH:mm:ss") & ",")

                temp_result = Nothing
                For Each j In s
                    If j.Enabled Then
                        ' In AirTest and Calibration output, Gee sensors show engineering values
                        ' and all other sensors show raw 12-bit counts.
                        If OutputType = eLoggingMode.AirTest Or OutputType = eLoggingMode.Calibration Then
                            If (j.SensorName.Contains("Gee")) Then
                                temp_result = temp_result + j.EngValues(i).ToString & ","
                            Else
                                temp_result = temp_result + j.SampleSet(i).ToString & ","
                            End If

                        Else

                            If (j.SensorName.Contains("Gee")) And cLifeNote.GeeX_Correction <> 0 And cDeploynote.AccelCorrection = True And My.Settings.Accel_Correction_Enable = True Then
                                'find if it is 
                                'x, y or z
                                'in any case the correction factor is explicit here

                                Select Case G_SensorInfo(j.sensortype).Name.ToString
                                    Case Is = "Gee X"
                                        ' The corrected value is EngValue + correction * tfv.
                                        ' For example, 1.0 + 0.002 * 100 gives 1.2.
                                        Vals = CSng(j.EngValues(i) + cLifeNote.GeeX_Correction * tfv)
                                        temp_result = temp_result & Format(j.EngValues(i), G_SensorInfo(j.sensortype).CSV_Format) &
                                  "," & Vals & ","
                                    Case Is = "Gee Y"
                                        Vals = CSng(j.EngValues(i) + cLifeNote.GeeY_Correction * tfv)
                                        temp_result = temp_result & Format(j.EngValues(i), G_SensorInfo(j.sensortype).CSV_Format) &
                                        "," & Vals & ","
                                    Case Is = "Gee Z"
                                        Vals = CSng(j.EngValues(i) + cLifeNote.GeeZ_Correction * tfv)
                                        temp_result = temp_result & Format(j.EngValues(i), G_SensorInfo(j.sensortype).CSV_Format) &
                                        "," & Vals & ","
                                End Select
                            Else
                                If j.SensorName.Contains("Pre") Then
                                    ' tfv keeps the latest value of a sensor whose name contains
                                    ' "Pre". A Gee sensor that comes before that sensor in the
                                    ' array uses the previous row's value, or 0 on the first row
                                    ' of the call.
                                    tfv = j.EngValues(i)
                                    temp_result = temp_result & Format(j.EngValues(i), G_SensorInfo(j.sensortype).CSV_Format) & ","
                                Else
                                    temp_result = temp_result & Format(j.EngValues(i), G_SensorInfo(j.sensortype).CSV_Format) & ","
                                End If
                            End If
                        End If
                    End If
                Next


                ' Every other mode keeps the trailing comma at the end of the row.
                If OutputType = eLoggingMode.Calibration Then
                    temp_result = temp_result & "0"
                End If
                HeaderName.WriteLine(temp_result)
                i = i + 1
            Next
        End If

    End Sub

    ''' <summary>
    ''' frac counts samples within the current second and is passed ByRef, as is b. That way the
    ''' wrap to the next second and the advanced StartTime carry into the next packet's call.
    ''' </summary>
    Public Sub WriteDiveDataToFile(ByRef s() As SensorInfo, ByRef b As clsDiveLogs.SingleDive, ByVal BlankLine As Boolean, ByRef frac As Integer)
        ' this should be similar to the write data to file but taking into account the missing pressure points in 
        ' with the taper off data
        ' frac is a count of rate of samples and is done for both milliseconds as Marks = 16384/fPres and for
        'decimalation of fast log measurement rates
        Dim i As Integer = 0
        Dim j As sensorinfo
        Dim tfv As Single 'temperature offset factor
        Dim Vals As Single
        Dim temp_result As String = Nothing
        Dim s1 As String = b.StartTime.ToString
        Dim sec As Double ' this holds the frac of seconds

        If BlankLine Then
            HeaderName.WriteLine("" & vbNewLine)
        Else
            For loopcounter = 0 To 3
                Try
                    ' With Frate 0.04 and frac 3, the time reads as the start time followed by
                    ' ".120".
                    sec = frac * b.Frate
                    HeaderName.Write(s1 & sec.ToString("#.000") & ",")
                    frac += 1
                    ' When frac reaches FHz it goes back to 0 and the start time moves on one
                    ' second. At 25 Hz, rows run from .000 to .960.
                    If frac = b.FHz Then
                        frac = 0
                        b.StartTime = b.StartTime.AddSeconds(1)
                        s1 = b.StartTime.ToString
                    End If

                Catch ex As Exception
                    ' A failure shows a message, and the row is still written without its time.
                    MsgBox("failed")
                End Try

                temp_result = Nothing
                For Each j In s
                    If j.Enabled Then
                        If (j.SensorName.Contains("Gee")) And cLifeNote.GeeX_Correction <> 0 And cDeploynote.AccelCorrection = True And My.Settings.Accel_Correction_Enable = True Then
                            'find if it is 
                            'x, y or z
                            'in any case the correction factor is explicit here

                            Select Case G_SensorInfo(j.sensortype).Name.ToString
                                Case Is = "Gee X"
                                    Vals = CSng(j.EngValues(i) + cLifeNote.GeeX_Correction * tfv)
                                    temp_result = temp_result & Format(j.EngValues(i), G_SensorInfo(j.sensortype).CSV_Format) &
                               "," & Vals & ","
                                Case Is = "Gee Y"
                                    Vals = CSng(j.EngValues(i) + cLifeNote.GeeY_Correction * tfv)
                                    temp_result = temp_result & Format(j.EngValues(i), G_SensorInfo(j.sensortype).CSV_Format) &
                                    "," & Vals & ","
                                Case Is = "Gee Z"
                                    Vals = CSng(j.EngValues(i) + cLifeNote.GeeZ_Correction * tfv)
                                    temp_result = temp_result & Format(j.EngValues(i), G_SensorInfo(j.sensortype).CSV_Format) &
                                    "," & Vals & ","
                            End Select
                        Else
                            If j.SensorName.Contains("Pre") Then
                                tfv = j.EngValues(i)
                                temp_result = temp_result & Format(j.EngValues(i), G_SensorInfo(j.sensortype).CSV_Format) & ","
                            Else
                                temp_result = temp_result & Format(j.EngValues(i), G_SensorInfo(j.sensortype).CSV_Format) & ","
                            End If
                        End If
                    End If
                Next
                ' Drops the trailing comma. At least one sensor must be enabled, or the length
                ' passed to Left is negative.
                HeaderName.WriteLine(Left(temp_result, Len(temp_result) - 1))
                i = i + 1
            Next
        End If

    End Sub

    ''' <summary>
    ''' Sets which sensors are enabled, their types and names, and their bytes per sample for one
    ''' deployment block.
    ''' </summary>
    Public Sub SortSensors(ByRef Deployblock As clsDeployNote.DeploymentBlock, ByRef sensors() As SensorInfo, ByVal BaseFileName As String)

        Dim i As Integer
        'clean up first all disabled sensor
        'activate them first to clear them.
        For i = 0 To sensors.GetUpperBound(0)
            ' All sensors are disabled first, so nothing stays enabled from the previous block.
            sensors(i).Enabled = False
        Next

        ' With mode bit 0 set, sensors 0 to 2 are always enabled, whatever the block's sensor mask
        ' says. The array needs at least three entries.
        If cRam.GetTagMode And 1 Then
            For i = 0 To 2
                sensors(i).sensortype = i
                sensors(i).SensorName = G_SensorInfo(i).Name
                ' Every sensor gets an equal share of the packet. PaInc 18 across 3 active sensors
                ' gives 6 bytes, four 12-bit samples.
                sensors(i).BytePerSampleSet = CInt(Deployblock.PaInc / Deployblock.BlocksActiveSensors)
                sensors(i).TimeStamp = Deployblock.StartDate
                sensors(i).Enabled = True
            Next

            'if a gee 2 then this also needs more updating to deal with the extra sensors
            If (cIDBlock.TagType = eTagType.G7) Or (cIDBlock.TagType = eTagType.G7_pDST) Then
                'sensor activated should be determined from logging parameters!
                For i = eSensorType.eXaxis12bit To eSensorType.eZaxis12bit
                    sensors(i).sensortype = i
                    sensors(i).SensorName = G_SensorInfo(i + 7).Name
                    sensors(i).BytePerSampleSet = CInt(Deployblock.PaInc / Deployblock.BlocksActiveSensors)
                    sensors(i).TimeStamp = Deployblock.StartDate
                    sensors(i).Enabled = True
                    sensors(i).sensortype = eSensorType.eXaxis12bit ' force the Gee 12 bit sensor 
                Next
            End If
        Else ' deployed mode
            For i = 0 To sensors.GetUpperBound(0)
                sensors(i).sensortype = cLifeNote(i)
                sensors(i).SensorName = cLifeNote.SensorName(i)
                sensors(i).BytePerSampleSet = CInt(Deployblock.PaInc / Deployblock.BlocksActiveSensors)
                sensors(i).TimeStamp = Deployblock.StartDate
                ' Bit i of the mask enables sensor i. A mask of 5 (binary 101) enables sensors 0
                ' and 2.
                If Deployblock.Sensors And CInt(2 ^ i) Then
                    sensors(i).Enabled = True
                Else
                    sensors(i).Enabled = False
                End If

            Next
        End If

    End Sub

End Module
