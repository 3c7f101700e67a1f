' Tag.vb - stands in for the memory of the G5 data-logging tag: its internal 64 KB address
' space (RAM 0x200.., ID block 0x1000, life note, calibration tables), its external data flash,
' the real-time clock kept in RAM, the ADC buffer and the time-series logging of a deployed tag.
' A plain stand-in, not the tag's firmware. Layouts follow shared/tag-spec.md, which was
' derived from the host code in src/ (section numbers below refer to it).

Public Class Tag
    Public Const IdAddr As Integer = &H1000
    Const RamBase As Integer = &H200
    Const ClockSec As Integer = &H207     ' seconds, counting down 60..1
    Const ClockMin As Integer = &H20A     ' minutes left in the day, 1440..1 (LE word)
    Const ClockDay As Integer = &H20C     ' days since 2000-01-01 (LE word)
    Const GFlags As Integer = &H20E       ' bit 7 GOODRAM = logging on
    Shared ReadOnly Datum As New DateTime(2000, 1, 1)

    ' Proposed 1 MB stand-in ID block (spec 3.3): firmware 3.90, hardware word 0xC200, RamSize 2048,
    ' 4096 pages x 256 B, deploy note page 256, time series page 257, TotalTagBytes 0x100000.
    Shared ReadOnly VirginId As Byte() = {
        &H0, &H0, &H2, &H0, &H0, &HC2, &H3, &H0, &H5A, &H0, &H0, &H8, &H0, &H0, &H0, &H10,
        &H1, &H0, &H0, &H1, &H10, &H0, &H88, &H8, &H88, &H6, &H0, &H0, &H8A, &H4, &H0, &H0,
        &H80, &H10, &H0, &H1, &H0, &H0, &H1, &H1, &H2E, &H4, &H7E, &H4, &H3A, &H4, &H66, &H5,
        &H0, &HB6, &H0, &H0, &H0, &H0, &H0, &H54, &H0, &H34, &H0, &H14, &H0, &H11, &H8, &H0,
        &H0, &H0, &H10, &H0, &H0, &H10, &H0, &H0, &H10, &H0, &H0, &H0, &H14, &H0, &H0, &H0,
        &H10, &H0, &H0, &H0}

    ' The host's "G5" life-note preset (clsLifeNote.vb:89-94) with TagMode FF 3F; the rest is FF.
    Shared ReadOnly VirginLifeNote As Byte() = {
        &HC8, &H0, &HE, &H0, &HA, &H0, &H1F, &H0, &H1F, &H0, &H0, &H0, &HFF, &HFF, &HA, &H0, &HF5, &H3, &HFF, &H3F,
        &H50, &H30, &H35, &H30, &H35, &H39, &H80, &H81, &H82, &H7, &H7, &HA, &HB, &HC}

    Public Internal(65535) As Byte
    Public Ext As Byte() = New Byte() {}
    Public Dirty As Boolean
    ReadOnly StatePath As String
    Dim clockRef As DateTime              ' UTC instant at which the RAM clock bytes were exact
    Dim logNote As Byte()                 ' deploy note the packet counters below belong to
    Dim logDone As New List(Of Long)      ' packets already written, per expanded record

    Public Sub New(path As String)
        StatePath = path
        If File.Exists(path) Then Load() Else Virgin() : Save()
    End Sub

    ' ---- little helpers and ID-block fields (spec 3.1) ----
    Function Word(a As Integer) As Integer
        Return Internal(a) + 256 * Internal(a + 1)
    End Function
    Sub SetWord(a As Integer, v As Integer)
        Internal(a) = CByte(v And &HFF) : Internal(a + 1) = CByte((v >> 8) And &HFF)
    End Sub
    Function IdW(off As Integer) As Integer
        Return Word(IdAddr + off)
    End Function
    Function IdL(off As Integer) As Long
        Return IdW(off) + 65536L * IdW(off + 2)
    End Function
    Public ReadOnly Property RamSize As Integer
        Get
            Return IdW(10)
        End Get
    End Property
    Public ReadOnly Property BytesPerPage As Integer
        Get
            Return If(IdW(18) = 0, 256, IdW(18))
        End Get
    End Property
    ReadOnly Property LifeNoteAddr As Integer
        Get
            Return IdW(32)
        End Get
    End Property
    ReadOnly Property DeployNoteAddr As Long
        Get
            Return CLng(IdW(34)) * BytesPerPage
        End Get
    End Property
    ReadOnly Property TimeSeriesAddr As Long
        Get
            Return CLng(IdW(38)) * BytesPerPage
        End Get
    End Property
    ReadOnly Property TotalBytes As Integer
        Get
            Return CInt(IdL(64))
        End Get
    End Property
    ' Calibration tables in state-file order: temperature, pressure, TonP, clock (spec 7).
    ReadOnly Property Tables As Integer()()
        Get
            Return {New Integer() {IdW(56), 8192}, New Integer() {IdW(54), 8192},
                    New Integer() {IdW(58), 8192}, New Integer() {IdW(60), 256}}
        End Get
    End Property

    ' ---- virgin tag, state file (spec 4.8, 7) ----
    Sub Virgin()
        For i = 0 To Internal.Length - 1 : Internal(i) = &HFF : Next
        Array.Copy(VirginId, 0, Internal, IdAddr, VirginId.Length)
        Array.Clear(Internal, RamBase, RamSize)
        Dim mapSize = CInt(IdW(20) * IdW(16) / 8)           ' lazy-erase map: all sectors erased
        For i = 0 To mapSize - 1 : Internal(IdW(24) + i) = &HFF : Next
        Array.Copy(VirginLifeNote, 0, Internal, LifeNoteAddr, VirginLifeNote.Length)
        For Each t In Tables                                ' any bytes: LE words 0, 1, 2, ...
            For i = 0 To t(1) - 1 Step 2 : SetWord(t(0) + i, i \ 2) : Next
        Next
        EnsureGeometry()
        SetClockFromPc()
    End Sub

    Sub EnsureGeometry()
        If Ext.Length = TotalBytes Then Return
        Dim old = Ext
        Ext = New Byte(TotalBytes - 1) {}
        For i = 0 To Ext.Length - 1 : Ext(i) = &HFF : Next
        Array.Copy(old, Ext, Math.Min(old.Length, Ext.Length))
    End Sub

    Sub Load()
        Dim f = File.ReadAllBytes(StatePath)
        For i = 0 To Internal.Length - 1 : Internal(i) = &HFF : Next
        Array.Copy(f, 0, Internal, IdAddr, 128)
        Dim want = 128L + RamSize + 128 + TotalBytes + 3 * 8192 + 256
        If f.Length <> want Then Throw New InvalidDataException($"{StatePath}: {f.Length} bytes, the ID block in it needs {want}")
        Dim p = 128
        Array.Copy(f, p, Internal, RamBase, RamSize) : p += RamSize
        Array.Copy(f, p, Internal, LifeNoteAddr, 128) : p += 128
        Ext = New Byte(TotalBytes - 1) {}
        Array.Copy(f, p, Ext, 0, TotalBytes) : p += TotalBytes
        For Each t In Tables
            Array.Copy(f, p, Internal, t(0), t(1)) : p += t(1)
        Next
        ' The saved clock bytes were exact at the file's modification time (Save sets it), so the
        ' clock carries on as if the tag had kept running while the stand-in was stopped.
        clockRef = File.GetLastWriteTimeUtc(StatePath)
        Dim s = Internal(ClockSec), m = Word(ClockMin)
        If s < 1 OrElse s > 60 OrElse m < 1 OrElse m > 1440 Then SetClockFromPc()
    End Sub

    Public Sub Save()
        EnsureGeometry()
        Dim tmp = StatePath & ".tmp"
        Using fs As New FileStream(tmp, FileMode.Create, FileAccess.Write)
            fs.Write(Internal, IdAddr, 128)
            fs.Write(Internal, RamBase, RamSize)
            fs.Write(Internal, LifeNoteAddr, 128)
            fs.Write(Ext, 0, TotalBytes)
            For Each t In Tables : fs.Write(Internal, t(0), t(1)) : Next
        End Using
        If File.Exists(StatePath) Then File.Replace(tmp, StatePath, Nothing) Else File.Move(tmp, StatePath)
        File.SetLastWriteTimeUtc(StatePath, clockRef)
        Dirty = False
    End Sub

    ' ---- clock (spec 4.1): RAM bytes advanced by the PC seconds elapsed since clockRef ----
    Sub SetClockFromPc()
        Dim u = DateTime.UtcNow, l = u.ToLocalTime()
        clockRef = u.AddTicks(-(l.Ticks Mod TimeSpan.TicksPerSecond))
        Internal(ClockSec) = CByte(60 - l.Second)
        SetWord(ClockMin, 1440 - (l.Hour * 60 + l.Minute))
        SetWord(ClockDay, (l.Date - Datum).Days)
    End Sub

    ' Counts the stored bytes on by whole seconds, the way the tag's clock would: seconds 60..1, then
    ' minutes left 1440..1, then the day. Bytes the host has just written stay as written (even a
    ' half-written minutes word) until a second passes, so byte-by-byte clock sets validate and the
    ' clock continues from the set value.
    Sub RunClock()
        Dim n = CLng(Math.Floor((DateTime.UtcNow - clockRef).TotalSeconds))
        If n <= 0 Then Return
        clockRef = clockRef.AddSeconds(n)
        Dim s As Long = Internal(ClockSec) - n, m As Long = Word(ClockMin), d As Long = Word(ClockDay)
        If s < 1 Then
            Dim k = (60 - s) \ 60 : s += 60 * k : m -= k
            If m < 1 Then
                Dim k2 = (1440 - m) \ 1440 : m += 1440 * k2 : d += k2
            End If
        End If
        Internal(ClockSec) = CByte(s) : SetWord(ClockMin, CInt(m)) : SetWord(ClockDay, CInt(d And &HFFFF))
    End Sub

    ' Tag clock in whole minutes since 2000-01-01 (seconds ignored, like the host's TagDate/TagTime).
    Function TagMinutes() As Long
        Return Word(ClockDay) * 1440L + 1440 - Word(ClockMin)
    End Function

    ' ---- what a command sees: clock, logged packets and ADC buffer brought up to now ----
    Public Sub Tick()
        RunClock()
        RunLogging()
        RefreshAdc()
    End Sub

    ' ---- sensor readings: raw 12-bit ADC values the host's ADC2Eng (mdUtils.vb) turns into
    ' plausible numbers. t = tag time in seconds since 2000-01-01. ----
    Function SensorAdc(type As Integer, t As Double) As Integer
        Dim depth = 25 * (1 - Math.Cos(2 * Math.PI * t / 3600))         ' 0-50 dbar, one cycle an hour
        Dim temp = 15 + 5 * Math.Sin(2 * Math.PI * t / 86400) - depth / 10 ' degC, daily cycle
        Dim axis = (type - 4) Mod 3                                       ' 0 X, 1 Y, 2 Z for 4-6, 10-12, 14-16
        Dim g = If(axis = 2, 1.0, 0.1 * Math.Sin(2 * Math.PI * t / (7 + 4 * axis)))
        Dim ln = LifeNoteAddr, v As Double
        Select Case type
            Case 0 : v = 3.6 * 2048 / 2.5                                 ' battery 3.60 V
            Case 1, 13                                                    ' pressure
                Dim range = Word(ln + 4)
                If (IdW(4) And 4) <> 0 Then                               ' digital sensor: bar
                    v = (depth / 10 * 32768 / Math.Max(range, 1) + 16384) / 16
                Else                                                      ' analogue: dbar = adc/denom - 10.13
                    Dim denom = If(range > 0, Math.Max(1, CInt(2 ^ (12 - Int(Math.Log(range * 10) / Math.Log(2) + 0.5)))), 32)
                    v = (depth + 10.13) * denom
                End If
            Case 2 : v = (temp + CShort(Word(ln + 14) - If(Word(ln + 14) > 32767, 65536, 0))) * 64
            Case 3 : v = 512
            Case 4, 5, 6 : v = ((CInt(g / 0.018) + 256) Mod 256) * 16           ' 8-bit accel, 0.018 g/count
            Case 7 : v = (0.986 + 0.00355 * temp) / 0.00061035156            ' chip temperature
            Case 10, 11, 12                                               ' 12-bit accel, full scale by note byte 243
                Dim fs = 2 ^ ((NoteByte(243) And 48) / 16 + 1)
                v = CInt(g / fs * 2048) And &HFFF
            Case 14, 15, 16                                               ' gyro, a slow 5 deg/s wobble
                Dim rng = 500 * 2 ^ ((NoteByte(243) And 12) / 4)
                v = CInt(5 * Math.Sin(2 * Math.PI * t / 30) * 4096 / rng) And &HFFF
            Case Else : v = 0
        End Select
        Return CInt(Math.Max(0, Math.Min(4095, Math.Round(v))))
    End Function

    Function NoteByte(i As Integer) As Byte
        Return Ext(CInt(DeployNoteAddr) + i)
    End Function

    ' ADC buffer (spec 4.1): one LE word per life-note slot at A2DBuffAddr.
    Sub RefreshAdc()
        Dim a = IdW(44), n = Math.Min(IdW(62), 8)
        If a < RamBase OrElse a + 2 * n > RamBase + RamSize Then Return
        Dim t = TagMinutes() * 60.0 + 60 - Internal(ClockSec)
        For i = 0 To n - 1
            SetWord(a + 2 * i, SensorAdc(Internal(LifeNoteAddr + 26 + i) And &H7F, t))
        Next
    End Sub

    ' ---- logging (spec 4.4, 6) ----
    Class Rec
        Public Sd, St, Pd, Pt, Rate, PaInc, Sensors, Res As Integer
        Public Pointer, Size As Long
        Function StartMin() As Long
            Return Sd * 1440L + 1440 - St
        End Function
        Function StopMin() As Long
            Return Pd * 1440L + 1440 - Pt
        End Function
    End Class

    ' The deploy note's records with their repeat copies, expanded the way the host does
    ' (clsDeployNote.vb:546-647). Nothing if the note is virgin or the host would reject it.
    Shared Function ExpandNote(n As Byte()) As List(Of Rec)
        Dim count = n(0) + 256 * n(1)
        If count < 1 OrElse count > 10 Then Return Nothing
        Dim recs As New List(Of Rec)
        For i = 0 To count - 1
            Dim j = 2 + 24 * i
            Dim w = Function(o As Integer) n(j + o) + 256 * n(j + o + 1)
            Dim r As New Rec With {.Sd = w(0), .St = w(2), .Pd = w(4), .Pt = w(6), .Rate = w(8),
                .Pointer = w(10) + 65536L * w(12), .PaInc = n(j + 14), .Sensors = n(j + 15)}
            If r.Rate = 0 Then Return Nothing
            Select Case n(j + 16) And &H60
                Case &H0 : r.Res = 12
                Case &H20 : r.Res = 10
                Case &H40 : r.Res = 8
                Case Else : r.Res = 0
            End Select
            Dim samples As Long = CLng((r.StopMin() - r.StartMin()) * 60 / r.Rate)
            r.Size = CLng(Int(samples / 4)) * r.PaInc
            recs.Add(r)
            Dim rate = w(20), repeats = w(22)
            For k = 1 To repeats - 1
                Dim p = recs(recs.Count - 1)
                Dim c As New Rec With {.Rate = p.Rate, .PaInc = p.PaInc, .Sensors = p.Sensors, .Res = p.Res,
                    .Size = p.Size, .Pointer = p.Pointer + p.Size,
                    .Sd = p.Sd + rate \ 1440, .St = p.St - rate Mod 1440,
                    .Pd = p.Pd + rate \ 1440, .Pt = p.Pt - rate Mod 1440}
                If c.St <= 0 Then c.St += 1440 : c.Sd += 1
                If c.Pt <= 0 Then c.Pt += 1440 : c.Pd += 1
                recs.Add(c)
            Next
        Next
        Return recs
    End Function

    ' Packets the host will decode for a record at tag minute nowMin (mdDownload.vb:558-588).
    Shared Function PacketsDue(r As Rec, nowMin As Long) As Long
        If r.StartMin() >= nowMin Then Return 0
        Dim secs = (Math.Min(nowMin, r.StopMin()) - r.StartMin()) * 60
        Dim samples = CInt(secs / r.Rate)
        Return Math.Max(0, CLng(Int(samples / 4)))
    End Function

    Sub RunLogging()
        If (Internal(GFlags) And &H80) = 0 Then logNote = Nothing : Return
        Dim at = CInt(DeployNoteAddr)
        If at + 256 > Ext.Length Then Return
        Dim note(255) As Byte
        Array.Copy(Ext, at, note, 0, 256)
        If logNote Is Nothing OrElse Not note.SequenceEqual(logNote) Then logNote = note : logDone = New List(Of Long)
        Dim recs = ExpandNote(note)
        If recs Is Nothing Then Return
        Dim nowMin = TagMinutes()
        For i = 0 To recs.Count - 1
            If logDone.Count <= i Then logDone.Add(0)
            Dim r = recs(i)
            If r.Res = 0 OrElse r.PaInc = 0 Then Continue For
            Dim due = Math.Min(PacketsDue(r, nowMin), (Ext.Length - r.Pointer) \ r.PaInc) ' never past the end of flash
            For p = logDone(i) To due - 1 : WritePacket(r, p) : Next
            If due > logDone(i) Then logDone(i) = due
        Next
    End Sub

    ' Packet p of a record: PaInc bytes at Pointer + p*PaInc, enabled sensors in life-note slot
    ' order, 4 samples each at StartDate + Rate*(4p+k), packed at the record's resolution.
    Sub WritePacket(r As Rec, p As Long)
        Dim addr = r.Pointer + p * r.PaInc
        If addr < TimeSeriesAddr OrElse addr + r.PaInc > Ext.Length Then Return
        Dim bps = r.Res \ 2, off = 0
        For slot = 0 To 7
            If (r.Sensors And (1 << slot)) = 0 Then Continue For
            If off + bps > r.PaInc Then Exit For
            Dim type = Internal(LifeNoteAddr + 26 + slot) And &H7F
            Dim v(3) As Integer
            For k = 0 To 3 : v(k) = SensorAdc(type, r.StartMin() * 60.0 + r.Rate * (4 * p + k)) >> (12 - r.Res) : Next
            Dim b = CInt(addr) + off
            Select Case r.Res
                Case 12
                    Ext(b) = v(0) >> 4 : Ext(b + 1) = ((v(0) And &HF) << 4) Or (v(1) >> 8) : Ext(b + 2) = v(1) And &HFF
                    Ext(b + 3) = v(2) >> 4 : Ext(b + 4) = ((v(2) And &HF) << 4) Or (v(3) >> 8) : Ext(b + 5) = v(3) And &HFF
                Case 10
                    Ext(b) = v(0) >> 2 : Ext(b + 1) = ((v(0) And 3) << 6) Or (v(1) >> 4)
                    Ext(b + 2) = ((v(1) And &HF) << 4) Or (v(2) >> 6) : Ext(b + 3) = ((v(2) And &H3F) << 2) Or (v(3) >> 8)
                    Ext(b + 4) = v(3) And &HFF
                Case 8
                    For k = 0 To 3 : Ext(b + k) = v(k) : Next
            End Select
            off += bps
        Next
        Dirty = True
    End Sub

    ' ---- commands' memory actions ----
    Public Function InRange(internalSpace As Boolean, addr As Long, len As Long) As Boolean
        Return addr >= 0 AndAlso len >= 0 AndAlso addr + len <= If(internalSpace, Internal.Length, Ext.Length)
    End Function

    Public Sub Write(internalSpace As Boolean, addr As Long, data As Byte(), count As Integer)
        If Not internalSpace Then
            Array.Copy(data, 0, Ext, addr, count)
        Else
            Array.Copy(data, 0, Internal, addr, count)
            If addr <= ClockSec AndAlso addr + count > ClockSec Then clockRef = DateTime.UtcNow ' seconds set
            If addr < IdAddr + 128 AndAlso addr + count > IdAddr Then EnsureGeometry()
        End If
        Dirty = True
    End Sub

    ' RAMWRITE (spec 1.6): low byte at addr; the high byte at addr+1 only when it is non-zero.
    Public Sub RamWrite(addr As Long, value As Integer)
        Dim hi = value >> 8
        Write(True, addr, New Byte() {CByte(value And &HFF), CByte(hi)}, If(hi <> 0, 2, 1))
    End Sub

    ' WRITEDIARY (spec 1.9): word1, word2 LE at the diary pointer (RAM word at DayLogPtrAddr), +4.
    Public Function WriteDiary(w1 As Integer, w2 As Integer) As Boolean
        Dim pa = IdW(42), ptr = Word(pa)
        If Not InRange(False, ptr, 4) Then Return False
        Write(False, ptr, New Byte() {CByte(w1 And &HFF), CByte(w1 >> 8), CByte(w2 And &HFF), CByte(w2 >> 8)}, 4)
        SetWord(pa, (ptr + 4) And &HFFFF)
        Return True
    End Function

    ' SPECIAL (spec 1.8): (0xD8, 1) = erase sector 1 to 0xFF; anything else is acknowledged only.
    Public Sub Special(addr As Long, field As Integer)
        If addr <> &HD8 OrElse field <> 1 Then Return
        Dim shifts = IdL(80), size = If(shifts >= 8 AndAlso shifts <= 24, 1 << CInt(shifts), 65536)
        For i = size To Math.Min(2 * size, Ext.Length) - 1 : Ext(i) = &HFF : Next
        Dirty = True
    End Sub
End Class
