Option Strict On
Option Explicit On
Option Compare Binary
''' <summary>
''' Dialog that shows the tag clock beside the PC clock. A Tag of "CLOCKSET" shows the Apply and
''' manual controls; any other Tag makes it view only.
''' </summary>
Public Class frmClockSet
    Dim MyTimer As New Timer
    Dim sLastDispVal As String

    Public Sub New(ByVal FormTag As String)
        ' This call is required by the Windows Form Designer.
        MyBase.New()
        InitializeComponent()
        Me.Tag = FormTag
        ' The main menu stays disabled while this dialog is open; FormClosing re-enables it.
        frmMDIMain.MenuStrip.Enabled = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        btnSetClock.Select()

        ' Place the form in the middle of the screen.
        Me.Left = CInt((frmMDIMain.ClientRectangle.Width - Me.Width) / 2)
        ' Dividing by 3 puts the form in the upper third. For example, a client height of 600 and
        ' a form height of 192 give a Top of 136.
        Me.Top = CInt((frmMDIMain.ClientRectangle.Height - Me.Height) / 3)
        ' Ensure Manual time field is in correct place
        dtpManualTime.Top = txtPCTime.Top

        AddHandler MyTimer.Tick, AddressOf MyTimer_Tick
        MyTimer.Interval = 1000
        MyTimer.Start()

        ' This is the auto-close countdown in timer ticks of 1000 ms, so about 10 seconds. User
        ' actions reset it to INFODELAYTIME.
        InfoDelay = INFODELAYTIME

        dtpManualTime.Enabled = False
        dtpManualTime.Visible = False

        txtPCTime.Text = Now.ToString
        txtTagTimeOfDay.Text = "Retrieving time from tag"
        btnSetClock.Enabled = False

        chkInfoDelay.Visible = True
        chkInfoDelay.Enabled = True
        ' The client height is set so the bottom margin below Cancel matches the top margin above
        ' the tag time.
        Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, btnCancel.Bottom + txtTagTimeOfDay.Top)
        If Me.Tag.ToString = "CLOCKSET" Then
            chkManual.Visible = True
            btnSetClock.Visible = True
            Me.Text = "Set Tag Clock"
        Else
            chkManual.Visible = False
            btnSetClock.Visible = False
            Me.Text = "View Tag Clock"
        End If

    End Sub

    Private Sub chkManual_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkManual.CheckedChanged
        InfoDelay = INFODELAYTIME
        If DirectCast(sender, CheckBox).Checked Then
            sLastDispVal = lblPCTime.Text
            lblPCTime.Text = "Manual Time"
            txtPCTime.Visible = False
            dtpManualTime.Visible = True
            dtpManualTime.Enabled = True
            dtpManualTime.Value = Now
        Else
            dtpManualTime.Visible = False
            dtpManualTime.Enabled = False
            txtPCTime.Visible = True
            lblPCTime.Text = sLastDispVal
        End If
    End Sub

    Private Sub MyTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' When the timer fires, deactivate the timer
        ' and refresh the displayed times.
        MyTimer.Stop()

        ' The countdown only runs in User mode. In any other mode the form stays open until it
        ' is cancelled.
        If G_HostMode = eHostVersion.UserMode Then
            If chkInfoDelay.Checked Then
                ' auto form closure cancelled by the user
            Else
                InfoDelay = InfoDelay - 1
            End If
        Else
            ' if off line then auto form closure is not in force
        End If

        ' Once the form is no longer registered under its Tag, the timer is released and the tick
        ' ends without a restart.
        If Not FormExists(CStr(Me.Tag)) Then
            MyTimer.Stop()
            MyTimer.Dispose()
            Normal()
            Exit Sub
        End If

        If InfoDelay <= 0 Then
            Me.Close()
        Else
            ' PC Time
            txtPCTime.Text = Now.ToString
            ' Tag Time
            If cRam.UpdateTagTime = True Then
                Me.Close()
                Exit Sub
            End If

            InstantTagTime = cRam.TagDateTime
            txtTagTimeOfDay.Text = InstantTagTime.ToString
            ' Apply is enabled only after a tag time has been read, so InstantTagTime is filled
            ' before a set.
            btnSetClock.Enabled = True
            ' The timer is restarted only here, so a slow tag read cannot overlap the next tick.
            MyTimer.Start()
        End If

    End Sub

    Private Sub btnSetClock_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetClock.Click
        Dim oForm As frmMbox

        ' The countdown is reset so the form does not close during the wait below, which lasts at
        ' most about 5 seconds.
        InfoDelay = INFODELAYTIME
        oForm = New frmMbox("Please ensure that you are using an accurate time standard, do you wish to continue?")

        If Not MBox_Check Then
            oForm.ShowDialog()
        End If
        oForm.Dispose()
        If oForm.Mbox_Reply = "NO" Then Exit Sub
        ' Cancel is disabled so the form is not closed while the clock is being set.
        btnCancel.Enabled = False

        ' Set Tag time
        ' Avoid tag time seconds round over as the tag is set in HH:MM type format
        Do While InstantTagTime.Second >= 55
            ' DoEvents lets MyTimer_Tick refresh InstantTagTime; without it the loop never ends.
            System.Windows.Forms.Application.DoEvents()
            ' A tick that closes the form (failed tag read or countdown) ends the refreshes.
            If IsDisposed Then Exit Sub
        Loop

        ' When manual is off, PC time goes into the picker so both modes set from one value.
        If Not chkManual.Checked Then dtpManualTime.Value = Now
        dtpTime = dtpManualTime.Value

        ' The timer is stopped so no tick reads the tag while the clock is being set.
        MyTimer.Stop()
        frmMDIMain.Clock_Set()
        MyTimer.Start()

        btnCancel.Enabled = True
    End Sub

    Private Sub dtpManualTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles dtpManualTime.ValueChanged
        ' Any edit to the manual time restarts the 10-second countdown.
        InfoDelay = INFODELAYTIME
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub frmClockSet_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        MyTimer.Stop()
        MyTimer.Dispose()
        frmMDIMain.MenuStrip.Enabled = True
    End Sub

    Private Sub frmClockSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Place the form in the middle of the screen.
        Me.Left = CInt((frmMDIMain.Width - Me.Width) / 2)
        Me.Top = CInt((frmMDIMain.Height - Me.Height) / 3)
    End Sub
End Class
