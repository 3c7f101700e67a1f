''' <summary>
''' Reads the tag's diary area, either block by block from a connected tag or from a loaded file
''' image, and parses it into diary events and per-day summaries. It then presents them in list
''' forms, CSV output and a tag health row. GetDiary fills and caches pDiaryData and calls
''' ExpandDiary, which rebuilds DiaryEvents, DaySummaries and the running totals that Show,
''' ShowSummary, CSV and ShowTagHealth read, so GetDiary must run before those. WriteDiaryEntry
''' appends an entry on the tag and drops the cache so the next GetDiary reads it back. ExpandDiary
''' compares the tag's diary pointer with the parsed end of data and rewrites it when they differ,
''' and DiaryPointerCheck can trigger this through GetDiary.
''' </summary>
Public Class clsDiary
    ''' <summary>
    ''' Host version from the last deploy or PopOff entry parsed, as Major + Minor / 10 + Revision /
    ''' 100, so version 2.3.5 gives 2.35.
    ''' </summary>
    ReadOnly Property DeploymentHost() As Single
        Get
            Return pDeploymentHost
        End Get
    End Property

    ''' <summary>
    ''' Returns False on success or when the diary is already cached, and True when a tag read fails
    ''' or the data would overrun the area. If the first block read is entirely &amp;HFF, nothing is
    ''' parsed and the event lists keep what they held. For example, if the first block has data and
    ''' the second is blank, one block is copied, dataidx becomes BlockSize and ExpandDiary runs.
    ''' </summary>
    Public Function GetDiary(Optional ByVal BlockSize As Integer = 8192) As Boolean
        'Buts together the Tags Diary and any deployment summaries into the DiaryEvent and DaySummary data structures
        'Assumes WaitForReady has already been called.
        Dim i As Integer
        Dim B() As Byte
        Dim dataidx As Integer
        ' Indexing pDiaryData doubles as the cache test. Once it is allocated the method returns
        ' False at once. Only while it is Nothing does the access throw, so the Catch sizes it to
        ' span DiaryOffset up to DeployNoteOffset.
        Try
            i = pDiaryData(0)
            Return False
        Catch ex As Exception
            ReDim pDiaryData(cIDBlock.DeployNoteOffset - cIDBlock.DiaryOffset - 1)
        End Try
        'Read in the complete diary description
        For i = 0 To pDiaryData.GetUpperBound(0)
            ' Pre-filling with &HFF makes any part not read look like erased memory, which
            ' ExpandDiary treats as the end of data.
            pDiaryData(i) = &HFF
        Next
        ReDim B(BlockSize - 1)
        dataidx = 0
        ' An empty SourceFileName means a live tag; otherwise the diary comes from the file image
        ' in G_abFileData.
        If cComms.SourceFileName = "" Then ' only get it off the tag if we are connected
ReadNextBlock:
            Do
                ' GetSectorBlockBinary returns True on failure, which is passed on as this
                ' method's failure result. The address is DiaryOffset plus the bytes already
                ' copied.
                If cComms.GetSectorBlockBinary("Reading diary", cIDBlock.DiaryOffset + dataidx, CUShort(BlockSize), 1, ClsComms.eMemLocation.External, B) Then Return True
                'Check if we have  anything in the memory block read
Lookforbyte:
                ' A block with any byte other than &HFF is copied whole and the next block is
                ' read. A block that is entirely &HFF ends the read. The copy is made before the
                ' bound check, so the buffer must hold a whole number of blocks. dataidx is
                ' relative to DiaryOffset, so the next block is read only while it fits the area.
                For i = 0 To B.GetUpperBound(0)
                    If B(i) = &HFF Then
                        'nothing read so forget it
                        'no entry so fail
                    Else
                        Array.ConstrainedCopy(B, 0, pDiaryData, dataidx, B.Length)
                        dataidx += BlockSize
                        If dataidx + cIDBlock.DiaryOffset < cIDBlock.DeployNoteOffset Then
                            GoTo ReadNextBlock
                        Else
                            MsgBox("Problem with diary recovery")
                            Return True
                        End If
                    End If
                Next
                Exit Do
            Loop
        Else ' source is the file so  read from the file
            ' In the file image the diary follows the ID block, RAM image and life note, so it
            ' starts at the sum of their sizes; the whole area is copied in one step.
            Array.ConstrainedCopy(G_abFileData, cIDBlock.Size + cIDBlock.RamSize + cLifeNote.Size, pDiaryData, 0, cIDBlock.DeployNoteOffset - cIDBlock.DiaryOffset)
            ' -1 only marks that data came from the file, so the test below cannot mistake it for
            ' an empty diary.
            dataidx = -1
        End If
        ' dataidx stays 0 only when the first tag block was entirely &HFF.
        If dataidx = 0 Then
            Return False
        Else
            ExpandDiary()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Unlike the readers in this class, this returns True on success and False after a failed
    ''' send, having passed errmsg to cRam.RamSetError. Each WRITEDIARY command carries two words
    ''' that ExpandDiary reads back as 4 bytes, and datacount counts the bytes sent so far.
    ''' </summary>
    Public Function WriteDiaryEntry(ByVal DiaryEvent As eDiaryType, ByVal errmsg As String) As Boolean
        'Adds an entry to the top of the  diary and increments the diary pointer
        'DiaryEventTOD is only 12 bits so needs to be set at next diary entry, 
        '  has format DiaryEvent lower 12 bits and "or ed with DiaryEventTOD & &HFFF "
        ' point to the next entry gets updated.  DiaryEventdoc is full 16 bits
        'Assumes WaitForReady has already been called.
        'Assumes WaitforReady has already been called - test this on real tags.

        Dim FirstWord, SecondWord As Integer
        Dim datacount As Integer = 0
        ' Both words describe the PC's current time; see GetPCtod and GetPCdoc.
        FirstWord = CInt(GetPCtod)
        SecondWord = CInt(GetPCdoc)

        Select Case DiaryEvent

            Case eDiaryType.eDownload, eDiaryType.eDeploy, eDiaryType.eShipped

                ' The first word holds minutes since midnight in its low 12 bits and the event
                ' type in the top 4 bits. The second word holds the day count. Type 3 at 13:30
                ' gives 810 Or 3 * 4096 = &H332A. ExpandDiary reads these back as value And &HFFF
                ' and bytes 2-3.
                If cComms.SendcmdBinary(ClsComms.eTagCommands.WRITEDIARY, FirstWord Or CInt(DiaryEvent) * 4096, CUShort(SecondWord), ClsComms.eMemLocation.External, ClsComms.CommsType.SendingData) Then
                    Call cRam.RamSetError(errmsg)
                    Return False
                End If
                ' add the host program version 
                Threading.Thread.Sleep(10)
                ' ExpandDiary reads the version back as bytes 4-5 for Major, byte 7 for Minor and
                ' byte 6 for Revision. So version 2.3.5 is sent as 2 and 3 * 256 + 5 = 773, and is
                ' shown as Host V2.3.5.
                FirstWord = My.Application.Info.Version.Major
                SecondWord = My.Application.Info.Version.Minor * 256 + My.Application.Info.Version.Revision
                If cComms.SendcmdBinary(ClsComms.eTagCommands.WRITEDIARY, FirstWord, CUShort(SecondWord), ClsComms.eMemLocation.External, ClsComms.CommsType.SendingData) Then
                    Call cRam.RamSetError(errmsg)
                    Return False
                End If
                datacount = 8

            Case eDiaryType.ePopOffDT

                ' A PopOff entry records the release time, not the PC's time. Hours still to go
                ' become minutes in the low 12 bits, so HoursToGo must stay below 69 to fit. The
                ' day word is today's day count plus DaysToGo: 2 hours and 3 days from day 100
                ' give 120 and 103.
                FirstWord = cReleaseTimer.HoursToGo * 60
                SecondWord = CInt(DateDiff("d", G_DatumDate, Now.AddDays(cReleaseTimer.DaysToGo)))

                If cComms.SendcmdBinary(ClsComms.eTagCommands.WRITEDIARY, FirstWord Or CInt(DiaryEvent) * 4096, CUShort(SecondWord), ClsComms.eMemLocation.External, ClsComms.CommsType.SendingData) Then
                    Call cRam.RamSetError(errmsg)
                    Return False
                End If
                Threading.Thread.Sleep(10)
                FirstWord = My.Application.Info.Version.Major
                SecondWord = My.Application.Info.Version.Minor * 256 + My.Application.Info.Version.Revision
                If cComms.SendcmdBinary(ClsComms.eTagCommands.WRITEDIARY, FirstWord, CUShort(SecondWord), ClsComms.eMemLocation.External, ClsComms.CommsType.SendingData) Then
                    Call cRam.RamSetError(errmsg)
                    Return False
                End If
                datacount = 8

            Case Else
                ' Other event types send only the time word pair. Before firmware 3.9 that is the
                ' whole 4-byte entry, matching the 4-byte step ExpandDiary takes for clock set and
                ' deep sleep entries.
                If cComms.SendcmdBinary(ClsComms.eTagCommands.WRITEDIARY, FirstWord Or CInt(DiaryEvent) * 4096, CUShort(SecondWord), ClsComms.eMemLocation.External, ClsComms.CommsType.SendingData) Then
                    Call cRam.RamSetError(errmsg)
                    Return False
                End If
                ' From firmware 3.9 these types also carry the host version, so datacount reaches
                ' 8 like the other cases.
                If cIDBlock.FirmwareVersionNo >= 3.9 Then
                    FirstWord = My.Application.Info.Version.Major
                    SecondWord = My.Application.Info.Version.Minor * 256 + My.Application.Info.Version.Revision
                    If cComms.SendcmdBinary(ClsComms.eTagCommands.WRITEDIARY, FirstWord, CUShort(SecondWord), ClsComms.eMemLocation.External, ClsComms.CommsType.SendingData) Then
                        Call cRam.RamSetError(errmsg)
                        Return False
                    End If
                    datacount = 8
                End If

        End Select
        'G5V3.9 requires 2 more bytes data item spare and checksum
        If cIDBlock.FirmwareVersionNo >= 3.9 Then
            ' Pads the entry with zero words up to 16 bytes. Starting from datacount 8, the loop
            ' runs for 8 and 12 and sends two more 4-byte pairs, matching ExpandDiary's 16-byte
            ' step for firmware 3.9 and later.
            For datacount = datacount To 12 Step 4
                If cComms.SendcmdBinary(ClsComms.eTagCommands.WRITEDIARY, 0, 0, ClsComms.eMemLocation.External, ClsComms.CommsType.SendingData) Then
                    Call cRam.RamSetError(errmsg)
                    Return False
                End If
            Next
        End If

        ' The cached diary is dropped so the next GetDiary reads the new entry back.
        pDiaryData = Nothing
        Return True
    End Function
    ''' <summary>
    ''' Whole days from G_DatumDate to now, counted by DateDiff as day boundaries crossed; this is
    ''' the day word of a diary entry.
    ''' </summary>
    Public Function GetPCdoc() As Long
        Return DateDiff("d", G_DatumDate, Now)
    End Function

    ''' <summary>
    ''' Minutes from the start of the current day count (datum plus GetPCdoc days) to now; at 13:30
    ''' this gives 810. The result is at most 1439, so it fits the 12-bit field.
    ''' </summary>
    Public Function GetPCtod() As Long
        Return DateDiff("n", DateAdd(DateInterval.Day, GetPCdoc, G_DatumDate), Now)
    End Function
    ''' <summary>
    ''' Walks pDiaryData from offset 0, reading a little-endian 16-bit word at each entry start and
    ''' choosing the entry kind from its top 4 bits. i then advances by that entry's size, which
    ''' depends on the firmware version. Day summaries between two deploy or PopOff markers are
    ''' counted in dayscale and credited to the earlier marker's DiaryDays. Parsing stops at the
    ''' first unknown kind, which for erased memory is 15.
    ''' </summary>
    Private Sub ExpandDiary()
        'Expand the diary data into diaryEvents
        'Aim is to summarise this data into one line per event which will be easier to display.
        'Then any diary summaries need to be expanded and separated    
        Dim i As Integer
        Dim dayscale As Integer = 0
        Dim DiaryEvent As DiaryEvent
        Dim value As Integer
        Dim BufferIdentifier As Double
        Dim DaySummary As DaySummary
        Dim deploymentmarker As Integer
        Dim EntryDate As Date
        ' All totals and lists are rebuilt from scratch on each call.
        DaysAlive = 0
        DiaryEvents.Clear()
        DaySummaries.Clear()
        ' BattMin starts above any 12-bit reading, so the first summary's MinVolts replaces it;
        ' with no summaries it stays &H1000.
        BattMin = &H1000
        PagesWritten = 0
        Do
            'first  parse the next entry and take a guess at what kind of event this was
            DiaryEvent = Nothing
            DiaryEvent = New DiaryEvent
            DaySummary = New DaySummary
            ' Example: bytes 2A 33 give &H332A, which is kind 3 with time 810 minutes.
            value = pDiaryData(i) + (pDiaryData(i + 1) * 256)
            ' Masking and then dividing by 4096 yields the top nibble, 0 to 15, exactly.
            BufferIdentifier = (value And &HF000) / 4096

            If BufferIdentifier = 0 Then
                ' this is the highest page generated by the day so the Max, Min and Pages written are the actual days data
                DaySummary.MaxTemp = value
                value = pDiaryData(i + 2) + (pDiaryData(i + 3) * 256)
                DaySummary.MinTemp = value
                value = pDiaryData(i + 4) + (pDiaryData(i + 5) * 256)
                DaySummary.MaxDepth = value
                value = pDiaryData(i + 6) + (pDiaryData(i + 7) * 256)
                DaySummary.MinDepth = value
                value = pDiaryData(i + 8) + (pDiaryData(i + 9) * 256)
                DaySummary.MinVolts = value
                value = pDiaryData(i + 10) + (pDiaryData(i + 11) * 256)
                DaySummary.PagesWritten = value
                ' PagesWritten sums the pages of every summary across all deployments.
                PagesWritten += value
                If DaySummary.MinVolts < BattMin Then BattMin = DaySummary.MinVolts
                DaySummaries.Add(DaySummary)
                ' dayscale counts summaries since the last deploy or PopOff marker.
                dayscale += 1
                ' Summaries take 12 bytes before firmware 3.9 and 16 bytes from 3.9 on.
                If cIDBlock.FirmwareVersionNo < 3.9 Then
                    i += 12
                Else
                    i += 16
                End If
            ElseIf BufferIdentifier = eDiaryType.eDeploy Then
                ' A marker of 0 is an open deployment only when entry 0 is a deployment, as in
                ' the check after the loop.
                If deploymentmarker <> 0 OrElse (DiaryEvents.Count > 0 AndAlso DiaryEvents(0).DiaryType = eDiaryType.eDeploy) Then
                    ' Closes the previous marker: its DiaryDays becomes the number of summaries
                    ' seen since it, and those days are added to DaysAlive.
                    DiaryEvents(deploymentmarker).DiaryDays = dayscale
                    DaysAlive += dayscale
                End If
                DiaryEvent.DiaryType = eDiaryType.eDeploy
                DiaryEvent.DiaryEventTOD = value And &HFFF
                DiaryEvent.DiaryEventDOC = pDiaryData(i + 2) + (pDiaryData(i + 3) * 256)
                ' The timestamp is the datum plus DOC days plus TOD minutes, so DOC 100 with TOD
                ' 810 gives 13:30 on the 100th day after the datum.
                EntryDate = DateAdd(DateInterval.Day, CDbl(DiaryEvent.DiaryEventDOC), G_DatumDate)
                EntryDate = DateAdd(DateInterval.Minute, DiaryEvent.DiaryEventTOD, EntryDate)
                DiaryEvent.DiaryEventDetails = EntryDate.ToString
                ' The version is shown as bytes 4-5, then byte 7, then byte 6, matching how
                ' WriteDiaryEntry packs Major, Minor and Revision.
                DiaryEvent.Notes = "Host V" & CStr(pDiaryData(i + 4) + (pDiaryData(i + 5) * 256)) & "." & pDiaryData(i + 7) & "." & pDiaryData(i + 6)
                DiaryEvent.DiaryDays = 0
                ' Summaries follow their deployment entry, so the current count is where this
                ' deployment's summaries will start in DaySummaries.
                DiaryEvent.DayLogIndex = DaySummaries.Count
                DiaryEvents.Add(DiaryEvent)
                pDeploymentHost = CSng(pDiaryData(i + 4) + (pDiaryData(i + 5) * 256) + pDiaryData(i + 7) / 10 + pDiaryData(i + 6) / 100)
                ' deploymentmarker and LastDeploy both point at this entry, so the following
                ' summaries are credited to it.
                deploymentmarker = DiaryEvents.Count - 1
                LastDeploy = deploymentmarker
                dayscale = 0
                If cIDBlock.FirmwareVersionNo < 3.9 Then
                    i += 8
                Else
                    i += 16
                End If

            ElseIf BufferIdentifier = eDiaryType.eDownload Then
                DiaryEvent.DiaryType = eDiaryType.eDownload
                DiaryEvent.DiaryEventTOD = value And &HFFF
                DiaryEvent.DiaryEventDOC = pDiaryData(i + 2) + (pDiaryData(i + 3) * 256)
                EntryDate = DateAdd(DateInterval.Day, CDbl(DiaryEvent.DiaryEventDOC), G_DatumDate)
                EntryDate = DateAdd(DateInterval.Minute, DiaryEvent.DiaryEventTOD, EntryDate)
                DiaryEvent.DiaryEventDetails = EntryDate.ToString
                DiaryEvent.Notes = "Host V" & CStr(pDiaryData(i + 4) + (pDiaryData(i + 5) * 256)) & "." & pDiaryData(i + 7) & "." & pDiaryData(i + 6)
                DiaryEvent.DiaryDays = 0
                DiaryEvents.Add(DiaryEvent)
                If cIDBlock.FirmwareVersionNo < 3.9 Then
                    i += 8
                Else
                    i += 16
                End If

            ElseIf BufferIdentifier = eDiaryType.eClockSetTime Then
                DiaryEvent.DiaryType = eDiaryType.eClockSetTime
                DiaryEvent.DiaryEventTOD = value And &HFFF
                DiaryEvent.DiaryEventDOC = pDiaryData(i + 2) + (pDiaryData(i + 3) * 256)
                EntryDate = DateAdd(DateInterval.Day, CDbl(DiaryEvent.DiaryEventDOC), G_DatumDate)
                EntryDate = DateAdd(DateInterval.Minute, DiaryEvent.DiaryEventTOD, EntryDate)
                DiaryEvent.DiaryEventDetails = EntryDate.ToString
                If cIDBlock.FirmwareVersionNo < 3.9 Then
                    DiaryEvent.Notes = Nothing
                Else
                    DiaryEvent.Notes = "Host V" & CStr(pDiaryData(i + 4) + (pDiaryData(i + 5) * 256)) & "." & pDiaryData(i + 7) & "." & pDiaryData(i + 6)
                End If
                DiaryEvent.DiaryDays = 0
                DiaryEvents.Add(DiaryEvent)
                If cIDBlock.FirmwareVersionNo < 3.9 Then
                    i += 4
                Else
                    i += 16
                End If

            ElseIf BufferIdentifier = eDiaryType.eDeepSleepEntry Then
                DiaryEvent.DiaryType = eDiaryType.eDeepSleepEntry
                ' Deep sleep entries store minutes before midnight, so a stored 60 is shown as
                ' 23:00 on that day.
                DiaryEvent.DiaryEventTOD = 1440 - (value And &HFFF)
                DiaryEvent.DiaryEventDOC = pDiaryData(i + 2) + (pDiaryData(i + 3) * 256)
                EntryDate = DateAdd(DateInterval.Day, CDbl(DiaryEvent.DiaryEventDOC), G_DatumDate)
                EntryDate = DateAdd(DateInterval.Minute, DiaryEvent.DiaryEventTOD, EntryDate)
                DiaryEvent.DiaryEventDetails = EntryDate.ToString
                DiaryEvent.Notes = Nothing
                DiaryEvent.DiaryDays = 0
                DiaryEvents.Add(DiaryEvent)
                If cIDBlock.FirmwareVersionNo < 3.9 Then
                    i += 4
                Else
                    i += 16
                End If

            ElseIf BufferIdentifier = eDiaryType.eShipped Then
                DiaryEvent.DiaryType = eDiaryType.eShipped
                DiaryEvent.DiaryEventTOD = value And &HFFF
                DiaryEvent.DiaryEventDOC = pDiaryData(i + 2) + (pDiaryData(i + 3) * 256)
                EntryDate = DateAdd(DateInterval.Day, CDbl(DiaryEvent.DiaryEventDOC), G_DatumDate)
                EntryDate = DateAdd(DateInterval.Minute, DiaryEvent.DiaryEventTOD, EntryDate)
                DiaryEvent.DiaryEventDetails = EntryDate.ToString
                DiaryEvent.Notes = "Host V" & CStr(pDiaryData(i + 4) + (pDiaryData(i + 5) * 256)) & "." & pDiaryData(i + 7) & "." & pDiaryData(i + 6)
                DiaryEvent.DiaryDays = 0
                DiaryEvents.Add(DiaryEvent)
                ' LastShipped marks the latest shipped entry; CSV lists events from there onward
                ' outside EngineeringMode.
                LastShipped = DiaryEvents.Count - 1
                If cIDBlock.FirmwareVersionNo < 3.9 Then
                    i += 8
                Else
                    i += 16
                End If

            ElseIf BufferIdentifier = eDiaryType.ePopOffDT Then
                DiaryEvent.DiaryType = eDiaryType.ePopOffDT
                DiaryEvent.DiaryEventTOD = value And &HFFF
                DiaryEvent.DiaryEventDOC = pDiaryData(i + 2) + (pDiaryData(i + 3) * 256)
                EntryDate = DateAdd(DateInterval.Day, CDbl(DiaryEvent.DiaryEventDOC), G_DatumDate)
                EntryDate = DateAdd(DateInterval.Minute, DiaryEvent.DiaryEventTOD, EntryDate)
                DiaryEvent.DiaryEventDetails = EntryDate.ToString
                DiaryEvent.Notes = "Host V" & CStr(pDiaryData(i + 4) + (pDiaryData(i + 5) * 256)) & "." & pDiaryData(i + 7) & "." & pDiaryData(i + 6)
                DiaryEvent.DiaryDays = 0
                ' A PopOff entry also becomes the deployment marker, so summaries after it are
                ' credited to it and LastDeploy points at it.
                DiaryEvent.DayLogIndex = DaySummaries.Count
                DiaryEvents.Add(DiaryEvent)
                pDeploymentHost = CSng(pDiaryData(i + 4) + (pDiaryData(i + 5) * 256) + pDiaryData(i + 7) / 10 + pDiaryData(i + 6) / 100)
                deploymentmarker = DiaryEvents.Count - 1
                LastDeploy = deploymentmarker
                dayscale = 0
                ' Like the other entries, this one is padded to 16 bytes from firmware 3.9.
                If cIDBlock.FirmwareVersionNo < 3.9 Then
                    i += 8
                Else
                    i += 16
                End If
            Else
                ' Any other kind, including erased &HFF bytes, ends parsing with value and i left
                ' on that word.
                Exit Do

            End If
        Loop
        ' Kind 15 with value &HFFFF is erased memory and a normal end; kind 15 with any other bits
        ' is reported.
        If BufferIdentifier = 15 Then
            If value <> &HFFFF Then MsgBox("Erroneous Day Log or Diary entry, or" & " end of data")
        Else
            MsgBox("Possible diary corruption, " & "Diary read terminated after " & DiaryEvents.Count & " Entries")
            ' For any other unknown kind, i moves one entry past it, so the pointer check below
            ' compares against that larger end offset.
            If cIDBlock.FirmwareVersionNo < 3.9 Then
                i += 4
            Else
                i += 16
            End If
        End If
        ' Closes the last marker with the summaries counted after it. DiaryEvents(0) is only
        ' reached when events exist.
        If DiaryEvents.Count <> 0 Then
            If deploymentmarker <> 0 Or DiaryEvents(deploymentmarker).DiaryType = eDiaryType.eDeploy Then
                DiaryEvents(deploymentmarker).DiaryDays = dayscale
                DaysAlive += dayscale
            End If
        End If

        ' Validate the Diary pointer,  Bug in G5 for older loggers . There is an extra 2 bytes in the diary and it gets written in the dayloghex block but no the pointertable
        If Not cDiary.DiaryValid And cComms.SourceFileName = "" Then
            ' Runs only for a live tag whose flag on cDiary is not yet set. It reads the
            ' little-endian diary pointer from internal memory and, if it differs from DiaryOffset
            ' plus i (the parsed end of data), writes that value back with validation. The flag is
            ' set even when the two already match, so the check runs once until the flag is
            ' cleared.
            Dim ADDR As Long = cIDBlock.DayLogPtrAddr
            Dim data2(1) As Byte
            If cComms.GetSectorBlockBinary("Retrieving daylog Pointer", CInt(ADDR), 2, 1, ClsComms.eMemLocation.Internal, data2) Then
                MsgBox("Failed to get daylog/diary pointer from tag")
                ' Returns without setting the flag, so the next expansion tries again.
                Return
            End If
            ADDR = data2(0) + (data2(1) * 256)
            If i + cIDBlock.DiaryOffset <> ADDR Then
                'assume it is the second extra entry added by the tag erroneously 
                If cComms.WriteData("", cIDBlock.DayLogPtrAddr, CUShort(i + cIDBlock.DiaryOffset), eWriteOptions.Write_Validate) Then
                    MsgBox(" Failed to correct the diary pointer")
                    Return
                End If
            End If
            cDiary.DiaryValid = True
        End If

    End Sub

    ''' <summary>
    ''' Returns True if GetDiary fails. Otherwise it returns False after marking each BlockSize
    ''' block of the diary area as Diary_Block in G_DownLoadMap and in column 0 of G_DownloadMap2,
    ''' whether or not the block holds data. An area of 32768 bytes with 8192-byte blocks marks
    ''' entries 0 to 3.
    ''' </summary>
    Public Function MapDiary(ByVal BlockSize As Integer) As Boolean
        'Shows the diary in memory so erasures can be correctly effected
        Dim i As Integer
        If GetDiary(BlockSize) Then
            'error reading  diary do nothing
            Return True
        End If
        'Reflect the diary memory usage onto the map, any  blocks with value 1 at present need to be erased
        For i = 0 To (((cIDBlock.DeployNoteOffset - cIDBlock.DiaryOffset) / BlockSize) - 1)
            G_DownLoadMap(i) = eMemMapCodes.Diary_Block
            G_DownloadMap2(i, 0) = eMemMapCodes.Diary_Block
        Next
        Return False
    End Function

    ''' <summary>
    ''' Lists every diary entry in a frmGenList tagged DIARY, followed by totals from the last
    ''' ExpandDiary. It does nothing outside EngineeringMode or while a DIARY form already exists.
    ''' </summary>
    Public Sub Show()
        'Converts the diary events to the lifenotes area.
        If G_HostMode = eHostVersion.EngineeringMode Then
            If DiaryEvents.Count = 0 Then
                MessageBox.Show("Diary is Empty", "Diary Contents", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim Line(3) As String
            If Not FormExists("DIARY") Then

                Dim DiaryForm As New frmGenList
                DiaryForm.Tag = "DIARY"
                Line(0) = "Event Type"
                Line(1) = "Time Stamp"
                Line(2) = "Notes"
                Line(3) = "No"
                DiaryForm.headers(Line)
                Dim i As Integer
                For i = 0 To DiaryEvents.Count - 1
                    Line(0) = DiaryTypeToString(DiaryEvents(i).DiaryType)
                    Line(1) = DiaryEvents(i).DiaryEventDetails
                    ' Details with no ':' get a zero time appended, so every row shows a time.
                    If InStr(1, Line(1), ":", CompareMethod.Text) = 0 Then Line(1) += " 00:00:00 "
                    Line(2) = DiaryEvents(i).Notes
                    Line(3) = (i + 1).ToString
                    DiaryForm.AddLine(Line)
                Next
                ' After the loop, i equals DiaryEvents.Count, and the total rows are numbered from
                ' there.
                Line(0) = "Current Mission Day"
                Line(1) = Nothing
                ' LastDeploy stays 0 unless a deploy or PopOff entry was parsed.
                Line(2) = DiaryEvents(LastDeploy).DiaryDays.ToString
                Line(3) = i.ToString
                DiaryForm.AddLine(Line)

                Line(0) = "Total Days Alive"
                Line(1) = Nothing
                Line(2) = DaysAlive.ToString
                Line(3) = (i + 1).ToString
                DiaryForm.AddLine(Line)

                Line(0) = "Total Pages Written"
                Line(1) = Nothing
                Line(2) = PagesWritten.ToString
                Line(3) = (i + 2).ToString
                DiaryForm.AddLine(Line)
                Line(0) = "Minimum Battery Voltage"
                Line(1) = Nothing
                Line(2) = CStr(ADC2Volts(BattMin))
                Line(3) = (i + 3).ToString
                DiaryForm.AddLine(Line)
                DiaryForm.SizeForm(400, 600)
                DiaryForm.AutoFit()
                DiaryForm.Text = "Tag Life History"
                DiaryForm.Visible = True
                ' Places the form beside the life note form, at its right edge and top.
                DiaryForm.Left = cLifeNote.frmLife.MyRight
                DiaryForm.Top = cLifeNote.frmLife.MyTop
            End If
        End If
    End Sub
    ''' <summary>
    ''' Any type without a case below, such as a day summary kind, gives Error.
    ''' </summary>
    Private Function DiaryTypeToString(ByVal t As eDiaryType) As String
        Select Case t
            Case eDiaryType.eClockSetTime
                Return "Clock Set"
            Case eDiaryType.eDeepSleepEntry
                Return "Deep Sleep"
            Case eDiaryType.eDeploy
                Return "Deployment"
            Case eDiaryType.eDownload
                Return "Download"
            Case eDiaryType.eShipped
                Return "Shipped"
            Case eDiaryType.ePopOffDT
                Return "PopOff Date/Time"
        End Select
        Return "Error"
    End Function
    ''' <summary>
    ''' index is a position in DiaryEvents, and only a deployment entry with at least one counted
    ''' day is shown. Its rows are the DaySummaries starting at DayLogIndex, DiaryDays of them, each
    ''' dated DOC + i days after the datum and converted from raw values. A final row gives the
    ''' total pages.
    ''' </summary>
    Public Sub ShowSummary(ByVal index As Integer)
        If DiaryEvents(index).DiaryType <> eDiaryType.eDeploy Then
            MsgBox("Selected diary entry is  not a deployment")
            Exit Sub
        End If

        If DiaryEvents(index).DiaryDays = 0 Then
            MsgBox("Selected diary entry has no daily summary data")
            Exit Sub
        End If

        If FormExists("DAYLOGDATA") Then Exit Sub
        Dim DayLogForm As New frmGenList
        Dim headers(9) As String
        Dim i, Index2, TotalPages As Integer

        DayLogForm.Tag = "DAYLOGDATA" & index.ToString
        DayLogForm.Text = "Daily Summary for Diary Entry " & index.ToString
        headers(0) = "Mission Day"
        headers(1) = "Date"
        headers(2) = "Max. Temp"
        headers(3) = "Min. Temp"
        headers(4) = "Max. Depth"
        headers(5) = "Min. Depth"
        headers(6) = "Min. Volts"
        headers(7) = "Pages Written"
        DayLogForm.headers(headers)

        Array.Clear(headers, 0, headers.Length)
        headers(0) = "Resides in External Sector"
        ' The sector of the diary area is DiaryOffset expressed in pages.
        headers(1) = (cIDBlock.DiaryOffset / cIDBlock.BytesPerPage).ToString
        'The 14 bit offset should be used for the CPU...
        headers(2) = "0x" & Hex(headers(1))
        DayLogForm.AddLine(headers)
        DayLogForm.SetItemColour(-1, Color.Red)

        headers(0) = ""
        headers(1) = ""
        ' These strings set the column formats for the data rows that follow.
        headers(2) = "0.000"
        headers(3) = "0.000"
        headers(4) = "0.00"
        headers(5) = "0.00"
        headers(6) = "0.00"
        headers(7) = "0"
        DayLogForm.ItemFormatSettings(headers)
        Index2 = DiaryEvents(index).DayLogIndex
        For i = 0 To DiaryEvents(index).DiaryDays - 1
            headers(0) = (i + 1).ToString
            headers(1) = DateAdd(DateInterval.Day, DiaryEvents(index).DiaryEventDOC + i, G_DatumDate).ToString
            'Two values shown in 12 bits, formatted to show 3 DP (value in Deg.C
            headers(2) = CStr(DaySummaries(Index2 + i).MaxTemp / 64 - cLifeNote.TempOffset)
            headers(3) = CStr(DaySummaries(Index2 + i).MinTemp / 64 - cLifeNote.TempOffset)
            ' Depth is the raw value divided by PressureDenom, less 10.13.
            headers(4) = CStr(DaySummaries(Index2 + i).MaxDepth / cLifeNote.PressureDenom - 10.13)
            headers(5) = CStr(DaySummaries(Index2 + i).MinDepth / cLifeNote.PressureDenom - 10.13)
            ' Volts scale the raw reading by G_ADC_REFERENCE_VOLTAGE over &H800, so raw 1024 is
            ' half the reference.
            headers(6) = CStr(DaySummaries(Index2 + i).MinVolts * G_ADC_REFERENCE_VOLTAGE / &H800)
            headers(7) = CStr(DaySummaries(Index2 + i).PagesWritten)
            TotalPages += DaySummaries(Index2 + i).PagesWritten
            DayLogForm.AddLine(headers)
        Next
        Array.Clear(headers, 0, headers.Length)
        headers(7) = CStr(TotalPages) & " Total"
        DayLogForm.AddLine(headers)
        DayLogForm.AutoFit()
        DayLogForm.SizeForm(700, 400)
        DayLogForm.Show()

    End Sub
    ''' <summary>
    ''' Writes the cached raw diary bytes unchanged. Returns True on any exception, including when
    ''' nothing is cached, because BinaryWriter rejects a Nothing array; returns False otherwise.
    ''' </summary>
    Public Function BinDump(ByVal f As System.IO.BinaryWriter) As Boolean
        Try
            f.Write(pDiaryData)

        Catch ex As Exception
            Return True
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Writes the diary to fn in one of two forms. Outside EngineeringMode it lists events from
    ''' LastShipped on, then the day log of LastDeploy with mission days counted from 0. In
    ''' EngineeringMode it lists every event, the totals, and a day log for each deployment entry.
    ''' Day-row dates start from the entry's details string parsed back with CDate, so that string
    ''' must stay parseable in the current culture.
    ''' </summary>
    Public Sub CSV(ByRef fn As IO.StreamWriter)
        Dim index As Integer
        Dim i As Integer
        Dim TempDate As Date
        Dim Index2 As Integer
        Dim DiaryEvent As DiaryEvent
        fn.WriteLine("The following data are the Daylog contents")
        fn.WriteLine("Tags Diary")
        If DiaryEvents.Count = 0 Then
            fn.WriteLine("No Diary data has yet been recorded")
            Exit Sub
        End If
        ' Index2 is the position of the last marker's first summary.
        Index2 = DiaryEvents(LastDeploy).DayLogIndex
        If G_HostMode <> eHostVersion.EngineeringMode Then
            'don't show the diagnostic text just the minimum
            If LastShipped = DiaryEvents.Count - 1 Then
                fn.WriteLine("Tag has not been used since shipping")
                fn.WriteLine()
                Exit Sub
            End If
            For index = LastShipped To DiaryEvents.Count - 1
                fn.Write(DiaryTypeToString(DiaryEvents(index).DiaryType) & ",")
                fn.Write(DiaryEvents(index).DiaryEventDetails & ",")
                fn.WriteLine(DiaryEvents(index).Notes)
            Next
            fn.WriteLine("Total Days Alive = " & DaysAlive)
            fn.WriteLine(PagesWritten)
            fn.WriteLine()
            'Write out the daylog for the last deployment
            fn.WriteLine("Daylog data for last deployment")
            If DiaryEvents(LastDeploy).DiaryDays = 0 Then
                fn.WriteLine("No Daylog data has been recorded for the last deployment...")
            Else
                'Reconstruct the data available
                TempDate = CDate(DiaryEvents(LastDeploy).DiaryEventDetails)
                fn.WriteLine("Mission Day,Date,Max Temp,Min Temp,Max Depth,Min Depth,Batt Volts")
                For i = 0 To DiaryEvents(LastDeploy).DiaryDays - 1
                    fn.Write(i & ",")
                    fn.Write(DateAdd("d", i, TempDate).ToShortDateString & ",")
                    fn.Write(ADC2Temperature(DaySummaries(i + Index2).MaxTemp).ToString("0.000") & ",")
                    fn.Write(ADC2Temperature(DaySummaries(i + Index2).MinTemp).ToString("0.000") & ",")
                    fn.Write(ADC2Pressure(DaySummaries(i + Index2).MaxDepth).ToString("0.00") & ",")
                    fn.Write(ADC2Pressure(DaySummaries(i + Index2).MinDepth).ToString("0.00") & ",")
                    fn.WriteLine((ADC2Volts((DaySummaries(i + Index2).MinVolts))).ToString("0.00"))
                Next
            End If
            fn.WriteLine()

        Else 'Tag Expert Mode so all diary and day log information is visible
            fn.WriteLine("**** Tags Complete Diary ****")
            For Each DiaryEvent In DiaryEvents
                fn.Write(DiaryTypeToString(DiaryEvent.DiaryType) & ",")
                fn.Write(DiaryEvent.DiaryEventDetails & ",")
                fn.WriteLine(DiaryEvent.Notes)
            Next
            fn.WriteLine("Current mission day " & CStr(DiaryEvents(LastDeploy).DiaryDays))
            fn.WriteLine("Total Days Alive = " & CStr(DaysAlive))
            fn.WriteLine("Total Pages Written = " & CStr(PagesWritten))
            fn.WriteLine("Minimum voltage in all Day Logs = " & CStr(ADC2Volts(BattMin)))
            fn.WriteLine()
            fn.WriteLine("**** Day summaries  for each of the tags deployments ****")
            For Each DiaryEvent In DiaryEvents
                ' Only entries of type eDeploy get a day log here, so summaries credited to a
                ' PopOff entry are not written.
                If DiaryEvent.DiaryType = eDiaryType.eDeploy Then
                    fn.Write(DiaryTypeToString(DiaryEvent.DiaryType) & "     " & DiaryEvent.DiaryEventDetails)
                    If DiaryEvent.DiaryDays = 0 Then
                        fn.WriteLine(" - No summary data for this deployment")
                    Else
                        fn.WriteLine()
                        TempDate = CDate(DiaryEvent.DiaryEventDetails)
                        'Reconstruct the data available
                        Index = DiaryEvent.DayLogIndex
                        fn.WriteLine("Mission Day,Date,Max Temp,Min Temp,Max Depth,Min Depth,Batt Volts,Pages Written")
                        For i = 0 To DiaryEvent.DiaryDays - 1
                            fn.Write(i & " ,")
                            fn.Write(DateAdd("d", i, TempDate).ToShortDateString & ",")
                            fn.Write(ADC2Temperature(DaySummaries(i + Index).MaxTemp) & ",")
                            fn.Write(ADC2Temperature(DaySummaries(i + Index).MinTemp) & ",")
                            fn.Write(ADC2Pressure(DaySummaries(i + Index).MaxDepth) & ",")
                            fn.Write(ADC2Pressure(DaySummaries(i + Index).MinDepth) & ",")
                            fn.Write(ADC2Volts((DaySummaries(i + Index).MinVolts)) & ",")
                            fn.WriteLine(DaySummaries(i + Index).PagesWritten)
                        Next
                    End If
                    fn.WriteLine()
                End If
            Next
        End If
        fn.WriteLine()
    End Sub

    ''' <summary>
    ''' Shows minimum and current battery voltage, days alive, pages written and memory fills in a
    ''' TAG_HEALTH form. It appends the same values as one row to a CSV in My Documents, creating
    ''' the file with a header row when it is absent. Outside EngineeringMode, or while the form is
    ''' open, the file is opened and closed with no row added. All values come from the last
    ''' ExpandDiary except the current voltage, which is read live.
    ''' </summary>
    Public Sub ShowTagHealth()
        'This code should really be in a class of its own - but as its a small amount of code it is a quick fix.
        Dim Data As String = cLifeNote.TagID & ","   'select additional data to put in the spread sheet.
        Dim Data2(SUMMARYRECORDSIZE - 1) As Byte
        Dim fn As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.MyDocuments, "Alex's tags.csv")
        Dim f As IO.StreamWriter
        If Not IO.File.Exists(fn) Then
            'create the file with headers
            f = New IO.StreamWriter(fn)
            f.WriteLine("Tag Id, Minimum Voltage,Current Voltage,Days Alive,Pages Written,Memory Fills")
        Else
            'Add to the existing file
            f = New IO.StreamWriter(fn, True)
        End If

        If G_HostMode <> eHostVersion.EngineeringMode Then
            'don't show the diagnostic text just the minimum
            f.Close()
            Exit Sub
        End If
        Dim Line(1) As String
        If FormExists("TAG_HEALTH") = True Then
            f.Close()
            Exit Sub
        End If
        Dim NewForm As New frmGenList
        NewForm.Tag = "TAG_HEALTH"

        Line(0) = "Description"
        Line(1) = "Value"
        NewForm.headers(Line)
        Line(0) = "Minimum Voltage seen"
        Line(1) = ADC2Volts(BattMin).ToString
        NewForm.AddLine(Line)
        ' Data collects the row in the header's column order, with TagID first.
        Data &= Line(1) & ","

        Line(0) = "Current Battery Voltage"
        ' Reads SUMMARYRECORDSIZE bytes of RAM at A2DBuffAddr and converts the first little-endian
        ' word; TBA is shown when the read fails.
        If Not (cComms.GetSectorBlockBinary("", cIDBlock.A2DBuffAddr, SUMMARYRECORDSIZE, 1, ClsComms.eMemLocation.RamAddress, Data2)) Then
            Line(1) = CStr((Data2(0) + (Data2(1) * &H100)) * G_ADC_REFERENCE_VOLTAGE / &H800)
        Else
            Line(1) = "TBA"
        End If
        NewForm.AddLine(Line)
        Data &= Line(1) & ","

        Line(0) = "Days Alive"
        Line(1) = DaysAlive.ToString
        NewForm.AddLine(Line)
        Data &= Line(1) & ","

        Line(0) = "Memory Pages Written"
        Line(1) = PagesWritten.ToString
        NewForm.AddLine(Line)
        Data &= Line(1) & ","

        Line(0) = "Memory Fills"
        ' This is floating division, so 3000 pages on a 1000-page tag gives 3.
        Line(1) = (PagesWritten / cIDBlock.TotalTagPages).ToString
        NewForm.AddLine(Line)
        Data &= Line(1)
        f.WriteLine(Data)
        f.Close()
        NewForm.SizeForm(400, 200)
        NewForm.AutoFit()
        NewForm.Text = "Tag Health"
        NewForm.Visible = True

    End Sub

    ''' <summary>
    ''' One parsed diary entry, with its decoded timestamp and host version text.
    ''' </summary>
    Private Class DiaryEvent
        Public DiaryType As eDiaryType
        'DiaryEventTOD holds the time difference in Minutes from midnight to the most recent diary event
        Public DiaryEventTOD As Integer
        'DiaryEventDOC holds the nuymber of days since the start of the datum date to the diary event
        Public DiaryEventDOC As Integer
        Public Notes As String
        ''' <summary>
        ''' For deploy and PopOff markers, this is the number of day summaries counted after the
        ''' entry; it is 0 for other entries.
        ''' </summary>
        Public DiaryDays As Integer
        ''' <summary>
        ''' Position in DaySummaries of the marker's first summary; set only for markers.
        ''' </summary>
        Public DayLogIndex As Integer
        'To speed up loading and display of the diary a decoded time string can be included with the diaryevent
        Public DiaryEventDetails As String
    End Class

    ''' <summary>
    ''' Raw 16-bit readings of one day summary, converted only when displayed.
    ''' </summary>
    Private Class DaySummary
        Public MaxTemp As Integer
        Public MinTemp As Integer
        Public MaxDepth As Integer
        Public MinDepth As Integer
        Public MinVolts As Integer
        Public PagesWritten As Integer
    End Class

    'Each daysummary represents one page of info added in after the event.
    Private Const SUMMARYRECORDSIZE As Integer = 16
    Private Const SUMMARYITEMS As Integer = 8
    ''' <summary>
    ''' Both lists are rebuilt by ExpandDiary in diary order; DaySummaries is indexed through
    ''' DayLogIndex.
    ''' </summary>
    Private DiaryEvents As New List(Of DiaryEvent)
    Private DaySummaries As New List(Of DaySummary)

    ''' <summary>
    ''' Nothing means the diary is not cached. GetDiary allocates it and WriteDiaryEntry resets it.
    ''' </summary>
    Private pDiaryData() As Byte = Nothing
    ''' <summary>
    ''' LastDeploy and LastShipped are indices into DiaryEvents and both default to 0.
    ''' </summary>
    Private LastDeploy As Integer
    Private LastShipped As Integer
    ''' <summary>
    ''' DaysAlive is the sum of DiaryDays over markers, and BattMin is the lowest raw MinVolts seen.
    ''' </summary>
    Private DaysAlive As Integer
    Private PagesWritten As Integer
    Private BattMin As Integer
    Private pDaylogData() As Byte
    Private pDeploymentHost As Single
#Region "Validity of the diary pointer"
    Private pDiaryValid As Boolean
    ''' <summary>
    ''' Set once ExpandDiary has checked or corrected the tag's pointer; while it is False, the next
    ''' expansion of a live tag repeats the check.
    ''' </summary>
    Property DiaryValid() As Boolean
        Get
            Return pDiaryValid
        End Get
        Set(ByVal value As Boolean)
            pDiaryValid = value
        End Set
    End Property
    ''' <summary>
    ''' Zero is written at DayLogPtrAddr and at the next address, the two bytes read elsewhere as
    ''' the pointer. Returns True if either write fails, and False otherwise.
    ''' </summary>
    Public Function ResetDiaryPointer() As Boolean
        If cComms.WriteData("Resetting the Diary Pointer", cIDBlock.DayLogPtrAddr, CUShort(0), eWriteOptions.Write_Only) Then
            Return True
        End If
        If cComms.WriteData("Resetting the Diary Pointer", cIDBlock.DayLogPtrAddr + 1, CUShort(0), eWriteOptions.Write_Only) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns True once the check ends, and False (the default) when a tag read fails. The pointer
    ''' is read only when fno is empty; otherwise B stays all zero, so data is 0. If the pointer
    ''' sits at DiaryOffset, the start of the area is read, and any byte other than &amp;HFF means
    ''' entries exist that the pointer does not cover. GetDiary is then run, and if the diary is not
    ''' already cached, its expansion rewrites the pointer while DiaryValid is False. A pointer
    ''' anywhere else is taken as valid.
    ''' </summary>
    Public Function DiaryPointerCheck(Optional ByVal fno As String = "") As Boolean
        'checks the Diary is the same as the pointer
        Dim B(1) As Byte
        Dim i As Integer
        Dim data As Integer

        If fno = "" Then

            If cComms.GetSectorBlockBinary("Retrieving daylog Pointer ", cIDBlock.DayLogPtrAddr, 2, 1, ClsComms.eMemLocation.Internal, B) Then
                MsgBox("Failed to get diary pointer from tag")
                Exit Function
            End If
        End If
        data = B(0) + (B(1) * &H100)
        If data = cIDBlock.DiaryOffset Then
            B = Nothing
            ReDim B(10)
            If cComms.GetSectorBlockBinary("Checking Diary pointer", cIDBlock.DiaryOffset, 10, 1, ClsComms.eMemLocation.External, B) Then
                MsgBox("Failed to check diary pointer")
                Exit Function
            End If
            For i = 0 To UBound(B)
                If B(i) <> &HFF Then
                    MsgBox("Diary pointer needs correcting, tag may have had a reset")
                    GetDiary(8192)
                    Exit For
                End If
            Next
        Else
            DiaryValid = True
        End If
        Return True
    End Function
#End Region
End Class
