''' <summary>
''' Shows the connected tag's enabled sensors, read from the tag's A2D buffer about once a second
''' (one little-endian word per life-note slot) and converted with ADC2Eng.
''' </summary>
Public Class frmViewSensors
    Dim MyTimer As New Timer

    Public Sub New(ByVal FormTag As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.Tag = FormTag
        MdiParent = frmMDIMain

        AddHandler MyTimer.Tick, AddressOf MyTimer_Tick
        MyTimer.Interval = 1000
        Show()
        ReadSensors()
        MyTimer.Start()
    End Sub

    Private Sub MyTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The timer is restarted only after a good read, so a slow tag read cannot overlap the
        ' next tick.
        MyTimer.Stop()
        If ReadSensors() Then
            Me.Close()
        Else
            MyTimer.Start()
        End If
    End Sub

    ''' <summary>
    ''' Returns True on failure.
    ''' </summary>
    Private Function ReadSensors() As Boolean
        Dim adcbuffer() As Byte = Nothing
        Dim adc As Integer
        If cComms.GetSectorBlockBinary("", cIDBlock.A2DBuffAddr, cIDBlock.NoOfSensors * 2, 1, ClsComms.eMemLocation.RamAddress, adcbuffer) Then
            Return True
        End If

        lvwSensors.Items.Clear()
        For slot As Integer = 0 To cIDBlock.NoOfSensors - 1
            If cLifeNote.SensorEnabled(slot) Then
                adc = adcbuffer(slot * 2) + adcbuffer(slot * 2 + 1) * 256
                lvwSensors.Items.Add(New ListViewItem(New String() {cLifeNote.SensorName(slot), Format(ADC2Eng(adc, cLifeNote(slot)), "0.00"), cLifeNote.SensorDimension(slot)}))
            End If
        Next
        Return False
    End Function

    Private Sub frmViewSensors_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyTimer.Stop()
        MyTimer.Dispose()
        mdUtils.Form_Disable(True)
    End Sub
End Class
