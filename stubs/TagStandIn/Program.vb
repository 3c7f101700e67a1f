' Program.vb - stands in for the G5 data-logging tag's side of the serial link: it reads the
' host's command headers from one end of a pseudo-terminal pair, answers them as the tag would
' (spec section 1 of shared/tag-spec.md) and keeps the tag's memory in a state file.
' Usage: mono TagStandIn.exe <device-path> <state-file>
' A plain stand-in for testing the host, not the tag's firmware.

Module Program
    ' Command bytes (clsComms.vb:9-17).
    Const GETID As Byte = &H0, SETBAUDRATE As Byte = &H3, GETSECTOR As Byte = &H55, WRITEFLASH As Byte = &H5A
    Const RAMWRITE As Byte = &H3C, SPECIAL As Byte = &HA5, WRITEDIARY As Byte = &HC3
    ReadOnly Known As Byte() = {GETID, SETBAUDRATE, GETSECTOR, WRITEFLASH, RAMWRITE, SPECIAL, WRITEDIARY}
    Const Silence As Integer = 1000        ' ms without a byte that abandons a half-received header/data

    Dim rx As ByteQueue
    Dim tx As Stream
    Dim mem As Tag

    Function Main(args As String()) As Integer
        If args.Length <> 2 Then
            Console.Error.WriteLine("usage: mono TagStandIn.exe <device-path> <state-file>")
            Return 2
        End If
        mem = New Tag(args(1))
        rx = New ByteQueue(New FileStream(args(0), FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1))
        tx = New FileStream(args(0), FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        Log($"ready: device {args(0)}, state {args(1)}, flash {mem.Ext.Length} bytes")
        Do
            Dim b = rx.Take(Timeout.Infinite)
            If b = ByteQueue.Closed Then Exit Do
            Serve(CByte(b))
        Loop
        If mem.Dirty Then mem.Save()
        Log("device closed")
        Return 0
    End Function

    Sub Log(msg As String)
        Console.WriteLine($"{DateTime.Now:HH:mm:ss.fff} {msg}")
    End Sub

    Function XorOf(b As Byte(), start As Integer, count As Integer) As Byte
        Dim x As Byte = 0
        For i = start To start + count - 1 : x = x Xor b(i) : Next
        Return x
    End Function

    ' One command: header (6 bytes for GETID, else 8), checksum, action, reply. Anything wrong
    ' gets no answer; the input is dropped until the line has been quiet for a second.
    Sub Serve(cmd As Byte)
        If Array.IndexOf(Known, cmd) < 0 Then Drain($"unknown command byte {cmd:X2}") : Return
        Dim h(If(cmd = GETID, 5, 7)) As Byte
        h(0) = cmd
        For i = 1 To h.Length - 1
            Dim b = rx.Take(Silence)
            If b < 0 Then Log("half-received header abandoned") : Return
            h(i) = CByte(b)
        Next
        If XorOf(h, 0, h.Length) <> 0 Then Drain("bad header checksum: " & BitConverter.ToString(h)) : Return

        mem.Tick()
        Dim addr As Long, field As Integer
        If cmd = GETID Then
            addr = h(1) + 256L * h(2) : field = h(3) + 256 * h(4)
        Else
            addr = h(1) + 256L * h(2) + 65536L * h(3) + 16777216L * h(4) : field = h(5) + 256 * h(6)
        End If
        ' Length field: 0x8000 = external 32768 bytes; else bit 15 = internal/RAM byte address,
        ' clear = external page address (spec 1.3).
        Dim inside = (field And &H8000) <> 0 AndAlso field <> &H8000
        Dim length = If(field = &H8000, 32768, field And &H7FFF)
        Dim where = If(inside, addr, addr * mem.BytesPerPage)
        Dim what = $"{If(inside, "int", "ext")} 0x{where:X} len {length}"

        Select Case cmd
            Case GETID
                Log("GETID")
                Reply(h, cmd, mem.Internal, Tag.IdAddr, 128)
            Case GETSECTOR
                If Not mem.InRange(inside, where, length) Then Drain("GETSECTOR out of range " & what) : Return
                Log("GETSECTOR " & what)
                Reply(h, cmd, If(inside, mem.Internal, mem.Ext), CInt(where), length)
            Case WRITEFLASH
                ' Two stages (spec 1.5): header -> echo; data + XOR -> echo of it + 5A.
                If length < 1 OrElse Not mem.InRange(inside, where, length - 1) Then Drain("WRITEFLASH out of range " & what) : Return
                Reply(h, cmd)
                Dim d(length - 1) As Byte
                For i = 0 To length - 1
                    Dim b = rx.Take(Silence)
                    If b < 0 Then Log("WRITEFLASH data stage abandoned " & what) : Return
                    d(i) = CByte(b)
                Next
                If XorOf(d, 0, length) <> 0 Then Drain("WRITEFLASH bad data checksum " & what) : Return
                Log("WRITEFLASH " & what)
                mem.Write(inside, where, d, length - 1)
                Reply(d, WRITEFLASH)
            Case RAMWRITE
                If Not mem.InRange(True, addr, If(field > 255, 2, 1)) Then Drain($"RAMWRITE out of range 0x{addr:X}") : Return
                Log($"RAMWRITE 0x{addr:X} := 0x{field:X}")
                mem.RamWrite(addr, field)
                Reply(h, cmd)
            Case SETBAUDRATE
                Log($"SETBAUDRATE {field} (no effect on a pty)")
                Reply(h, cmd)
            Case SPECIAL
                Log($"SPECIAL 0x{addr:X} {field}")
                mem.Special(addr, field)
                Reply(h, cmd)
            Case WRITEDIARY
                If Not mem.WriteDiary(CInt(addr And &HFFFF), field) Then Drain("WRITEDIARY pointer out of range") : Return
                Log($"WRITEDIARY {addr And &HFFFF:X4} {field:X4}")
                Reply(h, cmd)
        End Select
    End Sub

    ' Reply = echo of what was received, the command byte again, then for reads the data and its
    ' XOR. State is saved first, so a stand-in killed after any answer has lost nothing.
    Sub Reply(echo As Byte(), cmd As Byte, Optional data As Byte() = Nothing, Optional start As Integer = 0, Optional count As Integer = 0)
        If mem.Dirty Then mem.Save()
        Dim n = echo.Length + 1 + If(data Is Nothing, 0, count + 1)
        Dim buf(n - 1) As Byte
        Array.Copy(echo, buf, echo.Length)
        buf(echo.Length) = cmd
        If data IsNot Nothing Then
            Array.Copy(data, start, buf, echo.Length + 1, count)
            buf(n - 1) = XorOf(data, start, count)
        End If
        Thread.Sleep(5)                   ' the host sets its wait flag only after writing (spec 1.10)
        tx.Write(buf, 0, n)
        tx.Flush()
    End Sub

    Sub Drain(why As String)
        Log("no answer: " & why)
        Do While rx.Take(Silence) >= 0 : Loop
    End Sub
End Module

' Bytes from the device, read by a background thread, taken with a timeout.
Class ByteQueue
    Public Const Closed As Integer = -2, TimedOut As Integer = -1
    ReadOnly q As New Queue(Of Byte)
    Dim ended As Boolean

    Sub New(s As Stream)
        Dim t As New Thread(Sub() Pump(s)) With {.IsBackground = True}
        t.Start()
    End Sub

    Sub Pump(s As Stream)
        Dim buf(4095) As Byte
        Try
            Do
                Dim n = s.Read(buf, 0, buf.Length)
                If n <= 0 Then Exit Do
                SyncLock q
                    For i = 0 To n - 1 : q.Enqueue(buf(i)) : Next
                    Monitor.PulseAll(q)
                End SyncLock
            Loop
        Catch ex As IOException
        End Try
        SyncLock q
            ended = True
            Monitor.PulseAll(q)
        End SyncLock
    End Sub

    Function Take(timeoutMs As Integer) As Integer
        Dim sw = Diagnostics.Stopwatch.StartNew()
        SyncLock q
            Do While q.Count = 0
                If ended Then Return Closed
                Dim left = If(timeoutMs = Timeout.Infinite, Timeout.Infinite, CInt(timeoutMs - sw.ElapsedMilliseconds))
                If left <> Timeout.Infinite AndAlso left <= 0 Then Return TimedOut
                Monitor.Wait(q, left)
            Loop
            Return q.Dequeue()
        End SyncLock
    End Function
End Class
