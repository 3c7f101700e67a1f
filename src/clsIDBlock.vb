''' <summary>
''' Holds a tag's 128-byte ID block and decodes it into 37 numeric fields plus derived values.
''' GetIDBlock fills the raw bytes, either from a connected tag by retrying the GETID command or
''' from the start of a loaded binary file. It rejects firmware below 3.00 and then calls ExpandID,
''' while CreateIDBlock instead copies a named preset image and calls ExpandID. ExpandID is the one
''' decoding step: it fills pIDarray and the backing fields that the read-only properties return, so
''' those properties mean something only after one of these loads. MemConfigParameters must run
''' before UpdateMemoryConfiguration, which patches layout fields and flag bits into the raw bytes,
''' writes them to the tag and re-reads them through GetIDBlock.
''' </summary>
Public Class clsIDBlock
    ''' <summary>
    ''' Stored in MemoryDetails.MemoryType. UpdateMemoryConfiguration treats PreEraseRequired (value
    ''' 1) as true and sets bit 0x80 of byte 5, which ExpandID later reads back as eLazyErase.
    ''' </summary>
    Private Enum EraseMethod
        NoPreEraseRequired
        PreEraseRequired
    End Enum
    ''' <summary>
    ''' One memory layout in the table built by MemConfigParameters. Fields that an entry does not
    ''' assign stay 0, and UpdateMemoryConfiguration then clears the matching flag bits.
    ''' </summary>
    Private Structure MemoryDetails
        Dim Description As String
        Dim MemoryType As EraseMethod
        ''' <summary>
        ''' Written to bytes 18-19 and multiplied into the total byte count at bytes 64-67.
        ''' </summary>
        Dim BytesPerPage As Long
        ''' <summary>
        ''' Split into a high and a low 16-bit word for bytes 12-15.
        ''' </summary>
        Dim PagesPerChip As Long
        Dim SectorsPerChip As Long
        ''' <summary>
        ''' Written as a 4-byte value at byte 76.
        ''' </summary>
        Dim ChipSelectShift As Integer
        ''' <summary>
        ''' Written as a 4-byte value at byte 80.
        ''' </summary>
        Dim SectorSelectShift As Integer
        ''' <summary>
        ''' Nonzero sets bit 0x40 of byte 5, the eFastLogger bit of the hardware word; zero clears
        ''' it.
        ''' </summary>
        Dim TenOrThirtyHz As Integer
        ''' <summary>
        ''' Nonzero sets bit 0 of byte 4, the eG6 bit of the hardware word; zero clears it.
        ''' </summary>
        Dim G5Flag As Integer
        ''' <summary>
        ''' Nonzero sets bit 1 of byte 4, which ExpandID reads back as ePDST into IntegratedPopoff.
        ''' </summary>
        Dim PopOff_Enabled As Integer
        ''' <summary>
        ''' Values 1 to 5 become bits 0-2 of byte 5, that is bits 8-10 of the hardware word that
        ''' ExpandID maps to eTagType; 0 leaves them clear.
        ''' </summary>
        Dim Tag_Type As Integer
    End Structure

    ''' <summary>
    ''' Masks on the 16-bit hardware version word from bytes 4-5. ExpandID turns eLazyErase,
    ''' eFastLogger and ePDST into Booleans and uses eDigitalPressure to pick the pressure sensor
    ''' type. eG6 matters only on firmware 3.7 or older when the tag-type field is 0.
    ''' </summary>
    Enum eHardwareBits
        eLazyErase = 32768
        eFastLogger = 16384
        eDigitalPressure = 4
        ePDST = 2
        eG6 = 1
    End Enum
    ''' <summary>
    ''' Number of decoded values: 32 two-byte words from bytes 0-63, then 5 four-byte values from
    ''' bytes 64-83. This keeps pIDarray indices 0-36 in line with IDDescriptions.
    ''' </summary>
    Const ID_ELEMENTS = 37
    ''' <summary>
    ''' Size of the raw block that is read, written and dumped. Bytes 84-127 are not decoded but are
    ''' carried through unchanged.
    ''' </summary>
    Const ID_BYTES = 128
    Private pIDElements As Int16
    ''' <summary>
    ''' Raw block as read from the tag or file, in little-endian byte order; every decoded field
    ''' comes from here.
    ''' </summary>
    Private pIDData(ID_BYTES - 1) As Byte
    ''' <summary>
    ''' Decoded values by ID position, used by the indexer, show and CSV. After ExpandID, entries
    ''' 17-19 hold byte offsets rather than page counts.
    ''' </summary>
    Private pIDarray(ID_ELEMENTS - 1) As Int32
    Private pExtensionBytes As Int32
    Private pIDVersion As Int32
    Private pHardwareVersion As Int32
    Private pFirmwareVersion As Int32
    Private pFirmwareBuild As Int32
    Private pRamSize As Int32
    Private pPagesPerChipHigh As Int32
    Private pPagesPerChipLow As Int32
    Private pNoOfChips As Int32
    Private pBytesPerPage As Int32
    Private pSectorsPerChip As Int32
    Private pLazyEraseStateAddr As Int32
    Private pLazyEraseMapAddr As Int32
    Private pSpare1 As Int32
    Private pCalibrationEndPtrAddr As Int32
    Private pSpare2 As Int32
    Private pLifeNoteAddr As Int32
    Private pDeployNoteOffset As Int32
    Private pDiaryOffset As Int32
    Private pTimeSeriesOffset As Int32
    Private pMode2FlagsAddr As Int32
    Private pDayLogPtrAddr As Int32
    Private pA2DBuffAddr As Int32
    Private pRAMDeployNoteAddr As Int32
    Private pReleaseTimerTableAddr As Int32
    Private pSpare3 As Int32
    Private pSpareCompTable1 As Int32
    Private pSpareCompTable2 As Int32
    Private pPressureTableAddr As Int32
    Private pTemperatureTableAddr As Int32
    Private pTonPTableAddr As Int32
    Private pClockTableAddr As Int32
    Private pNoOfSensors As Int32
    Private pTotalTagBytes As Int32
    Private pTotalTagPages As Int32
    Private pTotalTagSectors As Int32
    Private pChipNoShifts As Int32
    Private pSectorShifts As Int32
    Private pLazyErase As Boolean
    Private pHighSpeedLogger As Boolean
    Private pFirmwareVersionNo As Single
    ''' <summary>
    ''' Combined from the high and low words in ExpandID.
    ''' </summary>
    Private pPagesPerChip As Int32
    ''' <summary>
    ''' Bytes needed for one bit per sector across all chips.
    ''' </summary>
    Private pLazyEraseMapSize As Int32
    ''' <summary>
    ''' Starts True, but ExpandID overwrites it from the ePDST bit on every load.
    ''' </summary>
    Private pIntegratedPopOff As Boolean = True

    Private Property memdata As MemoryDetails
    ''' <summary>
    ''' Decodes pIDData into pIDarray and the backing fields, then derives version, size and type
    ''' values. Word k of the first 32 comes from bytes 2k and 2k+1 (convert), and the last five are
    ''' 4-byte values (convert4). It must run after pIDData is filled. It also sets
    ''' cDiveLogs.DiveIndexSize, which the fast-log minimum then uses.
    ''' </summary>
    Private Sub ExpandID()
        pExtensionBytes = convert(0, 0)                         'Extension bytes
        pIDVersion = convert(2, 1)                              'ID Version
        pHardwareVersion = convert(4, 2)                        'Hardware Version
        pFirmwareVersion = convert(6, 3)                        'Firmware Version
        pFirmwareBuild = convert(8, 4)                          'Firmware Build
        pRamSize = convert(10, 5)                               '#of bytes of RAM Present
        pPagesPerChipHigh = convert(12, 6)                      'High Value # pages per chip
        pPagesPerChipLow = convert(14, 7)                       'Low value #pages per chip
        pNoOfChips = convert(16, 8)                             '#of Chips to make up the tag
        pBytesPerPage = convert(18, 9)                          '#bytes per page
        pSectorsPerChip = convert(20, 10)                       '# Sectors Per Chip
        pLazyEraseStateAddr = convert(22, 11)                   'Address of lazy eraser variable (G_ubLazyEraseState)
        pLazyEraseMapAddr = convert(24, 12)                     'Address of lazy eraser map (G_aubSectorMap)
        pSpare1 = convert(26, 13)                               'Spare 1
        pCalibrationEndPtrAddr = convert(28, 14)                'Address of the pointer to the end of the calibration run
        pSpare2 = convert(30, 15)                               'Spare2
        pLifeNoteAddr = convert(32, 16)                         'Address pointer for the Life Note information
        pDeployNoteOffset = convert(34, 17)                     'No of pages offset for the Deployment Note information
        pDiaryOffset = convert(36, 18)                          'No of pages offset for the Diary information
        pTimeSeriesOffset = convert(38, 19)                     'No of pages offset for the time series (Fast Log) information
        pMode2FlagsAddr = convert(40, 20)                       'Address pointer for the Mode2 flags
        pDayLogPtrAddr = convert(42, 21)                        'Address pointer for the Diary pointer
        pA2DBuffAddr = convert(44, 22)                          'Address for the A2D buffer
        pRAMDeployNoteAddr = convert(46, 23)                    'Address for the RAM deploy note buffer.
        pReleaseTimerTableAddr = convert(48, 24)                'Address of release time table
        pSpareCompTable1 = convert(50, 25)                      'Address of spare compensation table 1
        pSpareCompTable2 = convert(52, 26)                      'Address of spare compensation table 2
        pPressureTableAddr = convert(54, 27)                    'Address of pressure compensation table
        pTemperatureTableAddr = convert(56, 28)                 'Address of temperature compensation table
        pTonPTableAddr = convert(58, 29)                        'Address of temperature on pressure table
        pClockTableAddr = convert(60, 30)                       'Address of clock compensation table
        pNoOfSensors = convert(62, 31)                          'No of sensors
        ' From byte 64 on, the values are 32-bit, so indices 32-36 step by 4 bytes.
        pTotalTagBytes = convert4(64, 32)                       'Total bytes in tag
        pTotalTagPages = convert4(68, 33)                       'Total pages in tag
        pTotalTagSectors = convert4(72, 34)                     'total sectors in tag
        pChipNoShifts = convert4(76, 35)                        'Total # of shift s needed to get chip number from address
        pSectorShifts = convert4(80, 36)                        'Total # of shfts needed to get sector number
        ' The three offsets arrive in pages and are turned into bytes, and pIDarray is updated so
        ' the displays show the byte value. For example, 16 pages at 256 bytes per page become
        ' 4096.
        pDeployNoteOffset *= pBytesPerPage
        pIDarray(17) = pDeployNoteOffset
        pDiaryOffset *= pBytesPerPage
        pIDarray(18) = pDiaryOffset
        pTimeSeriesOffset *= pBytesPerPage
        pIDarray(19) = pTimeSeriesOffset

        ' Build counts hundredths of the version: version 3 with build 40 gives 3.40.
        pFirmwareVersionNo = pFirmwareVersion + (pFirmwareBuild / 100)
        ' Pages per chip are split across two words: high 3 and low 32768 give 3*65536+32768 =
        ' 229376.
        pPagesPerChip = pPagesPerChipLow + (pPagesPerChipHigh * 65536.0)
        ' One map bit per sector across all chips: 128 sectors on 1 chip give 16 bytes. The
        ' division is floating point and is rounded on assignment, so 17 sectors give 2.
        pLazyEraseMapSize = ((pSectorsPerChip * pNoOfChips) / 8)
        ' A nonzero And result converts to True.
        pLazyErase = pHardwareVersion And eHardwareBits.eLazyErase
        pHighSpeedLogger = pHardwareVersion And eHardwareBits.eFastLogger
        pIntegratedPopOff = pHardwareVersion And eHardwareBits.ePDST
        ' Reads the version through cIDBlock rather than this instance's own field. The index
        ' entry size set here feeds pMinFastLogSize below.
        If cIDBlock.FirmwareVersionNo >= 3.6F Then
            cDiveLogs.DiveIndexSize = 16
        Else
            cDiveLogs.DiveIndexSize = 11
        End If
        ' Example: 5 sensors with 16-byte index entries give (60/8)*4 + 2 + 16 = 48. The operands
        ' divide as floating point, and the result is rounded into Int32.
        pMinFastLogSize = ((cIDBlock.NoOfSensors * 12) / 8) * 4 + 2 + cDiveLogs.DiveIndexSize
        ' The space after the time series offset, less the minimum fast-log size; it can be
        ' negative if the offset lies near the end of the tag.
        pTimeSeriesMemorySize = pTotalTagBytes - pTimeSeriesOffset - pMinFastLogSize

        ' Bit 2 of the hardware word selects the digital I2C pressure sensor; otherwise the
        ' analogue type is used.
        If pHardwareVersion And eHardwareBits.eDigitalPressure Then
            pPressureSensortype = ePressureSensorType.eI2C_Digital
        Else
            pPressureSensortype = ePressureSensorType.eAnalogue
        End If
        Dim tt As Byte = 0
        ' Bits 8-10 of the hardware word form the tag-type field: 0x0302 gives 0x300/256 = 3,
        ' pDST. Values 6 and 7 match no case, so pTagType keeps its previous value.
        tt = (pHardwareVersion And &H700) / 256
        Select Case tt
            Case 0
                pTagType = eTagType.G5_Std
            Case 1
                pTagType = eTagType.G6Aplus
            Case 2
                pTagType = eTagType.G5_LL
            Case 3
                pTagType = eTagType.pDST
            Case 4
                pTagType = eTagType.G7
            Case 5
                pTagType = eTagType.G7_pDST
        End Select
        ' When the field is 0 on firmware 3.7 or older, hardware bit 0 (eG6) overrides the type to
        ' G6Aplus.
        If tt = 0 And FirmwareVersionNo <= 3.7F Then
            If pHardwareVersion And eHardwareBits.eG6 Then
                pTagType = eTagType.G6Aplus
            End If
        End If
    End Sub
    ''' <summary>
    ''' Form holding the ID listing; show sets it to either the existing form or a new one.
    ''' </summary>
    Public frmIDShow As frmGenList

    ''' <summary>
    ''' Shows the decoded values in a three-column list, or restores the existing ID form instead of
    ''' building a second one. It needs a connected tag or an opened binary file, the same two
    ''' sources GetIDBlock reads from.
    ''' </summary>
    Public Sub show()
        Dim headings(2) As String
        If cComms.TagConnected = False And cComms.SourceFileName = vbNullString Then
            MsgBox("Tag not connected or binary file not opened", MsgBoxStyle.Information)
        Else
            ' 'ID' is the same string stored in the new form's Tag below.
            If FormExists("ID") = True Then
                frmIDShow = FormReference("ID")
                frmIDShow.WindowState = FormWindowState.Normal
                Exit Sub
            Else
                frmIDShow = New frmGenList
                ' headings is reused: first as the column titles, then as the buffer for each row.
                headings(0) = "Description"
                headings(1) = "Value"
                headings(2) = "Hex Value"
                frmIDShow.headers(headings)
                ' One row per decoded value, in decimal and hex. Row 24 is labelled Pop Off Timer
                ' and shows ReleaseTimerTableAddr.
                For i As Int32 = 0 To IDElements - 1
                    headings(0) = IDDescriptions(i)
                    headings(1) = pIDarray(i).ToString
                    headings(2) = Hex(pIDarray(i))
                    frmIDShow.AddLine(headings)
                Next
                frmIDShow.Text = "ID Block Contents"
                frmIDShow.Tag = "ID"
                frmIDShow.SizeForm(380, 700)
                frmIDShow.Visible = True
                ' With a live tag the form goes to the right of frmSummary; from a file it goes to
                ' the left edge.
                If cComms.SourceFileName = vbNullString Then
                    frmIDShow.Left = frmSummary.Left + frmSummary.Width
                Else
                    frmIDShow.Left = 0
                End If
                frmIDShow.Top = 0
                frmIDShow.AutoFit()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Appends the ID block to an open CSV stream as description,value lines followed by two blank
    ''' lines. Engineering mode writes all 37 values; other modes write only indices 3 and 4, the
    ''' firmware version and build. Values come from pIDarray, so entries 17-19 appear as byte
    ''' offsets.
    ''' </summary>
    Public Sub CSV(ByRef fn As IO.StreamWriter)
        fn.WriteLine("The following data are the ID block contents")
        If G_HostMode = eHostVersion.EngineeringMode Then
            For i As Int32 = 0 To IDDescriptions.GetUpperBound(0)
                fn.WriteLine(IDDescriptions(i) & "," & pIDarray(i))
            Next
        Else
            fn.WriteLine("**** Tag Details ****")
            For i As Int32 = 3 To 4
                fn.WriteLine(IDDescriptions(i) & "," & pIDarray(i))
            Next
        End If
        fn.WriteLine()
        fn.WriteLine()
    End Sub
    ''' <summary>
    ''' Writes the raw bytes exactly as held in pIDData, in the same layout that GetIDBlock copies
    ''' from the start of G_abFileData.
    ''' </summary>
    Public Sub BinDump(ByVal f As IO.BinaryWriter)
        Try
            f.Write(pIDData)
        Catch ex As Exception
            Dim Msg As String = vbNullString
            If G_HostMode = eHostVersion.EngineeringMode Then
                Msg = "Problem writing the ID binary data to the file"
            Else
                Msg = "Problem writing binary data to file"
            End If
            Throw New clsG5HostEx(Msg)
        End Try
    End Sub
    ''' <summary>
    ''' Loads pIDData and decodes it, returning True on failure and False on success. With no source
    ''' file it reads from the tag, making up to COMMS_TRIES_LIMIT attempts; otherwise it copies
    ''' from the loaded file data.
    ''' </summary>
    Public Function GetIDBlock() As Boolean
        If cComms.SourceFileName = vbNullString Then
            cComms.G_Tries = 0
            While True
                ' The attempt number shown is G_Tries + 1, so the first try reads 'Attempt 1'.
                frmMDIMain.MDIStatus.Text = "Reading ID Block information from Tag. ( Attempt " & cComms.G_Tries + 1 & " of " & ClsComms.COMMS_TRIES_LIMIT & " )"
                If cComms.SendcmdBinary(ClsComms.eTagCommands.GETID, 0, ID_BYTES, ClsComms.eMemLocation.Internal, ClsComms.CommsType.RetrievingData) = ClsComms.CommsResponse.CommsOK Then
                    Exit While
                End If
                cComms.G_Tries += 1
                ' After the last allowed failure it reports a general error, marks the tag
                ' disconnected and gives up.
                If cComms.G_Tries >= ClsComms.COMMS_TRIES_LIMIT Then
                    cComms.GeneralError("Some problem encountered when reading the tag's ID block")
                    cComms.TagConnected = False
                    Return (True)
                End If
                ' Between attempts the link is recalibrated at 115200 baud and the error state is
                ' cleared before the next try.
                cComms.Comms_Recal(G_BaudRates.br115200)
                cComms.GeneralError(vbNullString)
                cComms.TagConnected = False
            End While
            ' The buffer filled by the successful GETID command becomes the raw block.
            pIDData = G_binarybuffer
        Else
            ' ConstrainedCopy throws if G_abFileData holds fewer than 128 bytes, and leaves
            ' pIDData unchanged in that case.
            Array.ConstrainedCopy(G_abFileData, 0, pIDData, 0, ID_BYTES)
        End If
        ' Version and build are decoded early, straight from bytes 6-9, so an incompatible tag is
        ' rejected before ExpandID runs.
        pFirmwareVersion = pIDData(6) + (pIDData(7) * 256)
        pFirmwareBuild = pIDData(8) + (pIDData(9) * 256)
        pFirmwareVersionNo = pFirmwareVersion + (pFirmwareBuild / 100)
        ' Below 3.00 the function returns True with pIDData replaced but the decoded fields not
        ' refreshed.
        If pFirmwareVersionNo < 3 Then
            MsgBox("Tag version (V" & pFirmwareVersionNo & ") is not compatible with this host, must be V3.00 or above")
            Return (True)
        End If
        ExpandID()
        frmMDIMain.MDIStatus.Text = vbNullString
        Return (False)
    End Function

    ''' <summary>
    ''' Reads a little-endian 16-bit word from bytes dataindex and dataindex+1, stores it at
    ''' pIDarray(valueindex) and returns it. Bytes 0x34, 0x12 give 0x1234 = 4660. Results run from 0
    ''' to 65535 and are never negative.
    ''' </summary>
    Private Function convert(ByVal dataindex As Integer, ByVal valueindex As Integer) As Int32
        pIDarray(valueindex) = CInt(pIDData(dataindex)) + (CInt(pIDData(dataindex + 1)) * 256)
        Return (pIDarray(valueindex))
    End Function

    ''' <summary>
    ''' Works like convert but over four bytes, lowest first: 0x00, 0x80, 0x03, 0x00 give 0x038000 =
    ''' 229376.
    ''' </summary>
    Private Function convert4(ByVal dataindex As Integer, ByVal valueindex As Integer) As Int32
        pIDarray(valueindex) = CInt(pIDData(dataindex)) + (CInt(pIDData(dataindex + 1)) * 256) + (CInt(pIDData(dataindex + 2)) * 65536) + (CInt(pIDData(dataindex + 3)) * 16777216)
        Return (pIDarray(valueindex))
    End Function

    ''' <summary>
    ''' Indexer over pIDarray; x must be 0-36, or the array access throws.
    ''' </summary>
    Default Public ReadOnly Property IDElement(ByVal x As Integer) As Int32
        Get
            Return pIDarray(x)
        End Get
    End Property

    Public ReadOnly Property ExtensionBytes() As Int32
        Get
            Return (pExtensionBytes)
        End Get
    End Property

    Public ReadOnly Property IDVersion() As Int32
        Get
            Return (pIDVersion)
        End Get
    End Property

    ''' <summary>
    ''' Bit 0, the default, returns the whole word. Bits 1-15 return 1 or 0 for that single bit; for
    ''' example, Bit 15 tests 0x8000. Any other value, including a negative one, matches no case and
    ''' returns 0. Bit 0 itself cannot be tested here; HardwareVersionBit(1) does that.
    ''' </summary>
    Public ReadOnly Property HardwareVersion(Optional ByVal Bit As Int32 = 0) As Int32
        Get
            Select Case Bit
                Case 0
                    Return (pHardwareVersion)
                Case 1
                    Return (IIf((pHardwareVersion And &H2), 1, 0))
                Case 2
                    Return (IIf((pHardwareVersion And &H4), 1, 0))
                Case 3
                    Return (IIf((pHardwareVersion And &H8), 1, 0))
                Case 4
                    Return (IIf((pHardwareVersion And &H10), 1, 0))
                Case 5
                    Return (IIf((pHardwareVersion And &H20), 1, 0))
                Case 6
                    Return (IIf((pHardwareVersion And &H40), 1, 0))
                Case 7
                    Return (IIf((pHardwareVersion And &H80), 1, 0))
                Case 8
                    Return (IIf((pHardwareVersion And &H100), 1, 0))
                Case 9
                    Return (IIf((pHardwareVersion And &H200), 1, 0))
                Case 10
                    Return (IIf((pHardwareVersion And &H400), 1, 0))
                Case 11
                    Return (IIf((pHardwareVersion And &H800), 1, 0))
                Case 12
                    Return (IIf((pHardwareVersion And &H1000), 1, 0))
                Case 13
                    Return (IIf((pHardwareVersion And &H2000), 1, 0))
                Case 14
                    Return (IIf((pHardwareVersion And &H4000), 1, 0))
                Case 15
                    Return (IIf((pHardwareVersion And &H8000), 1, 0))
            End Select
        End Get
    End Property

    Public ReadOnly Property FirmwareVersion() As Int32
        Get
            Return (pFirmwareVersion)
        End Get
    End Property

    Public ReadOnly Property FirmwareBuild() As Int32
        Get
            Return (pFirmwareBuild)
        End Get
    End Property

    Public ReadOnly Property RamSize() As Int32
        Get
            Return (pRamSize)
        End Get
    End Property

    Public ReadOnly Property PagesPerChipHigh() As Int32
        Get
            Return (pPagesPerChipHigh)
        End Get
    End Property

    Public ReadOnly Property PagesPerChipLow() As Int32
        Get
            Return (pPagesPerChipLow)
        End Get
    End Property

    Public ReadOnly Property NoOfChips() As Int32
        Get
            Return (pNoOfChips)
        End Get
    End Property

    Public ReadOnly Property BytesPerPage() As Int32
        Get
            Return (pBytesPerPage)
        End Get
    End Property

    ''' <summary>
    ''' Derived on each call from the 4-byte totals: 32768 pages over 128 sectors give 256. The
    ''' division is floating point and is rounded into Int32. With zero sectors the quotient is not
    ''' finite, and the conversion throws an OverflowException.
    ''' </summary>
    Public ReadOnly Property PagesPerSector() As Int32
        Get
            Return (pTotalTagPages / pTotalTagSectors)
        End Get
    End Property

    Public ReadOnly Property SectorsPerChip() As Int32
        Get
            Return (pSectorsPerChip)
        End Get
    End Property

    Public ReadOnly Property LazyEraseStateAddr() As Int32
        Get
            Return (pLazyEraseStateAddr)
        End Get
    End Property

    Public ReadOnly Property LazyEraseMapAddr() As Int32
        Get
            Return (pLazyEraseMapAddr)
        End Get
    End Property

    Public ReadOnly Property LazyEraseMapSize() As Int32
        Get
            Return (pLazyEraseMapSize)
        End Get
    End Property

    Public ReadOnly Property Spare1() As Int32
        Get
            Return (pSpare1)
        End Get
    End Property

    Public ReadOnly Property CalibrationEndPtrAddr() As Int32
        Get
            Return (pCalibrationEndPtrAddr)
        End Get
    End Property

    Public ReadOnly Property Spare2() As Int32
        Get
            Return (pSpare2)
        End Get
    End Property

    Public ReadOnly Property LifeNoteAddr() As Int32
        Get
            Return (pLifeNoteAddr)
        End Get
    End Property

    ''' <summary>
    ''' In bytes, because ExpandID has already multiplied the page count by BytesPerPage; the same
    ''' holds for DiaryOffset and TimeSeriesOffset.
    ''' </summary>
    Public ReadOnly Property DeployNoteOffset() As Int32
        Get
            Return (pDeployNoteOffset)
        End Get
    End Property

    Public ReadOnly Property DiaryOffset() As Int32
        Get
            Return (pDiaryOffset)
        End Get
    End Property

    Public ReadOnly Property TimeSeriesOffset() As Int32
        Get
            Return (pTimeSeriesOffset)
        End Get
    End Property

    Public ReadOnly Property Mode2FlagsAddr() As Int32
        Get
            Return (pMode2FlagsAddr)
        End Get
    End Property

    Public ReadOnly Property DayLogPtrAddr() As Int32
        Get
            Return (pDayLogPtrAddr)
        End Get
    End Property

    Public ReadOnly Property A2DBuffAddr() As Int32
        Get
            Return (pA2DBuffAddr)
        End Get
    End Property

    Public ReadOnly Property RAMDeployNoteAddr() As Int32
        Get
            Return (pRAMDeployNoteAddr)
        End Get
    End Property

    Public ReadOnly Property Spare3() As Int32
        Get
            Return (pSpare3)
        End Get
    End Property

    Public ReadOnly Property SpareCompTable1() As Int32
        Get
            Return (pSpareCompTable1)
        End Get
    End Property

    Public ReadOnly Property SpareCompTable2() As Int32
        Get
            Return (pSpareCompTable2)
        End Get
    End Property

    Public ReadOnly Property PressureTableAddr() As Int32
        Get
            Return (pPressureTableAddr)
        End Get
    End Property

    Public ReadOnly Property TemperatureTableAddr() As Int32
        Get
            Return (pTemperatureTableAddr)
        End Get
    End Property

    Public ReadOnly Property TonPTableAddr() As Int32
        Get
            Return (pTonPTableAddr)
        End Get
    End Property

    Public ReadOnly Property ClockTableAddr() As Int32
        Get
            Return (pClockTableAddr)
        End Get
    End Property

    Public ReadOnly Property NoOfSensors() As Int32
        Get
            Return (pNoOfSensors)
        End Get
    End Property

    Public ReadOnly Property TotalTagBytes() As Int32
        Get
            Return (pTotalTagBytes)
        End Get
    End Property

    Public ReadOnly Property TotalTagPages() As Int32
        Get
            Return (pTotalTagPages)
        End Get
    End Property

    Public ReadOnly Property TotalTagSectors() As Int32
        Get
            Return (pTotalTagSectors)
        End Get
    End Property

    ''' <summary>
    ''' Set in ExpandID as TotalTagBytes minus TimeSeriesOffset minus MinFastLogSize.
    ''' </summary>
    Public ReadOnly Property TimeSeriesMemorySize() As Int32
        Get
            Return (pTimeSeriesMemorySize)
        End Get
    End Property

    ''' <summary>
    ''' Set in ExpandID from NoOfSensors and DiveIndexSize.
    ''' </summary>
    Public ReadOnly Property MinFastLogSize() As Int32
        Get
            Return (pMinFastLogSize)
        End Get
    End Property

    Public ReadOnly Property ReleaseTimerTableAddr() As Int32
        Get
            Return (pReleaseTimerTableAddr)
        End Get
    End Property

    Public ReadOnly Property PagesPerChip() As Int32
        Get
            Return (pPagesPerChip)
        End Get
    End Property

    ''' <summary>
    ''' Version plus build/100, for example 3.40; GetIDBlock checks this value against 3.
    ''' </summary>
    Public ReadOnly Property FirmwareVersionNo() As Single
        Get
            Return (pFirmwareVersionNo)
        End Get
    End Property

    Public ReadOnly Property HighSpeedLogger() As Boolean
        Get
            Return (pHighSpeedLogger)
        End Get
    End Property

    Public ReadOnly Property LazyErase() As Boolean
        Get
            Return (pLazyErase)
        End Get
    End Property

    ''' <summary>
    ''' Same constant as IDBYTES.
    ''' </summary>
    Public ReadOnly Property Size() As Integer
        Get
            Return (ID_BYTES)
        End Get
    End Property

    Public ReadOnly Property IDElements() As Integer
        Get
            Return (ID_ELEMENTS)
        End Get
    End Property

    Public ReadOnly Property IDBYTES() As Integer
        Get
            Return (ID_BYTES)
        End Get
    End Property

    Public ReadOnly Property PressureSensorType() As ePressureSensorType
        Get
            Return (pPressureSensortype)
        End Get
    End Property
    Public ReadOnly Property TagType() As eTagType
        Get
            Return (pTagType)
        End Get
    End Property
    ''' <summary>
    ''' True only when the ePDST bit of the hardware word was set at the last ExpandID.
    ''' </summary>
    Public ReadOnly Property IntegratedPopoff() As Boolean
        Get
            Return (pIntegratedPopOff)
        End Get
    End Property

    ''' <summary>
    ''' Row labels for show and CSV, indexed exactly like pIDarray, so they must stay at 37 entries
    ''' in this order. Entry 24 is labelled as the pop-off timer, while ExpandID stores
    ''' ReleaseTimerTableAddr there.
    ''' </summary>
    Dim IDDescriptions() As String = {"Extension Byte", "ID Version", "Hardware Version", "Firmware Version No", "Firmware Build Level", "Ram Size", "Pages Per Chip (High)", "Pages Per Chip (Low)", "No Of Chips", "Bytes Per Page", "Sectors Per Chip", "Address of G_ubLazyEraseState", "Address of G_aubSectorMap", "Spare 1", "Address of the end of calibartion run pointer", "Spare 2", "Lifetime Notebook Address", "Deployment Notebook Address", "Diary Address", "Time Series Address", "Address of the 'mode2' flags", "Address of Diary Pointer", "Address of ADC Buffer", "Address of RAM copy of deployment notebook", "Pop Off Timer", "Address of Spare compensation table 1", "Address of Spare compensation table 2", "Address of Pressure Compensation table", "Address of Temperature Compensation Table", "Address of Temperature on Pressure Table", "Address of Clock Compensation Table", "No Of Sensors", "Total Bytes in Tag", "Total Pages in Tag", "Total Sectors in Tag", "Shifts to get Chip Number", "Shifts to get Sector Number"}

    ''' <summary>
    ''' Preset raw images that CreateIDBlock selects by name. Each is copied from byte 0 of pIDData
    ''' and must be no longer than ID_BYTES, or the copy throws. Bytes that a shorter preset does
    ''' not cover stay zero, because CreateIDBlock clears the block first.
    ''' </summary>
    Dim G5_1MB() As Byte = {&H0, &H0, &H2, &H0, &H1, &H0, &H3, &H0, &H28, &H0, &H0, &H8, &H0, &H0, &H0, &H10, &H1, &H0, &H0, &H1, &H10, _
                            &H0, &HB8, &H6, &H78, &H6, &H0, &H0, &H78, &H4, &H0, &H0, &H80, &H10, &H0, &H1, &H0, &H0, &H1, &H1, &H2E, &H4, _
                            &H5C, &H4, &H5E, &H4, &H54, &H5, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H54, &H0, &H34, &H0, &H14, &H0, &H11, &H8, _
                            &H0, &H0, &H0, &H10, &H0, &H0, &H10, &H0, &H0, &H10, &H0, &H0, &H0, &H14, &H0, &H0, &H0, &H10, &H0, &H0, &H0}

    Dim G5_2MB() As Byte = {&H0, &H0, &H2, &H0, &H1, &H0, &H3, &H0, &H28, &H0, &H0, &H8, &H0, &H0, &H0, &H20, &H1, &H0, &H0, &H1, &H20, _
                            &H0, &HB8, &H6, &H78, &H6, &H0, &H0, &H78, &H4, &H0, &H0, &H80, &H10, &H0, &H1, &H0, &H0, &H1, &H1, &H2E, &H4, _
                            &H5C, &H4, &H5E, &H4, &H54, &H5, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H54, &H0, &H34, &H0, &H14, &H0, &H11, &H8, _
                            &H0, &H0, &H0, &H20, &H0, &H0, &H20, &H0, &H0, &H20, &H0, &H0, &H0, &H15, &H0, &H0, &H0, &H10, &H0, &H0, &H0}

    Dim G5_8MB() As Byte = {&H0, &H0, &H2, &H0, &H0, &HC2, &H3, &H0, &H5A, &H0, &H0, &H8, &H0, &H0, &H0, &H80, &H1, &H0, &H0, &H1, &H80, _
                            &H0, &H88, &H8, &H88, &H6, &H0, &H0, &H8A, &H4, &H0, &H0, &H80, &H10, &H0, &H1, &H0, &H0, &H1, &H1, &H2E, &H4, _
                            &H7E, &H4, &H3A, &H4, &H66, &H5, &H0, &HB6, &H0, &H0, &H0, &H0, &H0, &H54, &H0, &H34, &H0, &H14, &H0, &H11, &H8, _
                            &H0, &H0, &H0, &H80, &H0, &H0, &H80, &H0, &H0, &H80, &H0, &H0, &H0, &H1B, &H0, &H0, &H0, &H10, &H0, &H0, &H0, _
                            &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}

    Dim G5_24MB() As Byte = {&H0, &H0, &H2, &H0, &H0, &HC2, &H3, &H0, &H5A, &H0, &H0, &H8, &H1, &H0, &H0, &H80, &H1, &H0, &H0, &H1, &H80, _
                             &H1, &H88, &H8, &H88, &H6, &H0, &H0, &H8A, &H4, &H0, &H0, &H80, &H10, &H0, &H1, &H0, &H0, &H1, &H1, &H2E, &H4, _
                             &H7E, &H4, &H3A, &H4, &H66, &H5, &H0, &HB6, &H0, &H0, &H0, &H0, &H0, &H54, &H0, &H34, &H0, &H14, &H0, &H11, &H8, _
                             &H0, &H0, &H0, &H80, &H1, &H0, &H80, &H1, &H0, &H80, &H1, &H0, &H0, &H1B, &H0, &H0, &H0, &H10, &H0, &H0, &H0, _
                             &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}

    Dim G5_40MB() As Byte = {&H0, &H0, &H2, &H0, &H1, &HC0, &H3, &H0, &H2A, &H0, &H0, &H8, &H0, &H0, &H0, &H80, &H5, &H0, &H0, &H1, &H80, _
                             &H0, &HEC, &H6, &H8C, &H6, &H0, &H0, &H8C, &H4, &H0, &H0, &H80, &H10, &H0, &H1, &H0, &H0, &H1, &H1, &H2E, &H4, _
                             &H70, &H4, &H72, &H4, &H68, &H5, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H54, &H0, &H34, &H0, &H14, &H0, &H11, &H8, _
                             &H0, &H0, &H0, &H80, &H2, &H0, &H80, &H2, &H0, &H80, &H2, &H0, &H0, &H17, &H0, &H0, &H0, &H10, &H0, &H0, &H0}

    Dim G6A_16MB() As Byte = {&H0, &H0, &H2, &H0, &H1, &HC0, &H3, &H0, &H2A, &H0, &H0, &H8, &H0, &H0, &H0, &H80, &H2, &H0, &H0, &H1, &H80, _
                              &H0, &HEC, &H6, &H8C, &H6, &H0, &H0, &H8C, &H4, &H0, &H0, &H80, &H10, &H0, &H1, &H0, &H0, &H1, &H1, &H2E, &H4, _
                              &H70, &H4, &H72, &H4, &H68, &H5, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H54, &H0, &H34, &H0, &H14, &H0, &H11, &H8, _
                              &H0, &H0, &H0, &H0, &H1, &H0, &H0, &H1, &H0, &H0, &H1, &H0, &H0, &H17, &H0, &H0, &H0, &H10, &H0, &H0, &H0}

    Dim G6A_40MB() As Byte = {&H0, &H0, &H2, &H0, &H1, &HC0, &H3, &H0, &H2A, &H0, &H0, &H8, &H0, &H0, &H0, &H80, &H5, &H0, &H0, &H1, &H80, _
                              &H0, &HEC, &H6, &H8C, &H6, &H0, &H0, &H8C, &H4, &H0, &H0, &H80, &H10, &H0, &H1, &H0, &H0, &H1, &H1, &H2E, &H4, _
                              &H70, &H4, &H72, &H4, &H68, &H5, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H54, &H0, &H34, &H0, &H14, &H0, &H11, &H8, _
                              &H0, &H0, &H0, &H80, &H2, &H0, &H80, &H2, &H0, &H80, &H2, &H0, &H0, &H17, &H0, &H0, &H0, &H10, &H0, &H0, &H0}

    Dim G6Aplus_56MB() As Byte = {&H0, &H0, &H2, &H0, &H1, &HC0, &H3, &H0, &H3C, &H0, &H0, &H8, &H0, &H0, &H0, &H80, &H3, &H0, &H0, &H1, &H80, _
                                  &H0, &H1, &H7, &H91, &H6, &H0, &H0, &H8C, &H4, &H0, &H0, &H80, &H10, &H0, &H1, &H0, &H0, &H1, &H1, &H2E, &H4, _
                                  &H70, &H4, &H72, &H4, &H68, &H5, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H54, &H0, &H34, &H0, &H14, &H0, &H11, &H8, _
                                  &H0, &H0, &H0, &H80, &H3, &H0, &H80, &H3, &H0, &H80, &H3, &H0, &H0, &H17, &H0, &H0, &H0, &H10, &H0, &H0, &H0}

    Dim G6Aplus_24MB() As Byte = {&H0, &H0, &H2, &H0, &H1, &HC0, &H3, &H0, &H3C, &H0, &H0, &H8, &H0, &H0, &H0, &H80, &H3, &H0, &H0, &H1, &H80, _
                                  &H0, &H1, &H7, &H91, &H6, &H0, &H0, &H8C, &H4, &H0, &H0, &H80, &H10, &H0, &H1, &H0, &H0, &H1, &H1, &H2E, &H4, _
                                  &H70, &H4, &H72, &H4, &H68, &H5, &H0, &H0, &H0, &H0, &H0, &H0, &H0, &H54, &H0, &H34, &H0, &H14, &H0, &H11, &H8, _
                                  &H0, &H0, &H0, &H80, &H1, &H0, &H80, &H1, &H0, &H80, &H1, &H0, &H0, &H17, &H0, &H0, &H0, &H10, &H0, &H0, &H0}

    Dim PDST_64MB() As Byte = {&H0, &H0, &H2, &H0, &H2, &HC3, &H3, &H0, &H50, &H0, &H0, &H8, &H4, &H0, &H0, &H0, &H1, &H0, &H0, &H1, &H0, _
                               &H4, &H8C, &H8, &H8C, &H6, &H0, &H0, &H8E, &H4, &H0, &H0, &H80, &H10, &H0, &H1, &H0, &H0, &H1, &H1, &H2E, &H4, _
                               &H72, &H4, &H74, &H4, &H6A, &H5, &H0, &HB6, &H0, &H0, &H0, &H0, &H0, &H54, &H0, &H34, &H0, &H14, &H0, &H11, &H8, _
                               &H0, &H0, &H0, &H0, &H4, &H0, &H0, &H4, &H0, &H0, &H4, &H0, &H0, &H1B, &H0, &H0, &H0, &H10, &H0, &H0, &H0, _
                               &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}

    Dim G7_128MB() As Byte = {&H0, &H0, &H2, &H0, &H0, &HC4, &H3, &H0, &H50, &H0, &H0, &H8, &H8, &H0, &H0, &H0, &H1, &H0, &H0, &H1, &H0, _
                              &H8, &H8C, &H8, &H8C, &H6, &H0, &H0, &H8E, &H4, &H0, &H0, &H80, &H10, &H0, &H1, &H0, &H0, &H1, &H1, &H2E, &H4, _
                              &H72, &H4, &H74, &H4, &H6A, &H5, &H0, &HB6, &H0, &H0, &H0, &H0, &H0, &H54, &H0, &H34, &H0, &H14, &H0, &H11, &H8, _
                              &H0, &H0, &H0, &H0, &H8, &H0, &H0, &H8, &H0, &H0, &H8, &H0, &H0, &H1B, &H0, &H0, &H0, &H10, &H0, &H0, &H0, _
                              &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}

    Dim G7_PDST_56MB() As Byte = {&H0, &H0, &H2, &H0, &H2, &HC5, &H3, &H0, &H50, &H0, &H0, &H8, &H3, &H0, &H0, &H80, &H1, &H0, &H0, &H1, &H80, _
                                  &H3, &H8C, &H8, &H8C, &H6, &H0, &H0, &H8E, &H4, &H0, &H0, &H80, &H10, &H0, &H1, &H0, &H0, &H1, &H1, &H2E, &H4, _
                                  &H72, &H4, &H74, &H4, &H6A, &H5, &H0, &HB6, &H0, &H0, &H0, &H0, &H0, &H54, &H0, &H34, &H0, &H14, &H0, &H11, &H8, _
                                  &H0, &H0, &H0, &H80, &H3, &H0, &H80, &H3, &H0, &H80, &H3, &H0, &H0, &H1B, &H0, &H0, &H0, &H10, &H0, &H0, &H0, _
                                  &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}
    ''' <summary>
    ''' Layout table filled by MemConfigParameters; entries 1-10 are used, and entry 0 is never
    ''' assigned.
    ''' </summary>
    Dim pMemory(10) As MemoryDetails
    Private pTimeSeriesMemorySize As Int32
    Private pMinFastLogSize As Int32
    ''' <summary>
    ''' Both this and pTagType are set by ExpandID from the hardware word.
    ''' </summary>
    Private pPressureSensortype As ePressureSensorType
    Private pTagType As eTagType
    ''' <summary>
    ''' Builds a block from a preset instead of reading a tag. It clears pIDData, copies the preset
    ''' whose name matches TagType exactly, then decodes with ExpandID. An unmatched name leaves the
    ''' block all zero before decoding. The function has no Return, so it returns False.
    ''' </summary>
    Public Function CreateIDBlock(ByVal TagType As String) As Boolean
        For i As Int32 = 0 To UBound(pIDData)
            pIDData(i) = 0
        Next
        Array.Clear(pIDData, 0, pIDData.Length)
        Select Case TagType
            Case "G5-1MB" : Array.ConstrainedCopy(G5_1MB, 0, pIDData, 0, G5_1MB.Length)
            Case "G5-2MB" : Array.ConstrainedCopy(G5_2MB, 0, pIDData, 0, G5_2MB.Length)
            Case "G5-8MB" : Array.ConstrainedCopy(G5_8MB, 0, pIDData, 0, G5_8MB.Length)
            Case "G5-24MB" : Array.ConstrainedCopy(G5_24MB, 0, pIDData, 0, G5_24MB.Length)
            Case "G5-40MB" : Array.ConstrainedCopy(G5_40MB, 0, pIDData, 0, G5_40MB.Length)
            Case "G6A-16MB" : Array.ConstrainedCopy(G6A_16MB, 0, pIDData, 0, G6A_16MB.Length)
            Case "G6A-40MB" : Array.ConstrainedCopy(G6A_40MB, 0, pIDData, 0, G6A_40MB.Length)
            Case "G6A+-24MB" : Array.ConstrainedCopy(G6Aplus_24MB, 0, pIDData, 0, G6Aplus_24MB.Length)
            Case "G6A+-56MB" : Array.ConstrainedCopy(G6Aplus_56MB, 0, pIDData, 0, G6Aplus_56MB.Length)
            Case "PDST-64MB" : Array.ConstrainedCopy(PDST_64MB, 0, pIDData, 0, PDST_64MB.Length)
            ' Array.Copy has the same effect here as ConstrainedCopy above: a copy from index 0
            ' for the preset's length.
            Case "G7-128MB" : Array.Copy(G7_128MB, pIDData, G7_128MB.Length)
            Case "G7 PDST 56MB" : Array.Copy(G7_PDST_56MB, pIDData, G7_PDST_56MB.Length)
        End Select
        ExpandID()
    End Function
    ''' <summary>
    ''' Fills pMemory(1) to pMemory(10) with layout settings for UpdateMemoryConfiguration; calling
    ''' it again overwrites the table. A nonzero MemSize sets PagesPerChip to MemSize*4096 for
    ''' entries 6-10, so 56 gives 229376 pages and 896 sectors. Zero keeps each entry's default, and
    ''' entries 1-5 ignore it. It has no Return, so it returns False.
    ''' </summary>
    Public Function MemConfigParameters(Optional ByVal MemSize As Int32 = 0) As Boolean
        Dim Bytes As Long
        With pMemory(1)
            .Description = "M45PE16 as 1 Mbyte "
            .MemoryType = EraseMethod.NoPreEraseRequired
            .BytesPerPage = 256
            .PagesPerChip = 4352
            .SectorsPerChip = 17
            Bytes = .BytesPerPage * .PagesPerChip
            ' Shift counts are log2 of byte counts, rounded when assigned to Integer. 256*4352 =
            ' 1114112 bytes gives 20.09, stored as 20, and 1114112/17 = 65536 gives a sector shift
            ' of 16.
            .ChipSelectShift = Math.Log(Bytes) / Math.Log(2)
            Bytes /= .SectorsPerChip
            .SectorSelectShift = Math.Log(Bytes) / Math.Log(2)

        End With
        With pMemory(2)
            .Description = "M45PE16 - 2 Mbyte"
            .MemoryType = EraseMethod.NoPreEraseRequired
            .BytesPerPage = 256
            .PagesPerChip = 8192
            .SectorsPerChip = 32
            ' 2097152 bytes give 21, and 32 sectors of 65536 bytes give 16.
            Bytes = .BytesPerPage * .PagesPerChip
            .ChipSelectShift = Math.Log(Bytes) / Math.Log(2)
            Bytes /= .SectorsPerChip
            .SectorSelectShift = Math.Log(Bytes) / Math.Log(2)
        End With

        With pMemory(3)
            .Description = "M25P64 - 8 Mbyte"
            .MemoryType = EraseMethod.PreEraseRequired
            .BytesPerPage = 256
            .PagesPerChip = 32768
            .SectorsPerChip = 128
            ' 8388608 bytes give 23, and 128 sectors of 65536 bytes give 16.
            Bytes = .BytesPerPage * .PagesPerChip
            .ChipSelectShift = Math.Log(Bytes) / Math.Log(2)
            Bytes /= .SectorsPerChip
            .SectorSelectShift = Math.Log(Bytes) / Math.Log(2)
        End With

        With pMemory(4)
            .Description = "M25P128 - 16 Mbyte"
            .MemoryType = EraseMethod.PreEraseRequired
            .BytesPerPage = 256
            .PagesPerChip = 65536
            .SectorsPerChip = 64
            ' 16777216 bytes give 24, and 64 sectors of 262144 bytes give 18.
            Bytes = .BytesPerPage * .PagesPerChip
            .ChipSelectShift = Math.Log(Bytes) / Math.Log(2)
            Bytes /= .SectorsPerChip
            .SectorSelectShift = Math.Log(Bytes) / Math.Log(2)
        End With

        With pMemory(5)
            .Description = "64 Mbyte"
            .MemoryType = EraseMethod.PreEraseRequired
            .BytesPerPage = 256
            .PagesPerChip = 262144
            .SectorsPerChip = 1024
            ' From this entry on, the shifts are fixed values rather than computed.
            .ChipSelectShift = 27
            .SectorSelectShift = 16
        End With
        With pMemory(6)
            .Description = "G6A+"
            .MemoryType = EraseMethod.PreEraseRequired
            .BytesPerPage = 256
            If MemSize = 0 Then
                .PagesPerChip = 229376
            Else
                .PagesPerChip = MemSize * 4096
            End If
            ' Sectors are PagesPerChip divided by BytesPerPage here and by 256 in later entries;
            ' the two agree because BytesPerPage is 256.
            .SectorsPerChip = .PagesPerChip / .BytesPerPage
            .ChipSelectShift = 27
            .SectorSelectShift = 16
            ' Entries 1-5 and 7 never assign PopOff_Enabled, so it stays 0 for them.
            .PopOff_Enabled = 0
            .G5Flag = 1
            .TenOrThirtyHz = 1
            .Tag_Type = 1
        End With
        With pMemory(7)
            .Description = "New G5LL"
            .MemoryType = EraseMethod.PreEraseRequired
            .BytesPerPage = 256
            If MemSize = 0 Then
                .PagesPerChip = 229376
            Else
                .PagesPerChip = MemSize * 4096
            End If
            .SectorsPerChip = .PagesPerChip / 256
            .ChipSelectShift = 27
            .SectorSelectShift = 16
            .G5Flag = 0
            .TenOrThirtyHz = 1
            .Tag_Type = 2
        End With
        With pMemory(8)
            .Description = "pDST"
            .MemoryType = EraseMethod.PreEraseRequired
            .BytesPerPage = 256
            If MemSize = 0 Then
                .PagesPerChip = 262144
            Else
                .PagesPerChip = MemSize * 4096
            End If
            .SectorsPerChip = .PagesPerChip / 256
            .ChipSelectShift = 27
            .SectorSelectShift = 16
            .TenOrThirtyHz = 1
            .G5Flag = 0
            .PopOff_Enabled = 1
            .Tag_Type = 3
        End With
        With pMemory(9)
            .Description = "G7"
            .MemoryType = EraseMethod.PreEraseRequired
            .BytesPerPage = 256
            If MemSize = 0 Then
                .PagesPerChip = 524288
            Else
                .PagesPerChip = MemSize * 4096
            End If
            .SectorsPerChip = .PagesPerChip / 256
            .ChipSelectShift = 27
            .SectorSelectShift = 16
            .TenOrThirtyHz = 1
            .G5Flag = 0
            .PopOff_Enabled = 0
            .Tag_Type = 4
        End With
        ' Entry 10 starts as a structure copy of entry 9, and then every one of its fields is
        ' reassigned.
        pMemory(10) = pMemory(9)
        With pMemory(10)
            .Description = "G7 pDST"
            .MemoryType = EraseMethod.PreEraseRequired
            .BytesPerPage = 256
            If MemSize = 0 Then
                .PagesPerChip = 229376
            Else
                .PagesPerChip = MemSize * 4096
            End If
            .SectorsPerChip = .PagesPerChip / 256
            .ChipSelectShift = 27
            .SectorSelectShift = 16
            .TenOrThirtyHz = 1
            .G5Flag = 0
            .PopOff_Enabled = 1
            .Tag_Type = 5
        End With
    End Function
    ''' <summary>
    ''' Patches the current block with layout Memindex, writes it to the tag, and reads it back.
    ''' Returns True on failure. Memindex must be 1-10 after MemConfigParameters has run. All bytes
    ''' not patched here are sent back unchanged.
    ''' </summary>
    Public Function UpdateMemoryConfiguration(ByVal Memindex As Integer) As Boolean
        If cComms.TagConnected = False Then
            MsgBox("Must be connected to a tag for this to work")
            Return (True)
        End If
        ' Slots 0-9 are used; the values are gathered from the chosen entry and then patched into
        ' the raw block by field position.
        Dim ulMemConfig(10) As ULong
        ' The layout is always written as a single chip.
        ulMemConfig(0) = 1
        ulMemConfig(1) = pMemory(Memindex).BytesPerPage
        ulMemConfig(2) = pMemory(Memindex).PagesPerChip
        ulMemConfig(3) = pMemory(Memindex).SectorsPerChip
        ulMemConfig(4) = pMemory(Memindex).ChipSelectShift
        ulMemConfig(5) = pMemory(Memindex).SectorSelectShift
        ulMemConfig(6) = pMemory(Memindex).MemoryType
        ulMemConfig(7) = pMemory(Memindex).TenOrThirtyHz
        ulMemConfig(8) = pMemory(Memindex).G5Flag
        ulMemConfig(9) = pMemory(Memindex).PopOff_Enabled

        pNoOfChips = ulMemConfig(0)
        ' On little-endian hardware BitConverter.GetBytes yields the byte order that convert
        ' reads. Only the low 2 bytes are copied for the 16-bit fields.
        Array.ConstrainedCopy(BitConverter.GetBytes(pNoOfChips), 0, pIDData, 16, 2)
        pBytesPerPage = ulMemConfig(1)
        Array.ConstrainedCopy(BitConverter.GetBytes(pBytesPerPage), 0, pIDData, 18, 2)
        ' Pages per chip are split for bytes 12-15: 229376 gives high 3 (the floor of 3.5) and low
        ' 32768.
        pPagesPerChipHigh = Math.Floor(ulMemConfig(2) / 65536)
        Array.ConstrainedCopy(BitConverter.GetBytes(pPagesPerChipHigh), 0, pIDData, 12, 2)
        pPagesPerChipLow = ulMemConfig(2) Mod 65536
        Array.ConstrainedCopy(BitConverter.GetBytes(pPagesPerChipLow), 0, pIDData, 14, 2)
        pSectorsPerChip = ulMemConfig(3)
        Array.ConstrainedCopy(BitConverter.GetBytes(pSectorsPerChip), 0, pIDData, 20, 2)
        ' ulMemConfig entries are ULong, so GetBytes returns 8 bytes and the first 4 are taken.
        Array.ConstrainedCopy(BitConverter.GetBytes(ulMemConfig(4)), 0, pIDData, 76, 4) 'Shifts to give the chip number from the address
        Array.ConstrainedCopy(BitConverter.GetBytes(ulMemConfig(5)), 0, pIDData, 80, 4) 'Shifts to give the sector number from the address

        ' Byte 5 is the high byte of the hardware word. Once ExpandID decodes it, 0x80 here is
        ' eLazyErase (0x8000) and 0x40 is eFastLogger (0x4000).
        If ulMemConfig(6) Then 'Low level erasing if MID code is 20bh, a pre erase is not necessary if saving at mars speed
            pIDData(5) = pIDData(5) Or &H80
        Else
            pIDData(5) = pIDData(5) And Not (&H80)
        End If
        If ulMemConfig(7) Then
            pIDData(5) = pIDData(5) Or &H40
        Else
            pIDData(5) = pIDData(5) And Not (&H40)
        End If
        ' Bits 0-2 of byte 5 are hardware bits 8-10, the tag-type field; they are cleared so the
        ' Select below can set them afresh.
        pIDData(5) = pIDData(5) And Not (&H1)  'clear
        pIDData(5) = pIDData(5) And Not (&H2) ' clear
        pIDData(5) = pIDData(5) And Not (&H4) ' clear

        ' The OR combinations write Tag_Type itself into the field (3 = 1|2, 5 = 1|4). ExpandID
        ' therefore reads back the same number and maps 1-5 to G6Aplus, G5_LL, pDST, G7 and
        ' G7_pDST.
        Select Case pMemory(Memindex).Tag_Type
            Case 1
                pIDData(5) = pIDData(5) Or &H1 'Tag Type
            Case 2
                pIDData(5) = pIDData(5) Or &H2 'Tag Type
            Case 3
                pIDData(5) = pIDData(5) Or &H1 'Tag Type
                pIDData(5) = pIDData(5) Or &H2  'Tag Type
            Case 4
                pIDData(5) = pIDData(5) Or &H4 'Tag Type
            Case 5
                pIDData(5) = pIDData(5) Or &H1 'Tag Type
                pIDData(5) = pIDData(5) Or &H4 'Tag Type
            Case 0
        End Select
        ' Byte 4 bit 0 is the eG6 hardware bit, and bit 1 is ePDST, which ExpandID reads into
        ' IntegratedPopoff.
        If ulMemConfig(8) Then
            pIDData(4) = pIDData(4) Or &H1
        Else
            pIDData(4) = pIDData(4) And Not (&H1)
        End If
        If ulMemConfig(9) Then
            pIDData(4) = pIDData(4) Or &H2
        Else
            pIDData(4) = pIDData(4) And Not (&H2)
        End If
        ' Totals for bytes 64-75. Entry 6 with the default 229376 pages and one chip gives 229376
        ' pages, 58720256 bytes and 896 sectors. TagProg is a Long, so only its low 4 bytes are
        ' copied.
        Dim TagProg As Long = ulMemConfig(2) * pNoOfChips
        Array.ConstrainedCopy(BitConverter.GetBytes(TagProg), 0, pIDData, 68, 4)
        Array.ConstrainedCopy(BitConverter.GetBytes(TagProg * pBytesPerPage), 0, pIDData, 64, 4)
        TagProg = pSectorsPerChip * pNoOfChips
        Array.ConstrainedCopy(BitConverter.GetBytes(TagProg), 0, pIDData, 72, 4)
        ' A True result from WriteData counts as failure and is returned as is; pIDData keeps the
        ' patched bytes.
        If cComms.WriteData("Setting Tags Memory Configuration", 4096, ID_BYTES, 1, ClsComms.eMemLocation.Internal, pIDData) = True Then
            Return (True)
        End If
        ' After the Delay(1200) pause, the block is read back through GetIDBlock, which refreshes
        ' every decoded field from what the tag now reports. Its return value is not checked, so
        ' this path returns False.
        Delay(1200)
        Call GetIDBlock()
        Return (False)
    End Function

    ''' <summary>
    ''' True when any bit in BitMask is set in the hardware word; for example,
    ''' HardwareVersionBit(eHardwareBits.eG6) tests bit 0.
    ''' </summary>
    Public Function HardwareVersionBit(ByVal BitMask As Int32) As Boolean
        Return (pHardwareVersion And BitMask)
    End Function
    ''' <summary>
    ''' Returns the pIDData array itself, so changes the caller makes alter this block's raw bytes.
    ''' </summary>
    Public Function IDArray() As Byte()
        Return pIDData
    End Function
End Class
