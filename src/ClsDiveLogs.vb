Option Strict Off
Option Explicit On
Imports System.IO
Public Class clsDiveLogs

    Structure SingleDive
        Dim DiveNumber As Integer
        Dim DOC As Integer      'DOC & TOD give a time stamp - Day of Capture & time of capture
        Dim TOD As Integer
        Dim SOM As Integer
        Dim FOS As Double
        Dim startFOS As Integer
        Dim Frate As Double     'Rate of fast log
        Dim FHz As Integer
        Dim size As Integer     'size of dive
        Dim BlockNo As Integer  'The sector block it's in
        Dim StartTime As Date   'The date and time at which the dive started
        Dim IndexPtr As Integer
        Dim DiveDataPtr As Integer
        Dim Sensors As Byte     'The number of sensors involved
        Dim NoOfSamples As Integer  'The number of samples in the dive
        Dim DryDOC As Long      'DOC & TOD give a time stamp - Day of Capture & time of capture
        Dim DryTOD As Long      '' for the end of the wet phase of the dive
        Dim DrySoM As Integer
        Dim DryTime As Date
    End Structure
    Private IndexBuffer() As Byte
    Private DiveList As New List(Of SingleDive)

    Private pNoOfDives As Integer = 0
    Private pDiveIndexEntrySize As Integer

    Public ReadOnly Property DiveData() As List(Of SingleDive)
        Get
            DiveData = DiveList
        End Get
    End Property
    Public ReadOnly Property NoOfDives() As Integer
        Get
            NoOfDives = pNoOfDives
        End Get
    End Property
    Public Property DiveIndexSize() As Integer
        Set(ByVal Value As Integer)
            pDiveIndexEntrySize = Value
        End Set
        Get
            DiveIndexSize = pDiveIndexEntrySize
        End Get
    End Property

    ''' <summary>
    ''' Returns True on failure and False on success.
    ''' </summary>
    Public Function MapDiveData(ByVal BlockSize As Integer) As Boolean
        '====================================================
        Dim TotalDiveBytes, j As Integer
        Dim ab() As Byte = Nothing
        Dim CurrentIndexBlockStart As Integer
        Dim L1 As Integer
        'Map every fast log sector in the entire data set for status mode (download of all databloks)
        ReDim IndexBuffer(BlockSize - 1)
        CurrentIndexBlockStart = cIDBlock.TotalTagBytes - BlockSize
        Do
            G_DownLoadMap(CurrentIndexBlockStart / BlockSize) = eMemMapCodes.FastLog_Index_Block                   'Mark Index blocks in blue
            G_DownloadMap2((CurrentIndexBlockStart / BlockSize), 0) = eMemMapCodes.FastLog_Index_Block

            If cComms.GetSectorBlockBinary("Reading Fastlog Index ", CurrentIndexBlockStart, _
                     CUShort(BlockSize), 1, ClsComms.eMemLocation.External, ab) Then
                MsgBox("Cannot get Fast Log Index")
                Return True
            Else
                ' Each block is written reversed into the last BlockSize bytes of IndexBuffer.
                ' Blocks are read from the end of memory backwards, so the buffer holds memory
                ' read from its last byte downwards.
                For j = 0 To ab.GetUpperBound(0)
                    IndexBuffer(IndexBuffer.GetUpperBound(0) - j) = ab(j)
                Next
                ' The count restarts at 0 on each pass because the scan below covers the whole
                ' grown buffer, not just the new block.
                pNoOfDives = 0
                'The above reverses the byte ordering 
                ' so instead of arranging the bytes in the order 6,5,4,3,2,1
                'we get:                                       1,2,3,4,5,6
                For j = 0 To IndexBuffer.GetUpperBound(0) Step pDiveIndexEntrySize
                    ' Two bytes of 255 at the start of an entry end the index and the read loop.
                    ' Without them another earlier block is read.
                    If IndexBuffer(j) = 255 And IndexBuffer(j + 1) = 255 Then Exit Do
                    pNoOfDives += 1
                Next

                ' Room is made for the next earlier block only after the current one has been
                ' scanned.
                ReDim Preserve IndexBuffer(IndexBuffer.GetUpperBound(0) + BlockSize)

            End If
            CurrentIndexBlockStart -= BlockSize
        Loop

        If pNoOfDives = 0 Then
            'Nothing more to do - return 
        Else
            'Now calculate how much fast log data surrounds the dive index
            For j = 0 To pNoOfDives - 1
                L1 = IndexBuffer(j * pDiveIndexEntrySize + 4) + _
                    (IndexBuffer(j * pDiveIndexEntrySize + 3) * 256.0) + _
                    (IndexBuffer(j * pDiveIndexEntrySize + 2) * 65536.0) + _
                    (IndexBuffer(j * pDiveIndexEntrySize + 1) * 16777216.0)

                TotalDiveBytes += L1
            Next
            'TotalDiveBytes is the total size of the fast log data
            j = Math.Floor(cDeploynote.FastLogPointer / BlockSize)
            ' FastLogPointer 16384, BlockSize 8192 and TotalDiveBytes 10000 mark blocks 2 and 3.
            L1 = Math.Floor((TotalDiveBytes + cDeploynote.FastLogPointer) / BlockSize)
            For j = j To L1
                ' Only unmarked blocks are set to 1, so index blocks already marked 2 keep their
                ' mark.
                If G_DownLoadMap(j) = eMemMapCodes.Blank Then
                    G_DownLoadMap(j) = eMemMapCodes.Needs_Download
                    G_DownloadMap2(j, 0) = eMemMapCodes.Needs_Download
                End If
            Next
        End If
        ExpandIndex()
        Return False

    End Function

    ''' <summary>
    ''' Returns True on failure and False on success. With a BinaryReader the same index is read
    ''' from a saved image instead of the tag.
    ''' </summary>
    Public Function GetDiveIndex(Optional ByRef binfile As BinaryReader = Nothing) As Boolean
        '=================================================================================
        'FAT last six bytes = time stamp information
        'The above means that the Fast Log index is 12 bytes long
        'It consists of 9 bytes of block pointers
        'This gives a size of 72 bytes - a neat quantum of EEPROM sectors
        'This same mechanism is used to download the index.
        'It appears at the end of the fast log data
        'Must be an EEPROM 8k block because that makes REALLY REALLY quick because of
        'the EEPROM address structure
        'Must be variable length data but still has spare bits to put status data in
        'Iit also serves as the pointer to the end of the data in the block.

        Dim k As Integer
        Dim ab() As Byte
        Dim IndexBlockAddress As Integer
        ReDim IndexBuffer(8191)
        ReDim ab(8191)

        'First start at the end of the fastlog, remembering
        'that we have to find the end of the diveindex, 
        'so read in one block earlier

        If cComms.SourceFileName = Nothing Then
            IndexBlockAddress = cIDBlock.TotalTagBytes - 8192
        Else
            ' In a saved image the ID block, RAM and life note come before tag memory, so their
            ' sizes are added to the address.
            IndexBlockAddress = cIDBlock.Size + cIDBlock.RamSize + cLifeNote.Size + cIDBlock.TotalTagBytes - 8192
        End If

        Do
            If cComms.SourceFileName = Nothing Then
                If cComms.GetSectorBlockBinary("Reading Fastlog Index ", IndexBlockAddress, _
                     CUShort(8192), 1, ClsComms.eMemLocation.External, ab) Then
                    MsgBox("Cannot get Fast Log Index")
                    Return True
                End If
            Else
                Try
                    binfile.BaseStream.Position = IndexBlockAddress
                    ab = binfile.ReadBytes(8192)
                Catch ex As Exception
                    Return True
                End Try
            End If

            For k = 0 To ab.GetUpperBound(0)
                IndexBuffer(IndexBuffer.GetUpperBound(0) - k) = ab(k)
            Next
            pNoOfDives = 0
            'The above reverses the byte ordering 
            ' so instead of arranging the bytes in the order 6,5,4,3,2,1
            'we get:                                       1,2,3,4,5,6
            For k = 0 To IndexBuffer.GetUpperBound(0) Step pDiveIndexEntrySize
                ' Stops before k + 1 would run past the end of the buffer.
                If k = UBound(IndexBuffer) Then Exit For
                If IndexBuffer(k) = 255 And IndexBuffer(k + 1) = 255 Then Exit Do
                pNoOfDives += 1
            Next
            ReDim Preserve IndexBuffer(IndexBuffer.GetUpperBound(0) + 8192)
            IndexBlockAddress = IndexBlockAddress - 8192
        Loop

        ExpandIndex()
        Return False

    End Function
    ''' <summary>
    ''' Decodes the first pNoOfDives entries of IndexBuffer into DiveList. DiveList is appended to
    ''' and never cleared here, so each call adds another full set of dives.
    ''' </summary>
    Public Sub ExpandIndex()
        '================
        Dim j As Integer
        Dim CurrentDive As New SingleDive
        Dim DiveStart As Integer = 0
        Dim TheDeploymentBlock As clsDeployNote.DeploymentBlock = Nothing
        Dim GrowingDive As Integer

        GrowingDive = cDeploynote.FastLogPointer

        For j = 0 To pNoOfDives - 1
            DiveStart = j * pDiveIndexEntrySize
            CurrentDive.DiveNumber = j + 1
            CurrentDive.BlockNo = IndexBuffer(0 + DiveStart)

            ' Entry layout after reversal: byte 0 block number, bytes 1-4 size with byte 1 most
            ' significant, 5 FOS, 6 SOM, 7-8 TOD, 9-10 DOC (high byte first). Size bytes 00 01 02
            ' 03 give 66051.
            CurrentDive.size = IndexBuffer(4 + DiveStart) + (IndexBuffer(3 + DiveStart) * 256.0) + _
                            (IndexBuffer(2 + DiveStart) * 65536.0) + (IndexBuffer(1 + DiveStart) * 16777216.0)
            CurrentDive.FOS = IndexBuffer(5 + DiveStart)
            CurrentDive.startFOS = CurrentDive.FOS
            CurrentDive.SOM = IndexBuffer(6 + DiveStart)
            CurrentDive.TOD = IndexBuffer(8 + DiveStart) + (IndexBuffer(7 + DiveStart) * 256)
            CurrentDive.DOC = IndexBuffer(10 + DiveStart) + (IndexBuffer(9 + DiveStart) * 256)
            ' Entries are counted back from the last byte of tag memory, so dive 1's entry starts
            ' one entry size below TotalTagBytes.
            CurrentDive.IndexPtr = cIDBlock.TotalTagBytes - pDiveIndexEntrySize - DiveStart
            ' Dive data is taken as contiguous from FastLogPointer in index order, each dive
            ' starting where the previous one's size ends.
            CurrentDive.DiveDataPtr = GrowingDive

            GrowingDive += CurrentDive.size
            If cIDBlock.FirmwareBuild >= 3.6F Then
                'We have wet and dry times
                CurrentDive.DrySoM = IndexBuffer(11 + DiveStart)     'DOC & TOD give a time stamp - Day of Capture & time of capture
                ' A DrySoM of 255 marks an unstamped dry time. DryTime is then left at
                ' G_DatumDate, which CsvWetDryTable treats as "no dry time".
                If CurrentDive.DrySoM = 255 Then        'Check for this dry time having not been stamped
                    CurrentDive.DryTime = G_DatumDate
                Else
                    CurrentDive.DryTOD = IndexBuffer(13 + DiveStart) + (IndexBuffer(12 + DiveStart) * 256)
                    CurrentDive.DryDOC = IndexBuffer(15 + DiveStart) + (IndexBuffer(14 + DiveStart) * 256)
                    CurrentDive.DryTime = G_DatumDate
                    CurrentDive.DryTime = DateAdd(DateInterval.Day, CurrentDive.DryDOC, CurrentDive.DryTime)
                    CurrentDive.DryTime = DateAdd(DateInterval.Minute, 1440 - CurrentDive.DryTOD, CurrentDive.DryTime)
                    CurrentDive.DryTime = DateAdd(DateInterval.Second, 60 - CurrentDive.DrySoM, CurrentDive.DryTime)
                End If
            End If

            'More analysis form the deployment note
            'Using the deployment note, find out about the number 
            'of channels of information captured within this dive.
            For Each ThisBlock As clsDeployNote.DeploymentBlock In cDeploynote.DeploymentBlockData
                If CurrentDive.BlockNo = ThisBlock.OriginalBlockNo Then
                    TheDeploymentBlock = ThisBlock
                    Exit For
                End If
            Next
            CurrentDive.Sensors = TheDeploymentBlock.Sensors
            ' Bytes are turned into bits and split across the active sensors at Resolution bits
            ' each: size 600, 3 sensors, resolution 16 gives 600 / 3 * 8 / 16 = 100 samples.
            CurrentDive.NoOfSamples = CInt((CurrentDive.size / TheDeploymentBlock.BlocksActiveSensors * 8 _
                / TheDeploymentBlock.Resolution))
            CurrentDive.Frate = TheDeploymentBlock.FastRate
            ' FastRate 1024 gives FHz 32 and Frate 0.03125, so an FOS of 5 becomes 0.156 seconds.
            CurrentDive.FHz = Int(&H8000 / CurrentDive.Frate + 0.5)
            CurrentDive.Frate = CSng(1 / CurrentDive.FHz)
            CurrentDive.FOS = CurrentDive.FOS * CurrentDive.Frate
            'The date and time of the start of the dive
            CurrentDive.StartTime = G_DatumDate
            CurrentDive.StartTime = DateAdd(DateInterval.Day, CurrentDive.DOC, CurrentDive.StartTime)     'Hence the day and ...
            ' TOD and SOM count down, so the elapsed time is 1440 - TOD minutes and 60 - SOM
            ' seconds. DOC 3, TOD 840, SOM 30 gives the datum plus 3 days at 10:00:30.
            CurrentDive.StartTime = DateAdd(DateInterval.Minute, 1440 - CurrentDive.TOD, CurrentDive.StartTime)     'time of day 
            CurrentDive.StartTime = DateAdd(DateInterval.Second, 60 - CurrentDive.SOM, CurrentDive.StartTime)     'Hence the second
            'Having got all the data together for this dive, append it to the DiveList structure
            'Careful that the value entered into CurrentDive are not of local scope 
            'to where the values are entered into DiveList
            DiveList.Add(CurrentDive)
        Next

    End Sub
    Public Function BinDump(ByVal f As BinaryWriter) As Boolean
        ' save the diveindex as binary file
        Dim e As Exception
        ' This reverses IndexBuffer in place back to memory order. The buffer stays reversed
        ' afterwards, so ExpandIndex or a second BinDump would see it the other way round.
        Array.Reverse(IndexBuffer)

        Try
            f.Write(IndexBuffer)
        Catch e
            Return True
        End Try
        Return False

    End Function

    Public Sub ShowIndex()
        Dim BlockStr(6) As String
        Dim TheDive As SingleDive
        Dim DiveCount As Integer
        Dim x As frmGenList
        ' Only one dive index window may be open at a time. It is found by the tag set below.
        If FormExists("DIVEINDEX") = True Then Exit Sub
        x = New frmGenList
        x.Tag = "DIVEINDEX"
        BlockStr(0) = "Dive no."
        BlockStr(1) = "Block no."
        BlockStr(2) = "Start Time"
        BlockStr(3) = "Samples"
        BlockStr(4) = "Size"
        BlockStr(5) = "Index Pointer"
        BlockStr(6) = "Data Pointer"
        x.headers(BlockStr)
        DiveCount = 1

        For Each TheDive In DiveList
            BlockStr(0) = DiveCount.ToString
            BlockStr(1) = TheDive.BlockNo.ToString
            BlockStr(2) = TheDive.StartTime.ToString
            BlockStr(3) = TheDive.NoOfSamples.ToString
            BlockStr(4) = TheDive.size.ToString
            BlockStr(5) = TheDive.IndexPtr.ToString
            BlockStr(6) = TheDive.DiveDataPtr.ToString
            x.AddLine(BlockStr)
            DiveCount += 1
        Next

        x.Text = "Dive Index Data (" & pNoOfDives & " dives)"
        x.AutoFit()
        x.Show()

    End Sub

    ''' <summary>
    ''' Writes one line per wet event with its dry time. Consecutive dives without a dry time share
    ''' the first one's wet time until a dry time or the end of the block.
    ''' </summary>
    Public Sub CsvWetDryTable(ByVal CSV_File As StreamWriter)
        '=============================================
        Dim TheDive As SingleDive
        Dim DryTimePending As Boolean
        Dim NewStartSeen As Boolean = True
        Dim CurrentBlockNo As Integer
        Dim k As Integer
        If cIDBlock.FirmwareVersionNo >= WETDRY_VERSION And _
            (cDeploynote.WetDryLogged Or G_HostMode = eHostVersion.EngineeringMode) Then
            CSV_File.WriteLine("Table of Wet Times follows")
            For k = 0 To DiveList.Count - 1
                TheDive = DiveList.Item(k)
                CurrentBlockNo = TheDive.BlockNo
                If NewStartSeen Then
                    NewStartSeen = False
                    CSV_File.WriteLine()
                    CSV_File.WriteLine("Wet events for time series block " & CurrentBlockNo + 1)
                    CSV_File.WriteLine("Wet,Dry")
                End If
                ' FOS is written straight after the start time as the fraction of a second.
                CSV_File.Write((TheDive.StartTime.ToString & TheDive.FOS.ToString(("#.000"))) + ",")
                DryTimePending = True
                Do
                    If TheDive.DryTime <> G_DatumDate Then
                        If TheDive.DryTime = TheDive.StartTime Then
                            CSV_File.WriteLine(TheDive.StartTime & " *")
                        Else
                            CSV_File.WriteLine(TheDive.DryTime & ".00")
                        End If
                        DryTimePending = False
                        ' The next dive is looked at only to see whether a new block starts. k is
                        ' put back so the For loop steps onto it normally.
                        If k = DiveList.Count - 1 Then Continue For
                        k += 1
                        TheDive = DiveList.Item(k)
                        If TheDive.BlockNo <> CurrentBlockNo Then NewStartSeen = True
                        k -= 1
                        Continue For
                    Else
                        If k = DiveList.Count - 1 Then Exit For
                        k += 1
                        TheDive = DiveList.Item(k)
                    End If
                Loop Until TheDive.BlockNo <> CurrentBlockNo
                CSV_File.WriteLine("No dry time seen before block ended")
                ' The loop has stepped onto the first dive of the next block. Stepping back lets
                ' the For increment land on it again.
                k = k - 1
                NewStartSeen = True
            Next

            ' Covers the last run of dives, which left the loop through Exit For without a dry
            ' time.
            If DryTimePending = True Then
                CSV_File.WriteLine("No dry time seen before block ended")
            End If
        End If

        CSV_File.WriteLine()
    End Sub

    Public Function GetMemoryUsed() As Long
        'Return a memory usage figure
        'The sum of all sizes of dive data.
        Dim k As Long = 0
        Dim TheDive As SingleDive
        For Each TheDive In DiveList
            k += TheDive.size
        Next
        Return k
    End Function

End Class 'clsDiveLogs
