' Stand-in for two members of System.IO.Ports.SerialPort that Mono does not provide: Mono never
' raises DataReceived, and its ReceivedBytesThreshold getter and setter throw
' NotImplementedException. ClsComms's "New SerialPort" and "Handles Scomm.DataReceived" bind to
' this class because it is in the program's own namespace. Everything else is the framework's
' SerialPort. DataReceived is raised by polling BytesToRead from a Windows Forms timer, so the
' handler runs on the UI thread, and not again while a previous call is still running.
Imports System.IO.Ports
Imports System.Reflection

Public Class SerialPort
    Inherits System.IO.Ports.SerialPort

    Public Shadows Event DataReceived As SerialDataReceivedEventHandler

    Public Shadows Property ReceivedBytesThreshold As Integer = 1

    Private WithEvents pPollTimer As New System.Windows.Forms.Timer With {.Interval = 1}
    Private pInHandler As Boolean

    Public Shadows Sub Open()
        MyBase.Open()
        pPollTimer.Start()
    End Sub

    Private Sub pPollTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles pPollTimer.Tick
        If pInHandler OrElse Not IsOpen Then Exit Sub
        If BytesToRead < ReceivedBytesThreshold Then Exit Sub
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
