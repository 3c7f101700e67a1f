''' <summary>
''' Holds one copy of the tag's RAM in pRamData, where index 0 is tag address RAMBASE (&amp;H200).
''' The address-based readers subtract RAMBASE. ExpandRam uses array indexes directly.
''' </summary>
Public Class clsRam


    Private pTagTime As Integer
    Public Property TagTime() As Integer
        Get
            Return pTagTime
        End Get
        Set(ByVal Value As Integer)
            pTagTime = Value
        End Set
    End Property
    Private pTagDate As Integer
    Public Property TagDate() As Integer
        Get
            Return pTagDate
        End Get
        Set(ByVal Value As Integer)
            pTagDate = Value
        End Set
    End Property



    Private pTagMode As Byte
    Public ReadOnly Property GetTagMode() As Byte
        Get
            Return pTagMode
        End Get
    End Property
    Private pTagDateTime As Date
    Public ReadOnly Property TagDateTime() As Date
        Get
            Return pTagDateTime
        End Get
    End Property

    Private pLazyEraseTime As Integer
    Public ReadOnly Property LazyEraseTime() As Integer
        Get
            Return pLazyEraseTime
        End Get
    End Property

    Private RamDescriptions_GFLAGS(7) As String
    Private RamDescriptions_ModeFLAGS(7) As String
    Private RamDescriptions_ModeFLAGS2(7) As String
    Private RamDescriptions_ModeFLAGS3(7) As String
    Private pTagSeconds As Integer
    Private pRamData() As Byte
    Public frmRam As frmGenList

    ''' <summary>
    ''' True means failure on either path. False means the RAM was loaded and decoded by ExpandRam.
    ''' </summary>
    Public Function GetRam() As Boolean
        ' <summary>
        ' function to retrieve ram!
        ' </summary>
        ' <returns>True if the RAM could not be retrieved or expanded, False otherwise</returns>
        ' <remarks></remarks>

        If cComms.SourceFileName <> Nothing Then
            ReDim pRamData(cIDBlock.RamSize - 1)
            ' The file holds the ID block first, then RAM. ConstrainedCopy throws, uncaught here,
            ' when G_abFileData is shorter than Size + RamSize.
            Array.ConstrainedCopy(G_abFileData, cIDBlock.Size, pRamData, 0, pRamData.Length)
        Else

            ' RAMBASE is the tag address that maps to pRamData(0).
            If cComms.GetSectorBlockBinary _
            ("Reading RAM from Tag", RAMBASE, cIDBlock.RamSize, 1, ClsComms.eMemLocation.Internal, pRamData) Then

                Return True
            End If


        End If

        ' When decoding succeeds, ExpandRam also sets cComms.TagCommsSpeed, so loading RAM changes
        ' the comms speed.
        If ExpandRam() Then
            Return True
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Any exception, such as an index past the end of a short image, returns True. Numbers here
    ''' are array indexes, not tag addresses: index 10 is address &amp;H20A.
    ''' </summary>
    Private Function ExpandRam() As Boolean

        'expands out ram to binary and arrays

        Dim cc As Integer

        Try

            'fill in some parameters for ease
            pTagTime = pRamData(10) + pRamData(11) * 256
            ' Indexes 10-13 are tag addresses &H20A-&H20D, read as little-endian words. Bytes
            ' &H84, &H03 give 900.
            pTagDate = pRamData(12) + pRamData(13) * 256
            ' Index 7 is address &H207, the same seconds byte UpdateTagTime reads as TimeBytes(0).
            pTagSeconds = pRamData(7)
            ' Index 15 is &H20F, the byte Show lists as Mode Flags.
            pTagMode = pRamData(15)
            ' TagDate counts days from G_DatumDate.
            pTagDateTime = DateAdd(DateInterval.Day, TagDate, G_DatumDate)
            ' TagTime counts minutes left in the day, so 1440 - TagTime is minutes since midnight:
            ' TagTime 900 gives 540, 09:00. Seconds are not applied here, unlike UpdateTagTime.
            pTagDateTime = DateAdd(DateInterval.Minute, 1440 - TagTime, pTagDateTime)

            'Calculate an estimate of 'Lazy Erase' processing time if necessary
            'Note: this is approximate because it is dependent on the lazy erase map contents
            '      (which for dumped MissionDeployed tags is probably goodram)
            Dim cc1 As Integer, LazyEraseMapAddr As Int32
            ' The map address is a tag address. Subtracting RAMBASE turns it into a pRamData
            ' index.
            LazyEraseMapAddr = cIDBlock.LazyEraseMapAddr - RAMBASE
            pLazyEraseTime = 0 'default
            If cIDBlock.LazyErase = True Then
                ' Each clear bit in the map adds 3. Set bits add nothing.
                For cc = 0 To cIDBlock.LazyEraseMapSize - 1
                    cc1 = 1
                    Do
                        If (pRamData(LazyEraseMapAddr + cc) And cc1) = 0 Then
                            pLazyEraseTime += 3
                        End If
                        cc1 *= 2
                    Loop While cc1 < 256
                Next
                ' Adds one before truncating. 32 clear bits give 96, Int(1.6 + 1) = 2. An all-set
                ' map still gives 1, and exact multiples gain one: 120 gives 3.
                pLazyEraseTime = Int(pLazyEraseTime / 60 + 1)
            End If

            'based on dea a ram setting select fast access if appropriate 
            If (pRamData(&H22F) And 2 ^ 5) <> 0 Then
                cComms.TagCommsSpeed = ClsComms.eCommsSpeed.HighSpeed
            Else
                cComms.TagCommsSpeed = ClsComms.eCommsSpeed.LowSpeed
            End If

            Return False
        Catch ex As Exception
            Return True

        End Try


    End Function

    ''' <summary>
    ''' Writes the whole cached image as loaded by GetRam. Any failure is rethrown as clsG5HostEx
    ''' with a message chosen by host mode. The original exception is not attached.
    ''' </summary>
    Public Sub BinDump(ByVal f As System.IO.BinaryWriter)
        ' <summary>
        ' writes out binary ram!
        ' </summary>
        ' <param name="f">binary writer to write out to</param>
        ' <remarks></remarks>

        Try
            f.Write(pRamData)
        Catch ex As Exception
            Dim Msg As String = Nothing
            If G_HostMode = eHostVersion.EngineeringMode Then
                Msg = "Problem writing the RAM binary data to the file"
            Else
                Msg = "Problem writing binary data to file"
            End If
            Throw (New clsG5HostEx(Msg))
        End Try

    End Sub

#Region " Console Reporting"
#Region "Data Retrieval"
    ''' <summary>
    ''' Returns only the single byte at addr, the low byte of a little-endian word, not the whole
    ''' integer. Odd addresses, or having neither a file nor a tag, both give a message box and 255.
    ''' </summary>
    Public Function GetRamInt(ByVal addr As Int32, ByRef z() As Byte) As Byte
        ' <summary>
        ' Returns (from  (clsRam.pRamData) in memory or the open binary file the byte value from ram from the given address
        ' </summary>
        ' <param name="addr">the "G5" address in ram to be queried</param>
        ' <param name="z"></param>
        ' <remarks> Returns bytes at offset "addr as a byte as Integers are stored little-endian in memory</remarks>


        If addr Mod 2 Then
            MsgBox("Attempt to retreive integer from odd address!!")
            Return 255
        End If

        If cComms.SourceFileName <> Nothing Or cComms.TagConnected Then

            Return pRamData(addr - RAMBASE)

        Else

            MsgBox("Must have a Tag must connected or an open binary file")
            Return 255


        End If

    End Function

    ''' <summary>
    ''' Same behaviour as GetRamInt: one byte back, even addresses only, 255 on error.
    ''' </summary>
    Public Function GetRamlong(ByVal addr As Int32, ByRef z() As Byte) As Byte
        ' <summary>
        ' Returns (from  (clsRam.pRamData) in memory or the open binary file the byte value from ram from the given address
        ' </summary>
        ' <param name="addr">the "G5" address in ram to be queried</param>
        ' <param name="z"></param>
        ' <remarks>Returns bytes at offset "addr as a byte as Longs are stored little-endian in memory</remarks>

        If addr Mod 2 Then

            MsgBox("Attempt to retreive 'long' from odd address!!")
            Return 255

        End If

        If cComms.SourceFileName <> Nothing Or cComms.TagConnected Then

            Return pRamData(addr - RAMBASE)

        Else

            MsgBox("Must have a Tag must connected or an open binary file")
            Return 255


        End If

    End Function

    ''' <summary>
    ''' GetBit is a mask, not a bit number: pass 8 to test bit 3. Returns 1 if any masked bit is
    ''' set, 0 if none, and 255 when there is no data source.
    ''' </summary>
    Public Function GetRamValue(ByVal addr As Int32, ByVal GetBit As Byte) As Byte
        ' <summary>
        ' Return Tag bit value of requested bit.
        ' </summary>
        ' <param name="addr">the "G5" address in ram to be queried</param>
        ' <param name="GetBit">The bit to be read (1 to 128)</param>
        ' <returns>The set state of the bit - a "0" or "1"</returns>
        ' <remarks></remarks>

        Dim c(0) As Byte

        If cComms.SourceFileName <> Nothing Or cComms.TagConnected Then
            c(0) = pRamData(addr - RAMBASE)
        Else
            MsgBox("Must have a Tag must connected or an open binary file")
            Return 255
        End If


        If (c(0) And GetBit) Then
            Return 1
        Else
            Return 0
        End If

    End Function
    Public Enum BitStatus
        ' <summary>
        ' Set or clear RAM bits
        ' </summary>
        ' <remarks></remarks>
        SetBit = 1
        ClearBit = 0
    End Enum
    ''' <summary>
    ''' Each value is the number of bytes fetched. GetRamValue sizes its buffer from it.
    ''' </summary>
    Public Enum FetchSize
        ' <summary>
        ' for clsRAM.SeteRamvalue size of fetch bit byte integer or long
        ' </summary>
        ' <remarks></remarks>
        FetchBit = 0
        FetchByte = 1
        FetchInt = 2
        FetchLong = 4
    End Enum


    ''' <summary>
    ''' Returns True on failure. Only Int and Long require an even address.
    ''' </summary>
    Public Function GetRamValue(ByVal addr As Int32, ByVal size As FetchSize, ByRef Value As Int64) As Boolean
        ' <summary>
        ' function to return RAM ByteArray in littleEndian format to Value
        ' </summary>
        ' <param name="addr">the G5 RAM address to get at</param>
        ' <param name="Value">Variable to receive RAM Contents</param>
        ' <returns>0 if successful, 1 otherwise</returns>
        ' <remarks></remarks>


        Dim c As Integer
        ' FetchBit makes ct(-1), an empty array, so no bytes are read and the call returns False
        ' with Value 0.
        Dim ct(size - 1) As Byte

        If (size > FetchSize.FetchByte) And (addr Mod 2 <> 0) Then

            MsgBox("Attempt to retreive 'long' from odd address!!")
            Return True

        End If

        If cComms.SourceFileName <> Nothing Or cComms.TagConnected Then


            For c = 0 To ct.GetUpperBound(0)
                ct(c) = pRamData(addr + c - RAMBASE)
            Next

        Else

            MsgBox("Must have a Tag must connected or an open binary file")
            Return True


        End If

        ' Value changes only after both checks pass. On failure the caller's value stays as it
        ' was.
        Value = 0

        ' Little-endian: bytes &H34, &H12 give &H1234 = 4660.
        For c = 0 To ct.GetUpperBound(0)
            Value += ct(c) * 256 ^ c
        Next
        Return False


    End Function

    ''' <summary>
    ''' Writes nothing unless in engineering mode.
    ''' </summary>
    Public Sub CSV(ByRef fn As System.IO.StreamWriter)
        ' <summary>
        ' writes the ram contents out as comma separated values, 16 per line
        ' </summary>
        ' <param name="fn">stream to write out to</param>
        ' <remarks></remarks>

        If G_HostMode = eHostVersion.EngineeringMode Then
            fn.Write("Ram contents")
            Dim c As Integer
            For c = 0 To UBound(pRamData, 1)
                ' A line break comes before every 16th value, including the first. The title sits
                ' on its own line and each row holds 16 values.
                If c Mod 16 Then
                    fn.Write(" , ")
                Else
                    fn.WriteLine()
                End If
                fn.Write(pRamData(c))
            Next
            fn.WriteLine()
            fn.WriteLine()
        End If

    End Sub

    ''' <summary>
    ''' Reads 7 bytes from &amp;H207: TimeBytes(0) is &amp;H207 (seconds), 3-4 are
    ''' &amp;H20A-&amp;H20B (time) and 5-6 are &amp;H20C-&amp;H20D (date). These are the same fields
    ''' ExpandRam decodes. On failure returns True and leaves the clock fields unchanged.
    ''' </summary>
    Public Function UpdateTagTime() As Boolean
        ' <summary>
        ' reads the clock bytes from the Tag and refreshes the tag time and date
        ' </summary>
        ' <returns>True if the read failed, False otherwise</returns>
        ' <remarks></remarks>

        Dim TimeBytes(6) As Byte

        If cComms.GetSectorBlockBinary("", eTagFixedRam.TAGSECS, 7, 1, ClsComms.eMemLocation.Internal, TimeBytes) Then
            Return True
        End If

        pTagTime = TimeBytes(3) + TimeBytes(4) * 256
        pTagDate = TimeBytes(5) + TimeBytes(6) * 256
        pTagSeconds = TimeBytes(0)
        pTagDateTime = DateAdd(DateInterval.Day, TagDate, G_DatumDate)
        pTagDateTime = DateAdd(DateInterval.Minute, 1440 - TagTime, pTagDateTime)
        ' Seconds count down too: TagTime 900 with seconds byte 45 gives 09:00:15.
        pTagDateTime = DateAdd(DateInterval.Second, 60 - pTagSeconds, pTagDateTime)
        Return False

    End Function

    ''' <summary>
    ''' Copies the byte at tag address addr into z(0), so z needs at least one element. Returns True
    ''' and leaves z alone when there is no file or tag.
    ''' </summary>
    Public Function GetRamByte(ByVal addr As Int32, ByRef z() As Byte) As Boolean
        ' <summary>
        ' Returns (from  (clsRam.pRamData) in memory or the open binary file the byte value from ram from the given address
        ' </summary>
        ' <param name="addr">the "G5" address in ram to be queried</param>
        ' <param name="z"></param>
        ' <remarks> Returns bytes at offset "addr as a byte as Integers are stored little-endian in memory</remarks>

        If cComms.SourceFileName <> Nothing Or cComms.TagConnected Then

            z(0) = pRamData(addr - RAMBASE)

        Else

            MsgBox("Must have a Tag must connected or an open binary file")
            Return True


        End If

        Return False

    End Function
#End Region

#Region "Data Setting"

    ''' <summary>
    ''' Writes straight to tag addresses, with no 512 offset, and does not update pRamData. Unlisted
    ''' tag types keep MapSize 2.
    ''' </summary>
    Public Sub UpdateMemMap()
        ' <summary>
        ' resets the lazy erase memory map of the Tag
        ' </summary>
        ' <remarks></remarks>

        Dim MapAddr As Integer = cIDBlock.LazyEraseMapAddr
        Dim MapSize As Integer = 2
        Dim c As Integer

        Select Case cIDBlock.TagType
            Case eTagType.G5_LL
                MapSize = 48
            Case eTagType.G5_Std
                MapSize = 4
            Case eTagType.G6Aplus
                MapSize = 112
            Case eTagType.G7
                MapSize = 256
            Case eTagType.G7_pDST
                MapSize = 112
            Case eTagType.pDST
                MapSize = 128
        End Select

        HourGlass()
        For c = 0 To MapSize - 1
            frmMDIMain.MDIStatus.Text = "Setting memory map " & c + 1 & " of " & MapSize
            ' The first 4 map bytes are written as 0 and the rest as 255. With MapSize 2 or 4
            ' every byte is 0.
            If c < 4 Then
                cComms.WriteData("", MapAddr + c, 0, eWriteOptions.Write_Only)
            Else
                cComms.WriteData("", MapAddr + c, 255, eWriteOptions.Write_Only)
            End If
        Next
        Normal()

    End Sub

    ''' <summary>
    ''' Shows one message per raised fault flag and clears that flag. commfault is always cleared
    ''' and the cursor restored, even when no flag was set. errmsg follows on a new line.
    ''' </summary>
    Public Sub RamSetError(Optional ByVal errmsg As String = Nothing)
        errmsg = vbCrLf & errmsg
        If txcommfault Then
            MsgBox("Set Ram command error" & errmsg, MsgBoxStyle.Exclamation)
            txcommfault = False
        End If

        If uarttimeout Then
            MsgBox("Time out error while setting RAM, check connections and Power !" & errmsg, MsgBoxStyle.Exclamation)
            uarttimeout = False
        End If
        commfault = False
        Normal()
    End Sub


    ''' <summary>
    ''' Reads the current byte from pRamData, not from the tag, so the result is only as current as
    ''' the last GetRam. After a good write the written byte is kept in pRamData, so a second call
    ''' on the same byte starts from it.
    ''' </summary>
    Public Function SetClearRamBit(ByVal Bit_Number As Integer, ByVal Address As Long, ByVal Bitstate As BitStatus, ByVal Validate As Boolean) As Boolean
        ' <summary>
        ' Sets or clears one bit in a byte of the Tag's RAM
        ' </summary>
        ' <param name="Bit_Number">Bit Number in byte to be affected</param>
        ' <param name="Address">The address in RAM of the byte </param>
        ' <param name="Bitstate">The state of the bit - TRUE = set, FALSE = clear</param>
        ' <param name="Validate">Parameter to determine whether to validate that the correct value was written by setting the Tag into read mode and comparing the value retrieved with the value that we attempted to write. The function returns a Boolean value indicating whether validation succeeded.</param>
        ' <returns>True indicates success, False if an error occured.</returns>
        ' <remarks></remarks>

        Dim tempByte(0) As Byte

        ' Turns the bit index into a mask: 3 becomes 8. Indexes above 7 make SetBit overflow the
        ' Byte.
        Bit_Number = 2 ^ Bit_Number

        ' A failed read returns True without writing anything.
        If cRam.GetRamByte(Address, tempByte) Then
            Return True
        End If
        Select Case Bitstate
            Case BitStatus.SetBit
                ' Set the required bit - OR tempByte with 2^bit number
                tempByte(0) = tempByte(0) Or Bit_Number
            ' Mask Xor 255 inverts it within the byte: 8 becomes 247, which clears only bit 3.
            Case BitStatus.ClearBit
                ' Clear the required bit - AND tempByte with ((2^bit number) XOR 255) i.e. negated bit number
                tempByte(0) = tempByte(0) And (Bit_Number Xor 255)
        End Select

        ' Both branches return WriteData's own result. Validate only picks the write option.
        If Validate = True Then
            ' Write the changed RAM Address value to the Tag, with read-back validation
            If Not (cComms.WriteData("", Address, tempByte(0), eWriteOptions.Write_Validate)) Then
                pRamData(Address - RAMBASE) = tempByte(0)
                Return False
            Else
                Return True
            End If
        Else
            ' Write the changed RAM Address value to the Tag, no validation
            If cComms.WriteData("", Address, tempByte(0), eWriteOptions.Write_Only) Then
                Return True
            Else
                pRamData(Address - RAMBASE) = tempByte(0)
                Return False
            End If
        End If

    End Function


#End Region

    ''' <summary>
    ''' Exits if FormExists finds "AUTOAIRTEST". Reads 21 named words and then 32 ADC words, all
    ''' little-endian, from RAMDeployNoteAddr + 26 onward.
    ''' </summary>
    Public Sub ViewAutoAirTestParms()
        Dim ramval As Long
        If FormExists("AUTOAIRTEST") Then Exit Sub


        Dim c As Integer, hed(2) As String
        Dim frmRamparm As New frmGenList

#Region "descript"
        Dim descript(20) As String
        descript(0) = "Minimum Battery Voltage"
        descript(1) = "Timer"
        descript(2) = "Pressure Offset"
        descript(3) = "Pressure Gain"
        descript(4) = "LP Value"
        descript(5) = "LP Time"
        descript(6) = "HP Value"
        descript(7) = "HP Time"
        descript(8) = "End Value"
        descript(9) = "End Time"
        descript(10) = "Offset Upper Limit"
        descript(11) = "Offset Lower Limit"
        descript(12) = "Gain Upper Limitr"
        descript(13) = "Gain Lower Limit"
        descript(14) = "Flags"
        descript(15) = "LP value 1"
        descript(16) = "LP Value 2"
        descript(17) = "HP value 1"
        descript(18) = "HP Value 2"
        descript(19) = "Gain Counter"
        descript(20) = "Gain Pointer"
#End Region
        frmRamparm.Tag = "AUTOAIRTEST"

        Dim BaseRamPointer As Int32


        BaseRamPointer = cIDBlock.RAMDeployNoteAddr + 24 + 2

        hed(0) = "Description"
        hed(1) = "Value"
        hed(2) = "Hex value"
        frmRamparm.headers(hed)

        hed(0) = descript(0)
        cRam.GetRamValue(BaseRamPointer, clsRam.FetchSize.FetchInt, ramval)
        hed(1) = ramval.ToString
        ' Battery scaling: raw 2048 shows "2.50 Volts", 1024 shows "1.25 Volts".
        hed(2) = Format(CSng(hed(1)) * G_ADC_REFERENCE_VOLTAGE / 2048.0F, "0.00 Volts")
        frmRamparm.AddLine(hed)

        For c = 1 To 20
            hed(0) = descript(c)
            ' Words are 2 bytes apart: descript(c) sits at BaseRamPointer + 2c.
            cRam.GetRamValue(BaseRamPointer + c * 2, clsRam.FetchSize.FetchInt, ramval)
            hed(1) = ramval.ToString
            hed(2) = Hex(ramval)
            frmRamparm.AddLine(hed)

        Next

        For c = 0 To 31
            hed(0) = "ADC Value @ gain " & c
            ' The ADC table starts right after the 21 named words, at BaseRamPointer + 42. Gain c
            ' is 2c beyond that.
            cRam.GetRamValue(BaseRamPointer + (UBound(descript) + 1) * 2 + c * 2, clsRam.FetchSize.FetchInt, ramval)
            hed(1) = ramval.ToString
            hed(2) = Hex(ramval)
            frmRamparm.AddLine(hed)

        Next

        frmRamparm.Text = "Air Test Parameters"
        frmRamparm.Visible = True
        frmRamparm.Top = 0
        Dim BorderWidth As Integer = (frmMDIMain.Width - frmMDIMain.ClientRectangle.Width) / 2
        frmRamparm.Left = (frmMDIMain.ClientRectangle.Right - _
                            frmRamparm.Width - frmMDIMain.pnlMenuBar.Width - BorderWidth)
        frmRamparm.Height = frmMDIMain.ClientRectangle.Height - _
            frmMDIMain.MDIStatusStrip.Height - frmMDIMain.MenuBar.Height

        frmRamparm.AutoFit()


    End Sub


    ''' <summary>
    ''' Opens two windows, a raw dump and a flag summary. When a tag is connected the clock is
    ''' reread first. A file source shows the time ExpandRam decoded, without seconds.
    ''' </summary>
    Public Sub Show()
        ' <summary>
        ' display the ram in a friendly way, updating the tag time first!
        ' </summary>
        ' <remarks></remarks>


        Dim ptrHex, hed() As String
        Dim c As Integer

        RamDescriptions_GFLAGS(0) = " Bit 0 - Analogue event flag"
        RamDescriptions_GFLAGS(1) = "  Bit 1 - Minute event flag"
        RamDescriptions_GFLAGS(2) = "  Bit 2 - Midnight event flag"
        RamDescriptions_GFLAGS(3) = "  Bit 3 - Flash write event flag"
        RamDescriptions_GFLAGS(4) = "  Bit 4 - Flush sector event flag"
        RamDescriptions_GFLAGS(5) = "  Bit 5 - Send sector event flag"
        RamDescriptions_GFLAGS(6) = "  Bit 6 - Bootstrap event flag"
        RamDescriptions_GFLAGS(7) = "  Bit 7 - GOODRAM flag"

        RamDescriptions_ModeFLAGS(0) = "  Bit 0 - Calibration Mode flag"
        RamDescriptions_ModeFLAGS(1) = "  Bit 1 - Flushed flag"
        RamDescriptions_ModeFLAGS(2) = "  Bit 2 - Qreader flag"
        RamDescriptions_ModeFLAGS(3) = "  Bit 3 - In Reader flag"
        RamDescriptions_ModeFLAGS(4) = "  Bit 4 - Unconditional Fast Log"
        RamDescriptions_ModeFLAGS(5) = "  Bit 5 - OK to Log Fast flag"
        RamDescriptions_ModeFLAGS(6) = "  Bit 6 - Fast Logging active"
        RamDescriptions_ModeFLAGS(7) = "  Bit 7 - Fast event flag"

        RamDescriptions_ModeFLAGS2(0) = "  Bit 0 - Conditional Time Series"
        RamDescriptions_ModeFLAGS2(1) = "  Bit 1 - Auto air test flag - OVER_HP"
        RamDescriptions_ModeFLAGS2(2) = "  Bit 2 - Conditional Calibration Flag"
        RamDescriptions_ModeFLAGS2(3) = "  Bit 3 - Special Command Event Flag"
        RamDescriptions_ModeFLAGS2(4) = "  Bit 4 - Crystal Calibration Event Flag"
        RamDescriptions_ModeFLAGS2(5) = "  Bit 5 - Auto Air Test Mode"
        RamDescriptions_ModeFLAGS2(6) = "  Bit 6 - Data Downloaded flag"
        RamDescriptions_ModeFLAGS2(7) = "  Bit 7 - Pre-Trigger Active Flag"

        RamDescriptions_ModeFLAGS3(0) = "  Bit 0 - Heaartbeat event flag"
        RamDescriptions_ModeFLAGS3(1) = "  Bit 1 - Diary write event flag"
        RamDescriptions_ModeFLAGS3(2) = "  Bit 2 - Tag wet or dry"
        RamDescriptions_ModeFLAGS3(3) = "  Bit 3 - G_ACTIVE flag, set for motion sensor harvest required"
        RamDescriptions_ModeFLAGS3(4) = "  Bit 4 - Spare - unused"
        RamDescriptions_ModeFLAGS3(5) = "  Bit 5 - High speed comms, set for high speed capable"
        RamDescriptions_ModeFLAGS3(6) = "  Bit 6 - Baud rate in use, set for high"
        RamDescriptions_ModeFLAGS3(7) = "  Bit 7 - G-ENABLED controls Accelerometer power up"

        ReDim hed(2)

        Dim RAMdata() As Byte

        If FormExists("RAM") Then Exit Sub

        'First show a bare dump of RAM
        frmRam = New frmGenList
        frmRam.Tag = "RAM"


        ' Generate a RAM dump
        Dim frmDump As New frmGenList
        frmDump.Text = "RAM Data"
        frmDump.Tag = "RAM"

        Dim base As Integer
        Dim cols As Integer
        Dim cc1 As Integer
        Dim step1 As Integer
        cols = 16
        ' The dump always reads 2048 bytes, so pRamData must hold at least that many or the loop
        ' throws.
        base = 2048 'RAM dump synonym for Tags < G7
        step1 = 1

        RAMdata = cRam.pRamData

        ReDim hed(cols)
        hed(0) = Nothing
        For c = 1 To cols
            hed(c) = Hex(c - 1)
        Next
        frmDump.headers(hed)
        cc1 = 0

        hed(0) = Hex(RAMBASE)

        For c = 0 To base - 1 Step step1

            hed(cc1 + 1) = Hex(RAMdata(c))
            cc1 += 1
            If cc1 = cols Then
                frmDump.AddLine(hed)
                ' Row labels are tag addresses: row n starts at RAMBASE + 16n. The label is counted
                ' from rows already in the list, so the list must start empty.
                hed(0) = Hex((frmDump.lvWindow.Items.Count * cols) + RAMBASE)
                cc1 = 0
            End If
        Next

        frmDump.Show()

        frmDump.SizeForm(500, 600)
        frmDump.AutoFit()
        frmDump = Nothing

        'Then show a Summary of RAM contents useful to Deployment

        cols = 2
        ReDim hed(cols)
        hed(0) = "Description"
        hed(1) = "Value (Hex)"
        hed(2) = "Address(s) (Hex)"

        frmRam.headers(hed)

        If cComms.TagConnected Then
            ' The result is not checked. On failure the previously decoded time is shown.
            UpdateTagTime()
        End If
        hed(0) = "Tag Time"
        hed(1) = pTagDateTime.Hour.ToString("00") & _
            ":" & pTagDateTime.Minute.ToString("00") & ":" & _
            pTagDateTime.Second.ToString("00")

        hed(2) = "20A, 20B"
        frmRam.AddLine(hed)

        hed(0) = "Tag Date"
        hed(1) = (pTagDateTime.Date.Day.ToString("00") & _
                  "/" & pTagDateTime.Date.Month.ToString("00") & _
                  "/" & pTagDateTime.Date.Year.ToString)

        hed(2) = "20C, 20D"
        frmRam.AddLine(hed)

        frmRam.AddBlankLine()

        'indicate the  Ram GFLag settings
        Dim fbbase(10) As Byte
        GetRamByte(Gflags, fbbase)
        hed(0) = "GFlags"
        hed(1) = Hex(fbbase(0))
        hed(2) = Hex(Gflags)
        frmRam.AddLine(hed)
        ShowByte(fbbase(0), hed, RamDescriptions_GFLAGS)

        'indicate the  Ram Mode Flags settings
        ' mode is the byte ExpandRam keeps as pTagMode.
        GetRamByte(mode, fbbase)
        hed(0) = "Mode Flags"
        hed(1) = Hex(fbbase(0))
        hed(2) = Hex(mode)
        frmRam.AddLine(hed)
        ShowByte(fbbase(0), hed, RamDescriptions_ModeFLAGS)

        'indicate the  Ram Mode2 Flags settings
        GetRamByte(Mode2, fbbase)
        ' Bit 5 of Mode3 is the bit ExpandRam uses to pick the comms speed.
        hed(0) = "Mode2 Flags"
        hed(1) = Hex(fbbase(0))
        hed(2) = Hex(Mode2)
        frmRam.AddLine(hed)
        ShowByte(fbbase(0), hed, RamDescriptions_ModeFLAGS2)


        'indicate the  Ram Mode3 Flags settings
        GetRamByte(Mode3, fbbase)
        hed(0) = "Mode3 Flags"
        hed(1) = Hex(fbbase(0))
        hed(2) = Hex(Mode3)
        frmRam.AddLine(hed)
        ShowByte(fbbase(0), hed, RamDescriptions_ModeFLAGS3)

        'finally fetch and display the daylogpointer from Ram
        GetRamByte(cIDBlock.DayLogPtrAddr + 1, fbbase)
        ' High byte first, then the low byte padded to two digits, so &H12 and &H05 show as "1205".
        ptrHex = Hex(fbbase(0))
        GetRamByte(cIDBlock.DayLogPtrAddr, fbbase)
        ptrHex = ptrHex & Hex(fbbase(0)).PadLeft(2, "0"c)
        hed(0) = "DayLog Pointer"
        hed(1) = ptrHex
        hed(2) = Hex(cIDBlock.DayLogPtrAddr)
        frmRam.AddLine(hed)

        frmRam.SizeForm(500, 800)
        frmRam.Text = "RAM Contents"

        frmRam.Visible = True
        frmRam.AutoFit()
        frmRam.Show()
        frmRam.FormBorderStyle = FormBorderStyle.Sizable

    End Sub

    ''' <summary>
    ''' Adds lines to frmRam, not to a passed form, so frmRam must exist first. descript needs 8
    ''' entries, and headers is changed in place.
    ''' </summary>
    Public Sub ShowByte(ByVal b As Byte, ByVal headers As String(), ByVal descript As String())
        ' <summary>
        ' show individual bits (byte) passed into function
        ' </summary>
        ' <param name="b">Byte to show as string</param>
        ' <param name="headers">String array for output to list view</param>
        ' <param name="descript">String array providing the descriptions of the bits</param>
        ' <remarks></remarks>
        For c1 = 0 To 7

            headers(0) = descript(c1)
            ' Bit c1 is tested as mask 2^c1, so descript(0) describes the lowest bit.
            If b And 2 ^ c1 Then
                headers(1) = "SET"
            Else
                headers(1) = "RESET"
            End If
            headers(2) = ""
            frmRam.AddLine(headers)

            If headers(1) = "SET" Then
                frmRam.SetItemColour(1, Color.Blue)
                frmRam.SetItemFont(1, (FontStyle.Italic Or FontStyle.Bold))
            End If
        Next
        frmRam.AddBlankLine()

    End Sub
#End Region

End Class
