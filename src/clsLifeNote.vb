' Holds a tag's 128-byte lifetime notebook image and converts it to and from typed calibration,
' identity and sensor settings. GetLifeNote fills the image from the tag through cComms or from
' loaded file data, and CreateLifeNote fills it from a built-in default image for a named tag
' type. ExpandLifeNote decodes the image into the backing fields, the display strings in
' pLifeItems and an eight-slot sensor table. SetLifeNote works the other way, packing the current
' property values into a fresh image and writing it to the tag. Show, CSV and BinDump present the
' decoded values or the raw bytes, and several members read the global cLifeNote and cIDBlock
' objects rather than this instance.
Imports System.IO

Public Class clsLifeNote
    ''' <summary>
    ''' Length in bytes of the notebook image; it sizes pLifeNotedata when the object is built, sets
    ''' how many bytes are read or copied, and is copied into Size by ExpandLifeNote.
    ''' </summary>
    Public LIFENOTE_SIZE As UShort = 128
    ''' <summary>
    ''' Number of tag ID characters SetLifeNote packs into bytes 20 to 25.
    ''' </summary>
    Private Const MAXIDLENGTH As UShort = 6
    ''' <summary>
    ''' Gravity correction values stored as 8-byte doubles at image offsets 51, 59 and 67;
    ''' ExpandLifeNote decodes them and SetLifeNote packs them back.
    ''' </summary>
    Private pGeeX_Correction As Double
    Private pGeeY_Correction As Double
    Private pGeeZ_Correction As Double
    ''' <summary>
    ''' One decoded sensor slot: type and enable flag come from one sensor byte of the image, and
    ''' the other fields are looked up in G_SensorInfo by that type.
    ''' </summary>
    Private Structure TagSensorInfo
        Dim Type As eSensorType
        Dim Enabled As Boolean
        Dim Name As String
        Dim ShortName As String
        Dim MaxResolution As Integer
        Dim Dimension As String
    End Structure
    Public frmLife As frmGenList            'Display handle
    ''' <summary>
    ''' Eight sensor slots, matching image bytes 26 to 33.
    ''' </summary>
    Private pSensorTable(7) As TagSensorInfo
    Private pActiveSensors As Integer       'Total no of sensors enabled in the tag
    Private pAcceltype As Integer           '  8 for G5 tags, 12 for G6 and DST tags
    ''' <summary>
    ''' Display strings indexed like LifeNoteDescriptions; entry 4 is only filled when
    ''' ExpandLifeNote computes the pressure denominator, so it may stay Nothing.
    ''' </summary>
    Private pLifeItems(12) As String
    Private pLifeNotesectors As Integer
    ''' <summary>
    ''' Raw notebook image; CreateLifeNote replaces the whole array, while the tag and file readers
    ''' fill it in place.
    ''' </summary>
    Private pLifeNotedata(LIFENOTE_SIZE - 1) As Byte


    ''' <summary>
    ''' Thirteen labels, one per pLifeItems entry, used by Show and CSV.
    ''' </summary>
    Private LifeNoteDescriptions() As String = {"TagID", "Pressure Offset", "Pressure Gain",
                                                "Pressure Range (bar)", "Pressure Denominator", "Feeding Sensor Offset",
                                                "Feeding Sensor Gain", "Calibration Date", "Calibration Time",
                                                 "Temperature Offset", "Atmospheric Pressure", "Tag Mode",
                                                "Production ID"}
    Private pOffset As Integer                  'Raw offset value
    Private pGain As Integer                    'Raw gain value
    Private pPressureRange As Integer           'real value
    Private pFeedingSensor_Offset As Integer    'Offset of external sensor
    Private pFeedingSensor_Gain As Integer      'Gain of external sensor
    Private pCalDate As Date                    'Last calibration date for the Tag
    Private pCalTime As Integer                 'Last calibration time for the Tag
    Private pTempOffset As Integer              'Raw offset value
    Private pAtmospressure As Integer           'Atmospheric pressure
    Private pTagMode As Integer                 'Set what mode or recording
    Private pTagID As String
    Private pProductionID As String             'Production Serial and Batch Number
    ''' <summary>
    ''' Stays 0 until ExpandLifeNote runs, and SetLifeNote sizes its image from it.
    ''' </summary>
    Private pLifeNotesize As UShort
    Private pPressureDenom As Integer

    ''' <summary>
    ''' An empty cComms.SourceFileName means the tag is read through cComms; otherwise bytes are
    ''' copied from the loaded file data. In the tag case the result follows the read call: a False
    ''' read result expands the image and returns False, a True result returns True without
    ''' expanding. The file case expands and returns False.
    ''' </summary>
    Public Function GetLifeNote() As Boolean
        pLifeNotesectors = 1
        'G5 code
        If cComms.SourceFileName = vbNullString Then
            'Reading from Tag
            If cComms.GetSectorBlockBinary("Reading Lifetime Notebook from Tag ", cIDBlock.LifeNoteAddr, LIFENOTE_SIZE, pLifeNotesectors, ClsComms.eMemLocation.Internal, pLifeNotedata) = False Then
                ExpandLifeNote()
                GetLifeNote = False
                Exit Function
            Else
                GetLifeNote = True
                Exit Function
            End If
        Else
            'Reading from a File
            Array.ConstrainedCopy(G_abFileData, cIDBlock.Size + cIDBlock.RamSize, pLifeNotedata, 0, LIFENOTE_SIZE)
        End If


        ExpandLifeNote()
        GetLifeNote = False
    End Function

    'Creates a Lifetime Notebook image containing default data for the relevant tag type selected
    Public Function CreateLifeNote(ByVal TagType As String) As Boolean
        ' The clear only matters when TagType matches no case: each listed type assigns a whole
        ' new 128-byte array, while an unknown type keeps the previous image with its first 26
        ' bytes zeroed, and that image is what gets expanded.
        For x As Integer = 0 To 25 Step 1
            pLifeNotedata(x) = 0            'clear the Lifetime area before any data is written
        Next
        Select Case TagType
            Case "G5"
                pLifeNotedata = {&HC8, &H0, &HE, &H0, &HA, &H0, &H1F, &H0, &H1F, &H0, &H0, &H0, &HFF, &HFF, &HA, &H0, &HF5, &H3, &HFF, &H7F,
                    &H50, &H30, &H35, &H30, &H35, &H39, &H80, &H81, &H82, &H7, &H7, &HA, &HB, &HC, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}


            Case "G6A+"
                pLifeNotedata = {&H5, &H1, &H10, &H0, &H32, &H0, &H1F, &H0, &H1F, &H0, &H0, &H0, &HD0, &H2, &HA, &H0, &HEE, &H3, &HFF, &H3F,
                    &H41, &H31, &H34, &H36, &H33, &H38, &H80, &H81, &H82, &H7, &H7, &H8A, &H8B, &H8C, &H50, &H33, &H30, &H30, &H33, &H30,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}

            Case "pDST"
                'Generate an image to test the pressure denominator calculation of the LifeNote.PressureDenom
                pLifeNotedata = {&HC8, &H0, &HE, &H0, &HA, &H0, &H1F, &H0, &H1F, &H0, &H0, &H0, &HFF, &HFF, &HA, &H0, &HF5, &H3, &HFF, &H3F,
                    &H50, &H30, &H35, &H30, &H35, &H39, &H80, &H81, &H82, &H7, &H7, &HA, &HB, &HC, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}

            Case "G7"
                'Generate an image to test the pressure denominator calculation of the LifeNote.PressureDenom
                pLifeNotedata = {&HC8, &H0, &HE, &H0, &HA, &H0, &H1F, &H0, &H1F, &H0, &H0, &H0, &HFF, &HFF, &HA, &H0, &HF5, &H3, &HFF, &H3F,
                    &H50, &H30, &H35, &H30, &H35, &H39, &H80, &H81, &H82, &H7, &H7, &H8A, &H8B, &H8C, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}


            Case "G7 pDST"
                'Generate an image to test the pressure denominator calculation of the LifeNote.PressureDenom
                pLifeNotedata = {&HC8, &H0, &HE, &H0, &HA, &H0, &H1F, &H0, &H1F, &H0, &H0, &H0, &HFF, &HFF, &HA, &H0, &HF5, &H3, &HFF, &H3F,
                    &H50, &H30, &H35, &H30, &H35, &H39, &H80, &H81, &H82, &H7, &H7, &H8A, &H8B, &H8C, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF,
                    &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF, &HFF}

        End Select
        ' Decodes the chosen image so the properties, sensor table and display strings reflect it;
        ' nothing is sent to the tag here, and the function returns its default False.
        ExpandLifeNote()
    End Function

    ''' <summary>
    ''' Bytes 0 to 19 hold ten 16-bit words read by ConvertLNitem, bytes 20 to 25 the tag ID, 26 to
    ''' 33 one byte per sensor, 34 to 39 the production ID, and 51 to 74 three doubles; bytes 40 to
    ''' 50 and above 74 are not read. The accelerometer step at the end reads through cLifeNote, so
    ''' that object's sensor table must already be filled.
    ''' </summary>
    Private Sub ExpandLifeNote()
        PressureOffset = ConvertLNitem(0)
        pLifeItems(1) = CStr(PressureOffset)
        PressureGain = ConvertLNitem(1)
        pLifeItems(2) = CStr(PressureGain)
        PressureRange = ConvertLNitem(2)
        pLifeItems(3) = CStr(PressureRange)

        FeedingSensor_Offset = ConvertLNitem(3)
        pLifeItems(5) = CStr(FeedingSensor_Offset)
        FeedingSensor_Gain = ConvertLNitem(4)
        pLifeItems(6) = CStr(FeedingSensor_Gain)
        ' Word 5 is a day count added to G_DatumDate; a count that lands on the date tested below
        ' is shown as the datum date instead.
        CalDate = DateAdd(DateInterval.Day, ConvertLNitem(5), G_DatumDate)
        If CalDate = #6/6/2179# Then
            CalDate = G_DatumDate
        End If
        pLifeItems(7) = CalDate.ToShortDateString
        CalTime = ConvertLNitem(6)
        If CalTime = -45 Then CalTime = 0
        pLifeItems(8) = CStr(CalTime)
        TempOffset = ConvertLNitem(7)
        pLifeItems(9) = CStr(TempOffset)
        AtmosPressure = ConvertLNitem(8)
        pLifeItems(10) = CStr(AtmosPressure)
        ' Word 9 is cast straight to eTagMode; a value with no named member still converts, and
        ' ToString then gives its number.
        TagMode = CType(ConvertLNitem(9), eTagMode)
        pLifeItems(11) = TagMode.ToString

        ''Extract Tag ID
        TagID = Chr(pLifeNotedata(20)) & Chr(pLifeNotedata(21)) & Chr(pLifeNotedata(22)) & Chr(pLifeNotedata(23)) & Chr(pLifeNotedata(24)) & Chr(pLifeNotedata(25))
        ' Chr maps each byte through the system ANSI code page, so the ID always has exactly six
        ' characters, padding bytes included.
        pLifeItems(0) = TagID

        ''Extract tag sensor information
        pActiveSensors = 0
        ' Each sensor byte keeps its type in the low 7 bits and the enable flag in bit 7, so 0x83
        ' gives type 3, enabled. Every type must index G_SensorInfo. A Battery sensor is forced to
        ' disabled outside engineering mode, and pActiveSensors counts the slots still enabled
        ' after that.
        For sensor As Integer = 0 To pSensorTable.GetUpperBound(0) Step 1
            pSensorTable(sensor).Type = CType(pLifeNotedata(26 + sensor) And &H7F, eSensorType)
            pSensorTable(sensor).Enabled = CBool(pLifeNotedata(26 + sensor) And &H80) 'MSB of sensor word
            If G_SensorInfo(pSensorTable(sensor).Type).Name = "Battery" And G_HostMode <> eHostVersion.EngineeringMode Then pSensorTable(sensor).Enabled = False

            If pSensorTable(sensor).Enabled = True Then pActiveSensors = pActiveSensors + 1
            pSensorTable(sensor).Name = G_SensorInfo(pSensorTable(sensor).Type).Name
            pSensorTable(sensor).ShortName = G_SensorInfo(pSensorTable(sensor).Type).Abbreviation
            pSensorTable(sensor).MaxResolution = G_SensorInfo(pSensorTable(sensor).Type).MaxResolution
            pSensorTable(sensor).Dimension = G_SensorInfo(pSensorTable(sensor).Type).Dimension
        Next

        'Extract production serial and batch number 
        ProductionID = Convert.ToChar(pLifeNotedata(34)) & Chr(pLifeNotedata(35)) & Chr(pLifeNotedata(36)) & Chr(pLifeNotedata(37)) & Chr(pLifeNotedata(38)) & Chr(pLifeNotedata(39))
        ' The first character goes through Convert.ToChar, which maps the byte straight to its
        ' Unicode code point, while the other five go through Chr.
        pLifeItems(12) = ProductionID
        'Extract information for the gravity vector correction

        Dim bytes() As Byte
        ' BitConverter reads the doubles in the machine's byte order, the same order SetLifeNote
        ' writes with GetBytes.
        bytes = New Byte(7) {}
        For x As Integer = 0 To 7
            bytes(x) = pLifeNotedata(51 + x)
        Next
        pGeeX_Correction = BitConverter.ToDouble(bytes, 0)
        For x As Integer = 0 To 7
            bytes(x) = pLifeNotedata(59 + x)
        Next
        pGeeY_Correction = BitConverter.ToDouble(bytes, 0)

        For x As Integer = 0 To 7
            bytes(x) = pLifeNotedata(67 + x)
        Next
        pGeeZ_Correction = BitConverter.ToDouble(bytes, 0)

        'Calculate the pressure denominator if necessary
        If G_HostMode <> eHostVersion.ProductionMode And PressureRange > 0 Then
            ' Rounds log2 of ten times the range to the nearest integer n and yields 2^(12 - n): a
            ' range of 10 gives log2(100) about 6.64, n = 7, denominator 32; a range of 20 gives n
            ' = 8 and 16. In production mode or with a range of 0, pPressureDenom and
            ' pLifeItems(4) keep their previous values.
            pPressureDenom = CInt(2 ^ (12 - Int(((Math.Log(PressureRange * 10)) / Math.Log(2)) + 0.5)))
            pLifeItems(4) = pPressureDenom.ToString
        End If


        ' Size is only set here, so SetLifeNote cannot build an image until the notebook has been
        ' expanded at least once.
        pLifeNotesize = LIFENOTE_SIZE
        ''Establish accelerometer type
        pAcceltype = eAccelType.NotEnabled
        For x As Integer = 0 To cIDBlock.NoOfSensors - 1
            Select Case cLifeNote(x)
                Case eSensorType.eXaxis8bit, eSensorType.eYaxis8bit, eSensorType.eZaxis8bit
                    If cLifeNote.SensorEnabled(x) Then
                        pAcceltype = eAccelType.OneBytePerAxisMode
                        Exit For
                    End If
                Case eSensorType.eXaxis12bit, eSensorType.eYaxis12bit, eSensorType.eZaxis12bit
                    If cLifeNote.SensorEnabled(x) = True Then
                        pAcceltype = eAccelType.TwoBytesPerAxisMode
                        Exit For
                    End If
            End Select
        Next
    End Sub
    ''' <summary>
    ''' Rebuilds a full image from the properties, not from pLifeNotedata, so bytes not set here go
    ''' out as 0xFF, then writes it to internal memory at cIDBlock.LifeNoteAddr. Size must be
    ''' non-zero, so ExpandLifeNote must have run first. With Lifeupdate False, a True from
    ''' CheckSameTag skips the write and returns True; otherwise the result is the write result.
    ''' </summary>
    Public Function SetLifeNote(Optional ByVal Lifeupdate As Boolean = False) As Boolean
        Dim inbyte As UShort = 0
        Dim NoteImage(Size - 1) As Byte
        For i As Integer = 0 To NoteImage.GetUpperBound(0)
            NoteImage(i) = &HFF
        Next

        ' Each word goes out low byte first, matching ConvertLNitem; 4660 (0x1234) becomes 0x34
        ' then 0x12. Values must lie in 0 to 65535, since CByte throws for a negative remainder or
        ' a high byte above 255.
        NoteImage(0) = CByte(PressureOffset Mod 256)
        NoteImage(1) = CByte(Int(PressureOffset / 256))
        NoteImage(2) = CByte(PressureGain Mod 256)
        NoteImage(3) = CByte(Int(PressureGain / 256))
        NoteImage(4) = CByte(PressureRange Mod 256)
        NoteImage(5) = CByte(Int(PressureRange / 256))

        NoteImage(6) = CByte(FeedingSensor_Offset Mod 256)
        NoteImage(7) = CByte(Int(FeedingSensor_Offset / 256))
        NoteImage(8) = CByte(FeedingSensor_Gain Mod 256)
        NoteImage(9) = CByte(Int(FeedingSensor_Gain / 256))

        ' Day count from the datum date; CUShort throws when the calibration date lies before the
        ' datum or more than 65535 days after it.
        inbyte = CUShort(DateDiff("d", G_DatumDate, pCalDate))
        NoteImage(10) = CByte(inbyte Mod 256)
        NoteImage(11) = CByte(Int(inbyte / 256))

        NoteImage(12) = CByte(CalTime Mod 256)
        NoteImage(13) = CByte(Int(CalTime / 256))

        NoteImage(14) = CByte(TempOffset Mod 256)
        NoteImage(15) = CByte(Int(TempOffset / 256))

        NoteImage(16) = CByte(AtmosPressure Mod 256)
        NoteImage(17) = CByte(Int(AtmosPressure / 256))

        NoteImage(18) = CByte(CInt(TagMode) Mod 256)
        NoteImage(19) = CByte(Int(CInt(TagMode) / 256))

        ' Mid returns an empty string past the end and Asc throws on it, so TagID and ProductionID
        ' must each hold at least six characters; extra characters are dropped.
        For inbyte = 0 To MAXIDLENGTH - 1
            NoteImage(20 + inbyte) = CByte(Asc(Mid(pTagID, inbyte + 1, 1)))
        Next

        ' Adds bit 7 for enabled sensors, the reverse of the masking in ExpandLifeNote; a type of
        ' 128 or more would overflow the byte once the flag is added.
        For inbyte = 0 To 7
            NoteImage(26 + inbyte) = CByte(pSensorTable(inbyte).Type)
            If pSensorTable(inbyte).Enabled Then NoteImage(26 + inbyte) = NoteImage(26 + inbyte) + &H80
        Next

        'Production ID information added
        For inbyte = 0 To 5
            NoteImage(34 + inbyte) = CByte(Asc(Mid(ProductionID, inbyte + 1, 1)))
        Next

        'Gee correction values added
        Dim Bytes() As Byte = BitConverter.GetBytes(pGeeX_Correction)
        For inbyte = 0 To Bytes.Count - 1
            NoteImage(51 + inbyte) = Bytes(inbyte)
        Next
        Bytes = BitConverter.GetBytes(pGeeY_Correction)
        For inbyte = 0 To Bytes.Count - 1
            NoteImage(59 + inbyte) = Bytes(inbyte)
        Next
        Bytes = BitConverter.GetBytes(pGeeZ_Correction)
        For inbyte = 0 To Bytes.Count - 1
            NoteImage(67 + inbyte) = Bytes(inbyte)
        Next
        ' The check reads the notebook again into a separate object and compares its tag ID with
        ' that of cLifeNote.
        If Lifeupdate = False Then
            If cLifeNote.CheckSameTag Then
                MsgBox("Tag may not be the same as the originally connected oneLifetime notebook may be corrupted", MsgBoxStyle.Critical)
                Return True
            End If
        End If
        ' Normal is called only on the failure branch below.
        HourGlass()
        If cComms.WriteData("Updating the Lifetime Notebook", cIDBlock.LifeNoteAddr, Size, 1, ClsComms.eMemLocation.Internal, NoteImage) = True Then
            Return True
        Else
            Normal()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Does nothing if FormExists reports a LIFENOTE form. Rows show the memory address, tag ID,
    ''' entries 1 to 12 of pLifeItems, the three corrections and the first cIDBlock.NoOfSensors
    ''' sensor slots, and the form is placed at the right edge of the ID block window. Both exits
    ''' return False.
    ''' </summary>
    Public Function Show() As Boolean
        Dim Entries(2) As String
        If FormExists("LIFENOTE") = True Then Exit Function
        frmLife = New frmGenList
        frmLife.Tag = "LIFENOTE"
        Entries(0) = "Entry"
        Entries(1) = "Dec Value"
        Entries(2) = "Hex Value"
        frmLife.headers(Entries)

        Entries(0) = "Resides in Internal memory at address"
        Entries(1) = cIDBlock.LifeNoteAddr.ToString
        Entries(2) = Hex(Entries(1))
        frmLife.AddLine(Entries)
        frmLife.SetItemColour(-1, Drawing.Color.Red)
        Entries(0) = "Tag ID"
        Entries(1) = TagID.ToString
        Entries(2) = Nothing
        frmLife.AddLine(Entries)
        ' Starts at 1 because the tag ID in entry 0 has its own row above.
        For x As Integer = 1 To pLifeItems.GetUpperBound(0)
            Entries(0) = LifeNoteDescriptions(x)
            Entries(1) = pLifeItems(x)
            ' Hex needs a numeric value; strings such as the date or the tag mode name make it
            ' throw, and those rows get an empty hex column.
            Try
                Entries(2) = Hex(Entries(1))
            Catch
                Entries(2) = Nothing
            End Try
            frmLife.AddLine(Entries)
        Next
        frmLife.AddBlankLine()
        Entries(0) = "Gee X Correction"
        Entries(1) = pGeeX_Correction.ToString
        Entries(2) = Nothing
        frmLife.AddLine(Entries)
        Entries(0) = "Gee Y Correction"
        Entries(1) = pGeeY_Correction.ToString
        Entries(2) = Nothing
        frmLife.AddLine(Entries)
        Entries(0) = "Gee Z Correction"
        Entries(1) = pGeeZ_Correction.ToString
        Entries(2) = Nothing
        frmLife.AddLine(Entries)
        frmLife.AddBlankLine()
        frmLife.ItemFormatSettings(Entries)
        frmLife.AddBlankLine()
        For sensor As Integer = 0 To cIDBlock.NoOfSensors - 1
            Entries(0) = "Sensor " & sensor & ", " & pSensorTable(sensor).MaxResolution & " bit max"
            Entries(1) = pSensorTable(sensor).Name
            Entries(2) = IIf(pSensorTable(sensor).Enabled = True, "Enabled", "Disabled").ToString
            frmLife.AddLine(Entries)
        Next
        frmLife.Text = "Lifetime Notebook"
        frmLife.SizeForm(350, 550)
        frmLife.Visible = True
        frmLife.Top = 0
        frmLife.Left = cIDBlock.frmIDShow.MyRight
        frmLife.Top = cIDBlock.frmIDShow.MyTop
        frmLife.AutoFit()
        Return False
    End Function

    ''' <summary>
    ''' Engineering mode writes every description with its decoded string and each sensor slot;
    ''' other modes write only tag ID, pressure range and active sensor count, taken from cLifeNote
    ''' rather than this object. Two blank lines end the section.
    ''' </summary>
    Public Sub CSV(ByRef fn As IO.StreamWriter)
        fn.WriteLine("The following data are the Lifetime notebook contents")
        If G_HostMode = eHostVersion.EngineeringMode Then
            For x As Integer = 0 To UBound(LifeNoteDescriptions)
                fn.WriteLine(LifeNoteDescriptions(x) & "," & pLifeItems(x))
            Next
            For sensor As Integer = 0 To cIDBlock.NoOfSensors - 1
                fn.Write("Sensor " & sensor & " = " & pSensorTable(sensor).Name & ", " & pSensorTable(sensor).MaxResolution & " bit max, ")
                fn.WriteLine(IIf(pSensorTable(sensor).Enabled = True, "Enabled", "Disabled"))
            Next
        Else
            fn.WriteLine("Tag ID," & cLifeNote.TagID)
            fn.WriteLine("Pressure Range ," & cLifeNote.PressureRange)
            fn.WriteLine("No of sensors ," & cLifeNote.ActiveSensors)
        End If
        fn.WriteLine()
        fn.WriteLine()

    End Sub
    ''' <summary>
    ''' Writes the raw image as it stands, without re-encoding the properties, so property edits
    ''' appear only once they are in pLifeNotedata. A write failure is rethrown as clsG5HostEx with
    ''' a mode-dependent message, without the original exception attached.
    ''' </summary>
    Public Sub BinDump(ByVal f As IO.BinaryWriter)
        Try
            f.Write(pLifeNotedata)
        Catch ex As Exception
            Dim msg As String = Nothing
            If G_HostMode = eHostVersion.EngineeringMode Then
                msg = "Problem writing the Lifetime Notebook binary data to the file"
            Else
                msg = "Problem writing binary data to file"
            End If
            Throw New clsG5HostEx(msg)
        End Try


    End Sub
    ''' <summary>
    ''' Reads 16-bit word number item, little-endian at bytes 2*item and 2*item+1: bytes 0x34 and
    ''' 0x12 give 0x1234 = 4660. The result is always 0 to 65535.
    ''' </summary>
    Private Function ConvertLNitem(ByVal item As Integer) As Integer
        Return pLifeNotedata(item * 2) + (pLifeNotedata(item * 2 + 1) * 256)
    End Function

    ''' <summary>
    ''' Reads the notebook into a new clsLifeNote, from the tag or from the file data as GetLifeNote
    ''' decides. Returns True both when that read returns True and when the tag IDs differ; False
    ''' means the new ID matches the one held by cLifeNote.
    ''' </summary>
    Public Function CheckSameTag() As Boolean
        Dim cSameTag As New clsLifeNote
        If cSameTag.GetLifeNote() = True Then Return True                    'if there's a communications error just carry on
        If cLifeNote.TagID <> cSameTag.TagID Then Return True       'This is a different tag

        Return False        'Don't abort

    End Function


    ''' <summary>
    ''' Any mode other than the two named ones, including values with no enum member, gives the
    ''' virgin tag text.
    ''' </summary>
    Public Function GetTagMode() As String
        Select Case TagMode
            Case eTagMode.Fast_Logging : Return "Dive logging"
            Case eTagMode.Standard : Return "Normal Logging"
            Case Else : Return "Virgin Tag 'Normal'"
        End Select
    End Function
    Public Property GeeX_Correction As Double
        Get
            Return pGeeX_Correction
        End Get
        Set(value As Double)
            pGeeX_Correction = value
        End Set
    End Property
    Public Property GeeY_Correction As Double
        Get
            Return pGeeY_Correction
        End Get
        Set(value As Double)
            pGeeY_Correction = value
        End Set
    End Property
    Public Property GeeZ_Correction As Double
        Get
            Return pGeeZ_Correction
        End Get
        Set(value As Double)
            pGeeZ_Correction = value
        End Set
    End Property
    ''' <summary>
    ''' Slots 0 to 7 hold 1 for an enabled sensor and 0 otherwise, since CInt(True) is -1 and Abs
    ''' turns it into 1; slots 8 to 15 copy values from cIDBlock plus the tag mode and pressure
    ''' range from cLifeNote.
    ''' </summary>
    Public Function TagSignature() As Single()
        Dim signature(15) As Single          'record defining tag's unique build   
        For x As Integer = 0 To 7
            signature(x) = Math.Abs(CInt(pSensorTable(x).Enabled))  'set bit as enabled or disabled
        Next
        signature(8) = cIDBlock.FirmwareVersionNo
        signature(9) = CInt(cLifeNote.TagMode)
        signature(10) = cIDBlock.NoOfChips
        signature(11) = cIDBlock.PagesPerChip
        signature(12) = cIDBlock.BytesPerPage     'set number of bytes per page 
        signature(13) = cIDBlock(0)         'set number of sectors 8192
        signature(14) = cLifeNote.PressureRange 'pressure range
        signature(15) = cIDBlock.TagType
        Return signature
    End Function
    Public Property PressureOffset As Integer
        Get
            Return pOffset
        End Get
        Set(value As Integer)
            pOffset = value
        End Set
    End Property
    Public Property PressureGain As Integer
        Get
            Return pGain
        End Get
        Set(value As Integer)
            pGain = value
        End Set
    End Property
    Public Property PressureRange As Integer
        Get
            Return pPressureRange
        End Get
        Set(value As Integer)
            pPressureRange = value
        End Set
    End Property
    Public Property FeedingSensor_Offset As Integer
        Get
            Return pFeedingSensor_Offset
        End Get
        Set(value As Integer)
            pFeedingSensor_Offset = value
        End Set
    End Property
    Public Property FeedingSensor_Gain As Integer
        Get
            Return pFeedingSensor_Gain
        End Get
        Set(value As Integer)
            pFeedingSensor_Gain = value
        End Set
    End Property

    Public Property CalDate As Date
        Get
            Return pCalDate
        End Get
        Set(value As Date)
            pCalDate = value
        End Set
    End Property
    Public Property CalTime As Integer
        Get
            Return pCalTime
        End Get
        Set(value As Integer)
            pCalTime = value
        End Set
    End Property
    Public Property TempOffset As Integer
        Get
            Return pTempOffset
        End Get
        Set(value As Integer)
            pTempOffset = value
        End Set
    End Property
    Public Property AtmosPressure As Integer
        Get
            Return pAtmospressure
        End Get
        Set(value As Integer)
            pAtmospressure = value
        End Set
    End Property
    ''' <summary>
    ''' Stored as a plain Integer, so any number cast to eTagMode is kept, named or not.
    ''' </summary>
    Public Property TagMode As eTagMode
        Get
            Return CType(pTagMode, eTagMode)
        End Get
        Set(value As eTagMode)
            pTagMode = CInt(value)
        End Set
    End Property
    Public Property TagID As String
        Get
            Return pTagID
        End Get
        Set(value As String)
            pTagID = value
        End Set
    End Property
    Public Property ProductionID As String
        Get
            Return pProductionID
        End Get
        Set(value As String)
            pProductionID = value
        End Set
    End Property
    ''' <summary>
    ''' Stays 0 until ExpandLifeNote first runs.
    ''' </summary>
    Public ReadOnly Property Size As UShort
        Get
            Return pLifeNotesize

        End Get
    End Property
    ''' <summary>
    ''' Only set by ExpandLifeNote outside production mode with a positive range; otherwise 0 or the
    ''' last computed value.
    ''' </summary>
    Public ReadOnly Property PressureDenom As Integer
        Get
            Return pPressureDenom
        End Get
    End Property

    ''' <summary>
    ''' Default property, so cLifeNote(x) gives the type of slot x; x must be 0 to 7.
    ''' </summary>
    Default Public ReadOnly Property SensorType(ByVal x As Integer) As eSensorType
        Get
            Return pSensorTable(x).Type
        End Get
    End Property
    Public ReadOnly Property SensorEnabled(ByVal x As Integer) As Boolean
        Get
            Return pSensorTable(x).Enabled
        End Get
    End Property
    Public ReadOnly Property SensorInitial(ByVal x As Integer) As String
        Get
            Return pSensorTable(x).ShortName
        End Get
    End Property
    Public ReadOnly Property SensorName(ByVal x As Integer) As String
        Get
            Return pSensorTable(x).Name
        End Get
    End Property
    Public ReadOnly Property SensorDimension(ByVal x As Integer) As String
        Get
            Return pSensorTable(x).Dimension
        End Get
    End Property
    Public ReadOnly Property SensorMaxResolution(ByVal x As Integer) As Integer
        Get
            Return pSensorTable(x).MaxResolution
        End Get
    End Property
    ''' <summary>
    ''' Counted only by ExpandLifeNote.
    ''' </summary>
    Public ReadOnly Property ActiveSensors As Integer
        Get
            Return pActiveSensors
        End Get
    End Property
    Public ReadOnly Property AccelType As Integer
        Get
            Return pAcceltype
        End Get
    End Property
    ''' <summary>
    ''' Changes only the in-memory slot: ActiveSensors and AccelType are not recomputed, and nothing
    ''' reaches the tag until SetLifeNote packs the table. An index above 7 throws.
    ''' </summary>
    Public Sub EnableSensor(ByVal index As UShort, ByVal enable As Boolean)
        If enable = True Then
            pSensorTable(index).Enabled = True
        Else
            pSensorTable(index).Enabled = False
        End If
    End Sub

End Class
