' Holds four device compensation tables (temperature, pressure, T on P and clock) as raw byte
' images. It loads them either from the connected tag or from an already opened image file. It
' then writes them back out as raw bytes, as a grid of hex-indexed signed values, or as CSV text.
' Get_Cal_Tables fills the arrays that BinDump and CSV read, so a load must come first; Show runs
' that load itself when no source file is set. Entries are little-endian two's-complement words:
' 16-bit for the three large tables and 32-bit for the clock table.
Imports System.IO
Imports System.Convert
Imports System.Double

Public  Class clsCalTables
       ''' <summary>
       ''' Sizes are in bytes. 8192 bytes give 4096 16-bit entries, and 256 bytes give 64 32-bit
       ''' entries.
       ''' </summary>
       Public Const CLOCK_TABLE_SIZE As Integer = 256
       Public Const CAL_TABLE_SIZE As Integer = 8192
    ''' <summary>
    ''' Each buffer is replaced wholesale by a file load, and ReadBytes can return a shorter array
    ''' if the stream ends early.
    ''' </summary>
    Dim pTempComp() As Byte = New Byte(CAL_TABLE_SIZE - 1) {}
    Dim pPressureComp() As Byte = New Byte(CAL_TABLE_SIZE - 1) {}
    Dim pTonPComp() As Byte = New Byte(CAL_TABLE_SIZE - 1) {}
    Dim pClockComp() As Byte = New Byte(CLOCK_TABLE_SIZE - 1) {}

    ''' <summary>
    ''' With no source file set, reads each table from internal memory at its cIDBlock address. A
    ''' True result from GetSectorBlockBinary throws clsG5HostEx, and the progress form advances one
    ''' step per table. Otherwise binfile must be open on the image file, and the four tables are
    ''' read back to back.
    ''' </summary>
    Function Get_Cal_Tables(Optional ByRef binfile As BinaryReader = Nothing) As Boolean
        Dim ReadFailure As New clsG5HostEx
        If cComms.SourceFileName = Nothing Then
            If cComms.GetSectorBlockBinary("Reading Data ", cIDBlock.TemperatureTableAddr, CAL_TABLE_SIZE, 1, ClsComms.eMemLocation.Internal, pTempComp) Then
                Throw ReadFailure
            End If
            FrmWorkingForm.UpdateProgress(1)
            If cComms.GetSectorBlockBinary("Reading Data ", cIDBlock.PressureTableAddr, CAL_TABLE_SIZE, 1, ClsComms.eMemLocation.Internal, pPressureComp) Then
                Throw ReadFailure
            End If
            FrmWorkingForm.UpdateProgress(2)
            If cComms.GetSectorBlockBinary("Reading Data ", cIDBlock.TonPTableAddr, CAL_TABLE_SIZE, 1, ClsComms.eMemLocation.Internal, pTonPComp) Then
                Throw ReadFailure
            End If
            FrmWorkingForm.UpdateProgress(3)
            If cComms.GetSectorBlockBinary("Reading Data ", cIDBlock.ClockTableAddr, CLOCK_TABLE_SIZE, 1, ClsComms.eMemLocation.Internal, pClockComp) Then
                Throw ReadFailure
            End If
            FrmWorkingForm.UpdateProgress(4)
        Else


            ' The tables start right after the ID block, RAM, life note and tag data, so any
            ' change to those sizes moves this offset.
            binfile.BaseStream.Position = cIDBlock.Size + cIDBlock.RamSize + cLifeNote.Size + cIDBlock.TotalTagBytes

            ' Read order must match BinDump's write order: temperature, pressure, T on P, clock.
            pTempComp = binfile.ReadBytes(pTempComp.Length)
            pPressureComp = binfile.ReadBytes(pPressureComp.Length)
            pTonPComp = binfile.ReadBytes(pTonPComp.Length)
            pClockComp = binfile.ReadBytes(pClockComp.Length)

        End If

    End Function

    ''' <summary>
    ''' Writes the raw tables in the same order Get_Cal_Tables reads them from an image file, with
    ''' no header or length prefix.
    ''' </summary>
    Function BinDump(ByVal f As BinaryWriter) As Boolean

        Try
            f.Write(pTempComp, 0, pTempComp.Length)
            f.Write(pPressureComp, 0, pPressureComp.Length)
            f.Write(pTonPComp, 0, pTonPComp.Length)
            f.Write(pClockComp, 0, pClockComp.Length)
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Tnum 27 to 30 selects pressure, temperature, T on P or clock. Each entry of width bytes
    ''' becomes one cell, with Columns cells per row.
    ''' </summary>
    Sub Show(ByVal Tnum As Integer)
        Dim c() As Byte = Nothing
        Dim End_Byte As Integer
        ' A loaded image file already holds its tables; only a connected tag is read here.
        If cComms.SourceFileName = Nothing Then Get_Cal_Tables()
        Dim calTable As New frmGenList
        Dim Columns As Integer
        Dim LineString() As String
        Dim Col As Integer
        Dim tmp As Integer
        Dim width As Integer
        Dim s As Byte

        Select Case Tnum
            Case 27
                c = pPressureComp
                calTable.Text = "Pressure Compensation Table"
                calTable.Tag = "PRESSURE"
                Columns = 16
                End_Byte = CAL_TABLE_SIZE
                width = 2
                c = cCalTables.pPressureComp
            Case 28
                c = pTempComp
                calTable.Text = "Temperature Compensation Table"
                calTable.Tag = "TEMPERATURE"
                Columns = 16
                End_Byte = CAL_TABLE_SIZE
                width = 2
            Case 29
                c = pTonPComp
                calTable.Text = "T on P Compensation Table"
                calTable.Tag = "TONP"
                Columns = 64
                End_Byte = CAL_TABLE_SIZE
                width = 2
            Case 30
                c = pClockComp
                calTable.Text = "Clock Compensation Table"
                calTable.Tag = "CLOCK"
                calTable.SizeForm(400, 140)
                Columns = 8
                End_Byte = CLOCK_TABLE_SIZE
                width = 4
        End Select

        ' Element 0 is the row label column. The headers are the hex offsets 0 to Columns-1 within
        ' a row.
        ReDim LineString(Columns)
        LineString(0) = Nothing
        For col = 1 To Columns
            LineString(col) = Hex(col - 1)
        Next col
        calTable.headers(LineString)
        tmp = 0
        LineString(0) = 0
        For i As Integer = 0 To End_Byte - 1 Step width
            LineString(tmp + 1) = 0
            ' s is all ones when the top byte's sign bit is set. XORing each byte with it yields
            ' the magnitude minus one of a negative value. For example, bytes FE FF give 01 and
            ' 00, which sum to 1, and the branch below shows -2.
            s = IIf(c(i + width - 1) > 127, 255, 0)
            For k As Integer = 0 To width - 1
                LineString(tmp + 1) = CDbl(LineString(tmp + 1)) + (c(i + k) Xor s) * Math.Pow(256, k)
            Next
            If s <> 0 Then
                ' + binds tighter than &, so one is added before the minus sign is prefixed.
                LineString(tmp + 1) = "-" & CDbl(LineString(tmp + 1)) + 1
            End If

            tmp = tmp + 1
            ' Each table splits evenly into rows (4096/16, 4096/64 and 64/8), so no partial row is
            ' left unadded.
            If tmp = Columns Then
                calTable.AddLine(LineString)
                ' The label is the entry index of the next row's first cell, in hex; for example,
                ' it is "10" after the first 16-column row.
                LineString(0) = Hex(calTable.lvWindow.Items.Count * Columns)
                tmp = 0
            End If
        Next
        calTable.Show()
        calTable.SizeForm(634, 304)
        calTable.AutoFit()
        calTable = Nothing
    End Sub

    ''' <summary>
    ''' Only in engineering mode, appends the tables as signed decimal text. The large tables are
    ''' written 16 values per line and the clock table 8 per line.
    ''' </summary>
    Sub CSV(ByRef fn As StreamWriter)
        Dim Tmp As Long
        Dim count As Integer

        If G_HostMode = eHostVersion.EngineeringMode Then
            fn.WriteLine()
            fn.WriteLine("**** Calibration tables follow ****")
            fn.WriteLine("Temperature Compensation Table")
            For i As Integer = 0 To UBound(pTempComp) Step 2
                fn.Write(BitConverter.ToInt16(pTempComp, i))
                count = count + 1
                If count < 16 Then
                    fn.Write(" , ")
                Else
                    fn.WriteLine()
                    count = 0
                End If
            Next
            fn.WriteLine()
            fn.WriteLine("Pressure Compensation Table")
            ' count is not reset here; after 4096 values it has already returned to zero, so this
            ' table starts on a fresh line.
            For i As Integer = 0 To UBound(pPressureComp) Step 2
                fn.Write(BitConverter.ToInt16(pPressureComp, i))
                count = count + 1
                If count < 16 Then
                    fn.Write(" , ")
                Else
                    fn.WriteLine()
                    count = 0
                End If
            Next
            fn.WriteLine()
            fn.WriteLine("T on P Compensation Table")
            count = 0
            For i As Integer = 0 To UBound(pTonPComp) Step 2
                Tmp = pTonPComp(i) + pTonPComp(i + 1) * 256
                ' Unsigned words above 32767 are negative in two's complement, and 65536 minus the
                ' value gives the magnitude; for example, 65534 prints -2.
                If Tmp > 32767 Then
                    Tmp = CInt(System.Math.Pow(2, 16) - Tmp)
                    fn.Write("-" & Tmp)
                Else
                    fn.Write(Tmp)
                End If
                count = count + 1
                If count < 16 Then
                    fn.Write(" , ")
                Else
                    fn.WriteLine()
                    count = 0
                End If
            Next
            fn.WriteLine()
            fn.WriteLine("Clock Compensation Table")
            count = 0
            For i As Integer = 0 To UBound(pClockComp) Step 4
                ' The Double multipliers keep 255 * 16777216 from overflowing Integer arithmetic
                ' before the sum is stored in the Long.
                Tmp = pClockComp(i) * 1.0 + pClockComp(i + 1) * 256.0 + pClockComp(i + 2) * 65536.0 + pClockComp(i + 3) * 16777216.0
                ' This is the same two's-complement fold at 32 bits; for example, 4294967295
                ' prints -1.
                If Tmp > 2147483647 Then
                    Tmp = CLng(System.Math.Pow(2, 32) - Tmp)
                    fn.Write("-" & Tmp)
                Else
                    fn.Write(Tmp)
                End If
                count = count + 1
                If count < 8 Then
                    fn.Write(" , ")
                Else
                    fn.WriteLine()
                    count = 0
                End If
            Next

        End If

    End Sub

End Class
