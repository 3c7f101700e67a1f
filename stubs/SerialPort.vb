' Stand-in for members of System.IO.Ports.SerialPort that do not work under Mono: Mono never
' raises DataReceived, its ReceivedBytesThreshold getter and setter throw
' NotImplementedException, and its BytesToRead counts only what the kernel's terminal buffer
' holds (at most 4095 bytes), so a reply longer than that never reaches its threshold. ClsComms's
' "New SerialPort" and "Handles Scomm.DataReceived" bind to this class because it is in the
' program's own namespace; everything else is the framework's SerialPort. Incoming bytes are
' drained into a buffer of this class, and DataReceived is raised by polling from a Windows
' Forms timer, so the handler runs on the UI thread, and not again while a call is running.
Imports System.IO.Ports
Imports System.Reflection

Public Class SerialPort
    Inherits System.IO.Ports.SerialPort

    Public Shadows Event DataReceived As SerialDataReceivedEventHandler

    Public Shadows Property ReceivedBytesThreshold As Integer = 1

    Private WithEvents pPollTimer As New System.Windows.Forms.Timer With {.Interval = 1}
    Private pInHandler As Boolean
    Private ReadOnly pReceived As New List(Of Byte)

    Public Shadows Sub Open()
        MyBase.Open()
        pPollTimer.Start()
    End Sub

    Public Shadows ReadOnly Property BytesToRead As Integer
        Get
            Drain()
            Return pReceived.Count
        End Get
    End Property

    Public Shadows Function Read(ByVal buffer() As Byte, ByVal offset As Integer, ByVal count As Integer) As Integer
        Drain()
        count = Math.Min(count, pReceived.Count)
        pReceived.CopyTo(0, buffer, offset, count)
        pReceived.RemoveRange(0, count)
        Return count
    End Function

    Public Shadows Sub DiscardInBuffer()
        MyBase.DiscardInBuffer()
        pReceived.Clear()
    End Sub

    Private Sub Drain()
        Dim waiting As Integer = MyBase.BytesToRead
        If waiting = 0 Then Exit Sub
        Dim chunk(waiting - 1) As Byte
        pReceived.AddRange(chunk.Take(MyBase.Read(chunk, 0, waiting)))
    End Sub

    Private Sub pPollTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles pPollTimer.Tick
        If pInHandler OrElse Not IsOpen Then Exit Sub
        Try
            If BytesToRead < ReceivedBytesThreshold Then Exit Sub
        Catch ex As IO.IOException
            ' The port has gone (the tag's USB interface was unplugged): the framework raises no
            ' error on the UI thread, so the poll stops until the port is opened again.
            pPollTimer.Stop()
            Exit Sub
        End Try
        pInHandler = True
        Try
            ' The event arguments' constructor is not public.
            Dim args As SerialDataReceivedEventArgs = CType(Activator.CreateInstance(GetType(SerialDataReceivedEventArgs), BindingFlags.NonPublic Or BindingFlags.Instance, Nothing, New Object() {SerialData.Chars}, Nothing), SerialDataReceivedEventArgs)
            RaiseEvent DataReceived(Me, args)
        Finally
            pInHandler = False
        End Try
    End Sub
End Class
