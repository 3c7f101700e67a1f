' Shared helpers for an MDI host: finding and closing forms by Tag, resetting the global data
' objects and loading a binary file into them, file-stream factories, message-box wrappers, and
' conversion of raw sensor ADC counts into engineering units. OpenBinaryFile drives the load. It
' closes every MDI child and replaces the globals, fills G_abFileData, then calls each object's
' parser in turn, stopping at the first that returns True. The conversion functions read shared
' state from cIDBlock, cLifeNote and cDeploynote, so their results depend on those objects already
' holding the loaded file's data.
Imports System.IO
Imports System.IO.BinaryReader
Imports System.IO.BinaryWriter
Imports Microsoft.VisualBasic

Imports G5_Host.mdGlobals
Imports G5_Host.mdDownload

Module mdUtils

    ''' <summary>
    ''' Tag is compared with Is, which tests reference identity, so a tag string built at run time
    ''' with equal text does not match. Only the first match counts, and a minimized match is
    ''' restored as a side effect.
    ''' </summary>
    Public Function FormExists(ByVal tag As String) As Boolean
        Dim frm As Form

        For Each frm In My.Application.OpenForms
            If frm.Tag Is tag Then
                If frm.WindowState = FormWindowState.Minimized Then
                    frm.WindowState = FormWindowState.Normal
                End If
                FormExists = True
                Exit Function
            End If
        Next

        FormExists = False

    End Function


    ''' <summary>
    ''' Uses the same identity match as FormExists and returns Nothing when no open form carries the
    ''' tag.
    ''' </summary>
    Public Function FormReference(ByVal tag As String) As Form
        Dim frm As Form

        For Each frm In My.Application.OpenForms
            If frm.Tag Is tag Then
                FormReference = frm
                Exit Function
            End If
        Next

        FormReference = Nothing

    End Function


    'Calling form specifies tag name fo form of interest.
    'If form of interest is open then close it
    Public Sub IfFormExistsClose(ByVal caller As String, ByVal frmTag As String)
        Dim frm As Form


        ' Only MDI children of frmMDIMain are searched here, unlike the two functions above, which
        ' scan every open form.
        For Each frm In frmMDIMain.MdiChildren
            If frm.Tag Is frmTag Then
                ' The target tag already matched, so this is true only when the caller itself is
                ' the target; the caller is left open.
                If frm.Tag Is caller Then Exit Sub
                frm.Dispose()
                frm.Close()
                ' Only the first child with the tag is closed.
                Exit Sub
            End If
        Next

    End Sub


    ''' <summary>
    ''' Closes every MDI child of the main form; the result is always False.
    ''' </summary>
    Public Function CloseAllForms() As Boolean

        Dim frm As Form

        For Each frm In frmMDIMain.MdiChildren
            frm.Close()
        Next

        CloseAllForms = False

    End Function

    'This sub will cancel all deployment related dialogs
    Public Sub CancelDeployment(ByVal CallingFormTag As String)

        IfFormExistsClose(CallingFormTag, "CALENDAR")
        IfFormExistsClose(CallingFormTag, "DEPLOY")
        IfFormExistsClose(CallingFormTag, "BLOCKSETUP")
        IfFormExistsClose(CallingFormTag, "MISSION_PARAMETERS")
        IfFormExistsClose(CallingFormTag, "MISSIONBLOCKS")
        IfFormExistsClose(CallingFormTag, "WIZARD")
        IfFormExistsClose(CallingFormTag, "EXPANDED LIST")
        ' Form_Disable sets Enabled to its argument, so True turns the main menus back on after
        ' the dialogs close.
        Form_Disable(True)
    End Sub


    'When connecting to a new file, need to reset all objects such that
    'we don't accidently load some old data from the previous file 
    Public Sub ResetAllObjects(Optional ByVal QuickConnect As Boolean = False)

        cIDBlock = New clsIDBlock
        cRam = New clsRam
        cLifeNote = New clsLifeNote
        cDiary = New clsDiary
        ' A quick connect keeps the existing deployment note instead of replacing it.
        If Not QuickConnect Then cDeploynote = New clsDeployNote
        cDiveLogs = New clsDiveLogs
        cCalTables = New clsCalTables

    End Sub

    ''' <summary>
    ''' Stores the directory part of the path given, so a file path such as C:\data\run1.bin stores
    ''' C:\data; a folder path without a trailing separator stores its parent. The result is always
    ''' False.
    ''' </summary>
    Public Function SetLastFolder(ByVal folder As String) As Boolean
        My.Settings.LastFolder = Path.GetDirectoryName(folder)
        SetLastFolder = False
    End Function

    Public Function GetLastFolder() As String
        GetLastFolder = My.Settings.LastFolder
    End Function

    ''' <summary>
    ''' s is a Short, so the longest wait is 32767 ms, and the Timer rejects an Interval below 1.
    ''' </summary>
    Public Sub Delay(ByVal s As Short) 'ms
        ' Each call waits on its own timer, so a call made from an event handled during the wait
        ' does not end or replace this one.
        Dim t As New Timer
        AddHandler t.Tick, AddressOf t_Tick
        t.Tag = "Delay"
        t.Interval = s 'delay in ms
        t.Enabled = True
        t.Start()
        ' DoEvents lets other UI events run while waiting, so handlers may call Delay again
        ' before the tick clears the tag.
        Do While t.Tag Is "Delay"
            ' The loop ends when t_Tick clears this timer's Tag; the literal "Delay" is the same
            ' interned object assigned above, so the Is test holds until then.
            My.Application.DoEvents()
        Loop

        t = Nothing
    End Sub

    ''' <summary>
    ''' Stops the timer and clears its Tag, which releases the wait loop of the Delay call that owns
    ''' this timer.
    ''' </summary>
    Private Sub t_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim t As Timer = CType(sender, Timer)
        t.Stop()
        t.Enabled = False
        t.Tag = Nothing

    End Sub


    ''' <summary>
    ''' Pairs with Normal, which puts the arrow cursor back on the main form.
    ''' </summary>
    Sub HourGlass()
    '__________________
        frmMDIMain.Cursor = Cursors.WaitCursor
    End Sub

    Sub Normal()
    '__________________
        frmMDIMain.Cursor = Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Builds day-month-year with zero padding, so day 5 of month 3 gives "05-03-" followed by the
    ''' four-digit year.
    ''' </summary>
    Function GetNowDate() As String
    '______________________________________
        Dim day As String
        Dim month As String
        Dim year As String

        day = Format(Now.Day, "00")
        month = Format(Now.Month, "00")
        year = Format(Now.Year, "0000")
        GetNowDate = day & "-" & month & "-" & year

    End Function


    Function GetUserValue(ByVal Prompt As String, ByVal Title As String, ByVal Min As Integer, ByVal Max As Integer) As Integer
        '_______________________________________________________________________________________________________________________

        Dim input As Integer
        Dim litMinMax As String

        litMinMax = "Min Value = " & Min & ", Max Value = " & Max

        Do
            ' Val returns 0 for cancelled, empty or non-numeric input, which is accepted only when
            ' 0 lies in Min..Max; otherwise the prompt repeats. A fractional entry is rounded on
            ' assignment to Integer, so 7.5 becomes 8.
            input = Val(InputBox(Prompt & vbCrLf & litMinMax, Title, Min.ToString, -1, -1))
            If input < Min Or input > Max Then
                G_msgboxrslt = MsgBox("Value is outside limits", MsgBoxStyle.Information)
            Else
                Exit Do
            End If
        Loop Until input >= Min AndAlso input <= Max

        GetUserValue = input

    End Function

    ''' <summary>
    ''' Pairs a new GUID string with its String.GetHashCode value and shows and copies the text
    ''' "guid = hash".
    ''' </summary>
    Sub CreateLicenseKey()

        Dim s As String
        s = System.Guid.NewGuid.ToString()
        Dim h As Integer
        h = s.GetHashCode()
        Clipboard.SetText(s & " = " & h.ToString)
        MsgBox(s & " = " & h.ToString & vbCrLf & "NOTE:- These codes have also been placed on the clipboard", MsgBoxStyle.Information, "New License Created")
    End Sub


    Function GetHostVersionNumber() As String

        Dim v As Version

        v = My.Application.Info.Version
        ' Printed as Major.Minor.Build.Revision, so 1.2.3.4 gives V1.2.3.4.
        GetHostVersionNumber = "V" & v.Major.ToString & "." & v.Minor.ToString & "." & v.Build.ToString & "." & v.Revision.ToString

    End Function

    'Binary file has been selected for reading
    Sub OpenBinaryFile(ByVal bfn As String, Optional ByVal IDOnly As Boolean = False)

        Dim fd As FileStream
        Dim br As BinaryReader

        'Save name and path in comms object
        cComms.SourceFileName = bfn

        ' Every MDI child is closed and every global object replaced before any bytes are read.
        CloseAllForms()
        ResetAllObjects()

        ' This open is outside any Try, so a missing or locked file throws to the caller.
        fd = New FileStream(bfn, FileMode.Open)
        br = New BinaryReader(fd)
        ' When GetIDBlock runs, the shared buffer G_abFileData holds only the ID block bytes.
        G_abFileData = br.ReadBytes(cIDBlock.Size)

        'Validate ID Block
        If Not cIDBlock.GetIDBlock() Then

            Try
                ' The buffer is reread from the start to span the ID block, RAM, life note and
                ' TimeSeriesOffset bytes. ReadBytes returns fewer bytes at end of stream instead
                ' of throwing.
                br.BaseStream.Seek(0, SeekOrigin.Begin)
                G_abFileData = br.ReadBytes(cIDBlock.Size + cIDBlock.RamSize + cLifeNote.LIFENOTE_SIZE + cIDBlock.TimeSeriesOffset)

            Catch ex As Exception
                br.Close()
                Exit Sub
            End Try

            'Validate Ram
            If cRam.GetRam Then
                ' A True result from a parser ends the load here; the same pattern repeats for
                ' each later section, so the connection flags below are set only when every check
                ' passes.
                br.Close()
                Exit Sub
            End If

            'Validate Life note
            If cLifeNote.GetLifeNote Then
                br.Close()
                Exit Sub
            End If

            'Reading IDBlock only?
            If Not IDOnly Then

                'Validate Diary
                If cDiary.GetDiary(8192) Then
                    br.Close()
                    Exit Sub
                End If

                'Validate deployment Note
                If cDeploynote.GetDeployNote() Then
                    br.Close()
                    Exit Sub
                End If

                'Validate Deployment settings
                If cDiveLogs.GetDiveIndex(br) Then
                    br.Close()
                    Exit Sub
                End If

                'Validate Calibration Tables
                cCalTables.Get_Cal_Tables(br)

                ' The dive index and calibration tables are read through br rather than from the
                ' buffer, so the reader stays open until both have run. The result of
                ' Get_Cal_Tables is not checked.
                br.Close()

                ' Marks the source as a binary file rather than a live tag; this is reached only
                ' when IDOnly is False.
                cComms.TagConnected = False
                cComms.BinaryFileConnected = True

            End If

        End If

        ' Reached on every path that falls through, including after the close above; closing a
        ' BinaryReader twice does not throw.
        br.Close()

    End Sub

    Function DecipherSensors(ByVal s As Byte) As String

        Dim Y As String
        Dim i As Byte

        Y = Nothing

        ' In calibration mode with firmware 3.8 or later the bit mask is ignored. And evaluates
        ' both operands here.
        If cDeploynote.DeploymentMode = clsDeployNote.eDeploymentMode.Calibration And cIDBlock.FirmwareVersionNo >= 3.8F Then
            Y = "B-P-T"
        Else
            For i = 0 To 7
                ' Each set bit i appends SensorInitial(i) and a dash, so s = 5 (bits 0 and 2)
                ' gives the initials for sensors 0 and 2, each followed by "-". s = 0 leaves the
                ' result Nothing.
                If s And (2 ^ i) Then
                    Y &= cLifeNote.SensorInitial(i) & "-"
                End If
            Next
        End If

        Return Y

    End Function

    '----------------------------------------------------------------------------------
    ' Name: FileInUse()
    ' Purpose: Check if file is in use by trying to open it exclusivly
    ' Logic: 1. Try to open file for reading and writing using share read, write as exclusive
    ' if this fails, exit out and return true
    ' 2. Close file
    '----------------------------------------------------------------------------------
    Function FileInUse(ByVal FileName As String) As Boolean
        Dim hdlFile As Integer


        ' A file that does not exist is reported as not in use; any failure to open it
        ' exclusively, access denial included, counts as in use.
        If System.IO.File.Exists(FileName) Then
            Try
                hdlFile = FreeFile()
                FileOpen(hdlFile, FileName, OpenMode.Binary, OpenAccess.ReadWrite, OpenShare.LockReadWrite)
                FileClose(hdlFile)
            Catch ex As Exception
                FileInUse = True
                Exit Function
            End Try
        End If

        FileInUse = False

    End Function


    Public Function GetFileName(ByVal filetype As String) As String

        Dim filter As String
        Dim fd As OpenFileDialog
        Dim success As DialogResult


        'Put user filetype into filter
        filter = Replace("??? files|*.???", "???", filetype)

        'Setup dialog box
        fd = New OpenFileDialog
        fd.InitialDirectory = GetLastFolder()
        fd.Filter = filter
        success = fd.ShowDialog()
        If success = Windows.Forms.DialogResult.OK Then
            ' Updates the saved folder directly with the chosen file's directory, the same value
            ' SetLastFolder would store; a cancelled dialog returns Nothing and leaves the setting
            ' unchanged.
            My.Settings.LastFolder = Path.GetDirectoryName(fd.FileName)
            GetFileName = fd.FileName
        Else
            GetFileName = Nothing
        End If

    End Function

    ''' <summary>
    ''' Shows a message and returns Nothing on failure, so callers must test the result and close
    ''' the writer themselves.
    ''' </summary>
    Function CreateTextFileForWriting(ByVal filename As String) As StreamWriter

        Dim sw As StreamWriter
        sw = Nothing

        Try
            sw = New StreamWriter(filename, False) 'Overwite contents 
        Catch ex As Exception
            MsgBox("Failed to create" & filename & " for writing")
        End Try

        CreateTextFileForWriting = sw

    End Function

    Function OpenTextFileForAppending(ByVal filename As String) As StreamWriter

        Dim sw As StreamWriter

        Try
            ' Append mode creates the file when it does not exist.
            sw = New StreamWriter(filename, True)  'Add to end of existing file
        Catch ex As Exception
            MsgBox("Failed to open" & filename & " for writing")
            sw = Nothing
        End Try

        OpenTextFileForAppending = sw

    End Function

    Function OpenTextFileForRead(ByVal filename As String) As StreamReader

        Dim sr As StreamReader

        Try
            sr = New StreamReader(filename)
        Catch ex As Exception
            MsgBox("Failed to open " & filename & " for reading")
            sr = Nothing
        End Try

        OpenTextFileForRead = sr

    End Function


    'Create file or if file already exists overwrite it
    Function CreateBinaryFileForWrite(ByVal filename As String) As BinaryWriter
        ' FileMode.Create truncates an existing file to zero length.
        Dim bw As BinaryWriter
        Dim fs As FileStream

        Try
            fs = New FileStream(filename, FileMode.Create)
            bw = New BinaryWriter(fs)
        Catch ex As Exception
            MsgBox("Could not create file for writing" & vbCrLf & ex.Message)
            bw = Nothing
        End Try

        CreateBinaryFileForWrite = bw

    End Function

    Function OpenBinaryForAppend(ByVal filename As String) As BinaryWriter

        Dim bw As BinaryWriter
        Dim fs As FileStream

        Try
            ' Append mode opens the stream write-only, positioned at the end, and creates a
            ' missing file.
            fs = New FileStream(filename, FileMode.Append)
            bw = New BinaryWriter(fs)
        Catch ex As Exception
            MsgBox("Could not open file")
            bw = Nothing
        End Try

        OpenBinaryForAppend = bw

    End Function

    Function OpenBinaryForRead(ByVal filename As String) As BinaryReader

        Dim br As BinaryReader
        Dim fs As FileStream

        Try
            ' FileStream opens in this mode with read-write access, so a read-only file fails here
            ' and Nothing is returned.
            fs = New FileStream(filename, FileMode.Open)
            br = New BinaryReader(fs)
        Catch ex As Exception
            MsgBox("Failed to open binary file for reading")
            br = Nothing
        End Try

        OpenBinaryForRead = br

    End Function

    Sub Form_Disable(ByVal Enable_Disable As Boolean)

        With frmMDIMain
            .MenuBar.Enabled = Enable_Disable
            .FileMenu.Enabled = Enable_Disable
            .TagToolStripMenuItem.Enabled = Enable_Disable
            .DeployToolStripMenuItem.Enabled = Enable_Disable
            ' Outside ProductionMode the settings menu follows the argument; in production it
            ' keeps whatever state it already has.
            If G_HostMode <> eHostVersion.ProductionMode Then .SettingsToolStripMenuItem.Enabled = Enable_Disable
            .Mnu_View.Enabled = Enable_Disable
            .pnlMenuBar.Enabled = Enable_Disable
        End With

    End Sub

    Public Function TagMustBeConnectedMessage() As DialogResult

        TagMustBeConnectedMessage = InformationMessage("Tag must be connected.")

    End Function

    Public Function WarningMessage(ByVal prompt As String) As DialogResult

        WarningMessage = MessageBox.Show(prompt, "Warning", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

    End Function

    Public Function ErrorMessage(ByVal prompt As String) As DialogResult

        ErrorMessage = MessageBox.Show(prompt, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Function

    Public Function InformationMessage(ByVal prompt As String) As DialogResult

        InformationMessage = MessageBox.Show(prompt, "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Function

    Public Function CriticalMessage(ByVal prompt As String) As DialogResult

        ' The only wrapper offering OK and Cancel, so callers must check the returned
        ' DialogResult.
        CriticalMessage = MessageBox.Show(prompt, "Critical Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Error)

    End Function

    Public Sub Convert2Eng(ByRef s As SensorInfo)

        Dim i As Integer

        ' The loop runs over the bounds of EngValues, so SampleSet must hold at least as many
        ' entries.
        For i = 0 To s.EngValues.GetUpperBound(0)
            s.EngValues(i) = ADC2Eng(s.SampleSet(i), s.SensorType)
        Next

    End Sub

    ''' <summary>
    ''' A sensor type with no case returns 0, the default Single value. The battery case uses the
    ''' same formula as ADC2Volts.
    ''' </summary>
    Function ADC2Eng(ByVal adc As Integer, ByVal type As eSensorType) As Single

        Select Case type

            Case eSensorType.eBattery
                ADC2Eng = adc * G_ADC_REFERENCE_VOLTAGE / 2048.0F

            Case eSensorType.ePressure, eSensorType.eAuxPressure
                ADC2Eng = ADC2Pressure(adc)

            Case eSensorType.eTemperature
                ADC2Eng = ADC2Temperature(adc)

            Case eSensorType.eChipTemp
                '0.00061035156 is 1/1638.4
                ADC2Eng = (0.00061035156F * adc - 0.986) / 0.00355


            Case eSensorType.eFeeding 'Pre V3.6 G5
                ADC2Eng = adc

            Case eSensorType.eXaxis8bit, eSensorType.eYaxis8bit, eSensorType.eZaxis8bit
                ADC2Eng = Accel(adc)

            Case eSensorType.eXaxis12bit, eSensorType.eYaxis12bit, eSensorType.eZaxis12bit
                ' 12-bit axes use AccelHighRes on firmware below 3.8 and Accel16bit from 3.8 on.
                If cIDBlock.FirmwareVersionNo < 3.8F Then
                    ADC2Eng = AccelHighRes(adc)
                Else
                    ADC2Eng = Accel16bit(adc)
                End If

            Case eSensorType.eGyrox, eSensorType.eGyroy, eSensorType.eGyroz
                ADC2Eng = Gyro12bit(adc)

        End Select

    End Function

    Function ADC2Volts(ByVal ADC As Integer) As Single
        ADC2Volts = ADC * G_ADC_REFERENCE_VOLTAGE / 2048.0F
    End Function

    Function ADC2Temperature(ByVal ADC As Integer) As Single
        ' ADC / 64 is floating-point division, so 1600 gives 25 before the offset is subtracted.
        Return (ADC / 64) - cLifeNote.TempOffset
    End Function

    Function ADC2Pressure(ByVal ADC As Integer) As Single

        If cIDBlock.PressureSensorType = ePressureSensorType.eI2C_Digital Then
            ' The count is scaled by 16 and centred on 16384, so ADC 1024 gives 0 and ADC 2048
            ' gives half of PressureRange.
            Return ((((ADC * 16) - 16384) * cLifeNote.PressureRange) / 32768)
        Else
            Return (ADC / cLifeNote.PressureDenom) - 10.13
        End If

    End Function


    Function Accel(ByVal ADC As Integer) As Single

        ' Assigning the Double quotient to an Integer rounds to nearest even, so 24 becomes 2.
        ' Values above 127 are treated as negative, so 4000 becomes 250 and gives (250 - 256) *
        ' 0.018 = -0.108.
        ADC = ADC / 16        'Rerange 12bit number to 8 bits
        If ADC > 127 Then
            Accel = (ADC - 256) * 0.018
        Else
            Accel = (ADC * 0.018)
        End If

    End Function


    Function AccelHighRes(ByVal G As Integer) As Single

        ' This is a 12-bit two's-complement sign extension, so 4095 becomes -1 and gives -0.001 at
        ' G2_0. An unlisted range returns 0.
        G = If(G > 2047, G - 4096, G)
        Select Case cDeploynote.GRange
            Case eMMA_Grange.G2_0
                AccelHighRes = (G * 0.001)
            Case eMMA_Grange.G4_0
                AccelHighRes = (G * 0.002)
            Case eMMA_Grange.G8_0
                AccelHighRes = (G * 0.004)
            Case eMMA_Grange.G24_0
                AccelHighRes = (G * 0.012)
        End Select

    End Function

    Function Accel16bit(ByVal G As Integer) As Single

        ' The 12-bit count is widened to 16 bits and then sign-extended, so 4095 becomes 65520 and
        ' then -16, which gives -16 * 4 / 65536 = -0.0009765625 at G2_0. An unlisted range returns
        ' 0.
        G = G * 16
        G = If(G >= 32768, G - 65536, G)
        Select Case cDeploynote.GRange
            Case eMMA_Grange.G2_0
                Accel16bit = (G * 4 / 65536)
            Case eMMA_Grange.G4_0
                Accel16bit = (G * 8 / 65536)
            Case eMMA_Grange.G8_0
                Accel16bit = (G * 16 / 65536)
            Case eMMA_Grange.G24_0
                Accel16bit = (G * 32 / 65536)
        End Select

    End Function


    Function Gyro12bit(ByVal G As Integer) As Single

        'Gyro range is 2 degrees to 500 degrees per second (default)

        G = G * 16
        ' This uses the same widening and sign extension as Accel16bit, so 2048 becomes -32768 and
        ' gives -250 at YawRate500. An unlisted rate returns 0.
        G = If(G >= 32768, G - 65536, G)
        Select Case cDeploynote.GyroRange

            Case eMMA_GyroYawRates.YawRate500
                Gyro12bit = (G * 500 / 65536)

            Case eMMA_GyroYawRates.YawRate1000
                Gyro12bit = (G * 1000 / 65536)

            Case eMMA_GyroYawRates.YawRate2000
                Gyro12bit = (G * 2000 / 65536)

            Case eMMA_GyroYawRates.YawRate4000
                Gyro12bit = (G * 4000 / 65536)

        End Select


    End Function


End Module
