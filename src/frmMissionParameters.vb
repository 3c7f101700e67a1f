''' <summary>
''' Collects the deployment-wide settings for a tag: motion-sensor ranges, wet/dry logging, the dive
''' termination depth, accelerometer correction and the pop-off release time. The choices are
''' written into shared state (cDeploynote, My.Settings and module-level flags) before the block
''' setup form is shown. SetupForm runs once from the constructor and enables only the controls that
''' the tag type, tag mode and firmware number allow. The event handlers keep the private
''' termination fields, the shared flags and the pickers consistent as the user edits. BtnNext
''' commits the values and hides the form. Any real close cancels the deployment.
''' </summary>
Public Class frmMissionParameters
    Private pTermDepth As Single
    Private pTermPercent As Integer
    Private pDefault As Boolean

    Public Sub New()
        InitializeComponent()
        ' Show is called before SetupForm, so the form appears before its controls are enabled and
        ' filled.
        Me.MdiParent = frmMDIMain
        Me.Tag = "MISSION_PARAMETERS"
        Me.Text = "Mission Parameters"
        ' Sizes the client area to end half a button height below the Cancel button, so controls
        ' placed lower in the designer are cut off.
        Me.ClientSize = New System.Drawing.Size(Me.ClientSize.Width, Me.btn_cancel.Bottom + Me.btn_cancel.Height / 2)
        Me.Show()
        SetupForm()
    End Sub

    Private Sub SetupForm()
        cmbGeeRange.SelectedIndex = 0
        lblGeeRange.BackColor = Color.White
        cmbGyroRange.SelectedIndex = 0
        lblGyroRange.BackColor = Color.White
        chkFastInhibit.BackColor = Color.White
        chkWetSensor.BackColor = Color.White

        ' Everything starts disabled, and the checks below enable only what the tag supports.
        fmeMotionChip.Enabled = False
        cmbGeeRange.Enabled = False
        lblGeeRange.Enabled = False
        cmbGyroRange.Enabled = False
        lblGyroRange.Enabled = False

        fmeDiveData.Enabled = False
        chkWetSensor.Enabled = False
        chkFastInhibit.Enabled = False

        fmeDiveTermination.Enabled = False
        udTerminationPercent.Enabled = False
        udTerminationPercent.ForeColor = Color.White
        optDefault.Enabled = False
        optNewValue.Enabled = False
        optPreviousValue.Enabled = False
        lblPressureRange.Enabled = False

        ' Dive termination choices are offered only in Fast_Logging mode.
        If cLifeNote.TagMode = eTagMode.Fast_Logging Then
            fmeDiveTermination.Enabled = True
            optDefault.Enabled = True
            optNewValue.Enabled = True
            optPreviousValue.Enabled = True
            lblPressureRange.Enabled = True
        End If
        ' Wet/dry logging needs Fast_Logging mode and firmware of at least WETDRY_VERSION. The
        ' inhibit box stays disabled until the wet sensor box is checked.
        If cIDBlock.FirmwareVersionNo >= WETDRY_VERSION Then
            If cLifeNote.TagMode = eTagMode.Fast_Logging Then

                fmeDiveData.Enabled = True
                chkWetSensor.Enabled = True
                chkFastInhibit.Enabled = False
            End If
        End If

        ' Clears the shared flags to match the unchecked boxes. They change only through the
        ' checkbox handlers below.
        LogWetDry = False
        InhibitDivedata = False

        If cIDBlock.IntegratedPopoff = True Then      ' Check for the presence of the pop off timer
            grpReleaseTimer.Enabled = True
            DTReleaseDate.MinDate = Now.Date
            ' Release dates are limited to today through 32768 hours from now. The default date is
            ' the timer's remaining hours added to now, cut back to the hour.
            DTReleaseDate.MaxDate = DateAdd(DateInterval.Hour, 32768, Now)
            ReleaseDateAndTime = DateAdd(DateInterval.Hour, cReleaseTimer.HoursToGo, Now)
            TrimTime(ReleaseDateAndTime)
            DTReleaseDate.Value = ReleaseDateAndTime

            DTPickerReleaseTime.CustomFormat = "HH':'mm"
            DTPickerReleaseTime.Format = DateTimePickerFormat.Custom
            Dim timeNow As DateTime = Now
            ' Subtracts the current minutes and seconds, so 09:41:15 shows as 09:00 in the HH:mm
            ' picker.
            DTPickerReleaseTime.Value = timeNow - New TimeSpan(0, Now.Minute, timeNow.Second)
        Else
            grpReleaseTimer.Enabled = False
        End If


        ChkAccelCorrection.Enabled = False

        Select Case cIDBlock.TagType
            Case eTagType.G6Aplus
                cmbGeeRange.Enabled = True
                lblGeeRange.Enabled = True
                lblGeeRange.BackColor = Color.White

                fmeMotionChip.Enabled = True

            Case eTagType.G7, eTagType.G7_pDST
                cmbGeeRange.Enabled = True
                lblGeeRange.Enabled = True
                lblGeeRange.BackColor = Color.White
                ' Correction is offered only when the setting allows it and the tag's X correction
                ' is non-zero. When the setting is off, the controls are also hidden.
                If My.Settings.Accel_Correction_Enable Then

                    If Math.Abs(cLifeNote.GeeX_Correction) > 0 Then
                        ChkAccelCorrection.Enabled = True
                        Label7.Enabled = True
                    Else
                        ChkAccelCorrection.Enabled = False
                        Label7.Enabled = False
                    End If
                Else
                    ChkAccelCorrection.Enabled = False
                    Label7.Enabled = False
                    ChkAccelCorrection.Visible = False
                    Label7.Visible = False

                End If


                ' On G7 types, the gyro range is selectable only from firmware GYRO_VERSION
                ' onward.
                If cIDBlock.FirmwareVersionNo >= GYRO_VERSION Then
                    cmbGyroRange.Enabled = True
                    lblGyroRange.Enabled = True
                    lblGyroRange.BackColor = Color.White
                End If

                fmeMotionChip.Enabled = True
        End Select

        lblTitle.Text = "Set the parameters that apply for the complete deployment, NOTE:- Tag type may limit available options"

        ' Converts bar to metres at 10 m per bar, so 100 bar reads "100bar = 1000 metres".
        lblPressureRange.Text = "Tags pressure range is " & Format(cLifeNote.PressureRange, "#0bar") & " = " & Format(cLifeNote.PressureRange * 10, "##0 metres")
        udTerminationPercent.Maximum = TERMINATION_PERCENT_MAX
        udTerminationPercent.Minimum = TERMINATION_PERCENT_MIN

        Panel1.Left = (Me.ClientRectangle.Width - Panel1.Width) / 2
        lblDeploymentProgress.Left = Panel1.Left

    End Sub

    ''' <summary>
    ''' Locks the up-down control and loads the last saved value. pDefault is cleared, so BtnNext
    ''' writes this same value back to settings.
    ''' </summary>
    Private Sub optPreviousValue_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optPreviousValue.CheckedChanged
        lblCurrentsetting.Enabled = False
        udTerminationPercent.Enabled = False
        udTerminationPercent.Value = My.Settings.TerminationPercentage
        pDefault = False
        udTerminationPercent.ForeColor = Color.White
    End Sub

    ''' <summary>
    ''' Loads the built-in default. pDefault stays set, so BtnNext leaves the saved setting
    ''' untouched.
    ''' </summary>
    Private Sub optDefault_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optDefault.CheckedChanged
        lblCurrentsetting.Enabled = False
        udTerminationPercent.Enabled = False
        udTerminationPercent.Value = DEFAULTTERMINATIONPERCENTAGE
        pDefault = True
        udTerminationPercent.ForeColor = Color.White
    End Sub

    Private Sub optNewValue_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles optNewValue.CheckedChanged
        udTerminationPercent.Enabled = True
        lblCurrentsetting.Enabled = True
        pDefault = False
        udTerminationPercent.ForeColor = Color.White
    End Sub

    Private Sub udTerminationPercent_ValueChanged(sender As System.Object, e As System.EventArgs) Handles udTerminationPercent.ValueChanged
        pTermPercent = CInt(udTerminationPercent.Value)
        ' The up-down value counts half percent steps of the full range. With a value of 20 and a
        ' 100 bar range, 20/200 × 100 × 10 gives 100 metres, shown as 10%.
        pTermDepth = pTermPercent / 200 * cLifeNote.PressureRange * 10
        lblCurrentsetting.Text = "Termination depth is set to " & pTermPercent / 2 & "% or " & pTermDepth & " metres"
    End Sub

    Private Sub chkFastInhibit_MouseHover(sender As Object, e As System.EventArgs) Handles chkFastInhibit.MouseHover
        If chkFastInhibit.Checked Then
            DiveLoggingToolTip.SetToolTip(chkFastInhibit, "Logging of dive data for the deployment is disabled - un-check to enable")
        Else
            DiveLoggingToolTip.SetToolTip(chkFastInhibit, "Logging of dive data for the deployment is enabled - check to disable")
        End If
    End Sub

    Private Sub chkFastInhibit_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkFastInhibit.CheckedChanged

        ' Mirrors the checkbox into the shared InhibitDivedata flag that BtnNext's later steps
        ' rely on.
        If chkFastInhibit.Checked Then
            InhibitDivedata = True
        Else
            InhibitDivedata = False
        End If

    End Sub

    Private Sub chkWetSensor_MouseHover(sender As Object, e As System.EventArgs) Handles chkWetSensor.MouseHover
        If chkWetSensor.Checked Then
            DiveLoggingToolTip.SetToolTip(chkWetSensor, "Logging of Wet and Dry times for the deployment is enabled - un-check to disable")
        Else
            DiveLoggingToolTip.SetToolTip(chkWetSensor, "Logging of Wet and Dry times for the deployment is disabled - check to enable")
        End If

    End Sub

    Private Sub chkWetSensor_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chkWetSensor.CheckedChanged

        If chkWetSensor.Checked Then
            chkFastInhibit.Enabled = True
            LogWetDry = True
            ToolTip_chkWetSensor.SetToolTip(chkWetSensor, "Logging of wet and dry times for the deployment will be enabled - un-check to disable")
        Else
            ' Clearing the inhibit box first fires its CheckedChanged handler, which resets
            ' InhibitDivedata before the box is disabled.
            chkFastInhibit.Checked = False
            chkFastInhibit.Enabled = False
            LogWetDry = False
            ToolTip_chkWetSensor.SetToolTip(chkWetSensor, "Logging of wet and dry times for the deployment will be disabled - check to re-enable")
        End If
    End Sub

    Private Sub btn_cancel_Click(sender As System.Object, e As System.EventArgs) Handles btn_cancel.Click
        CancelDeployment(Me.Tag)
        Me.Dispose()
        Me.Close()
    End Sub

    Private Sub BtnNext_Click(sender As System.Object, e As System.EventArgs) Handles BtnNext.Click
        ' Saves the up-down value as the new remembered setting unless the default option is
        ' selected.
        If pDefault = False Then
            My.Settings.TerminationPercentage = CInt(udTerminationPercent.Value)
        End If

        ' pTermPercent and pTermDepth hold whatever udTerminationPercent_ValueChanged last
        ' computed.
        DiveTerminationPercentage = pTermPercent

        cDeploynote.DiveTerminationDepth = pTermDepth
        Default_Termination_Percentage = pDefault
        ' Scales the combo index into the stored range code: G index 2 gives 32, and gyro index 3
        ' gives 12.
        cDeploynote.GRange = cmbGeeRange.SelectedIndex * 16
        cDeploynote.GyroRange = cmbGyroRange.SelectedIndex * 4
        cDeploynote.AccelCorrection = ChkAccelCorrection.CheckState

        If FormExists("BLOCKSETUP") Then
            frmBlockSetup.Visible = True
        Else
            frmBlockSetup.Show()

        End If
        ' Only tags with an integrated pop-off take the picked date and the hour from the time
        ' picker.
        If cIDBlock.IntegratedPopoff = True Then
            ReleaseDateAndTime = DTReleaseDate.Value
            ReleaseTime = DTPickerReleaseTime.Value.Hour
        End If

        If ChkAccelCorrection.Checked And My.Settings.Accel_Correction_Enable Then
            With cLifeNote
                If Not (IsNumeric(.GeeX_Correction) Or IsNumeric(.GeeY_Correction) Or IsNumeric(.GeeZ_Correction)) Then
                    MessageBox.Show("Accelerometer correction not possible" & vbNewLine & "this tag does not have any correction parameters", "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' Unchecking fires ChkAccelCorrection_CheckedChanged, which overwrites the
                    ' AccelCorrection value stored just above.
                    ChkAccelCorrection.Checked = False
                End If
            End With
        End If
        ' Hiding rather than closing keeps FormClosing from cancelling the deployment while the
        ' next form is in use.
        Me.Visible = False
    End Sub

    Private Sub frmMissionParameters_Activated(sender As Object, e As System.EventArgs) Handles Me.Activated
        ' Refreshed on every activation, because BtnNext may have changed the saved value. The
        ' stored half-percent steps are halved for display.
        optPreviousValue.Text = "Use Previous set value of " & My.Settings.TerminationPercentage / 2 & "%"
        ' Centres the form horizontally in the main window at a fixed top position.
        Me.Left = (frmMDIMain.Width - Me.Width) / 2
        Me.Top = 234
        Label6.BackColor = Color.DodgerBlue
        Label6.ForeColor = Color.White
        Label3.BackColor = Color.DodgerBlue
        Label3.ForeColor = Color.White
        PboxLine.Width = Me.Width
    End Sub

    ''' <summary>
    ''' Any close, including the window's close box, cancels the deployment under this form's tag.
    ''' </summary>
    Private Sub frmMissionParameters_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        CancelDeployment(Me.Tag)

    End Sub



    Private Sub dtpReleaseDate_ValueChanged(sender As System.Object, e As System.EventArgs)
        ReleaseDateAndTime = DTReleaseDate.Value
        TrimTime(ReleaseDateAndTime)
    End Sub

    Private Sub btnResetRelease_Click(sender As Object, e As System.EventArgs) Handles btnResetRelease.Click

        ' Resets the release to the latest allowed time, cut back to the hour.
        ReleaseDateAndTime = DateAdd(DateInterval.Hour, 32768, Now)
        TrimTime(ReleaseDateAndTime)
        ' The limit moves on with the clock, as the reset value does.
        DTReleaseDate.MaxDate = DateAdd(DateInterval.Hour, 32768, Now)
        DTReleaseDate.Value = ReleaseDateAndTime
        ' A True result from SetPopOffTimer is reported as the timer not being reset.
        If cReleaseTimer.SetPopOffTimer Then
            WarningMessage("Pop-Off timer not reset")
        End If
    End Sub

    ''' <summary>
    ''' Subtracts the minute field and then the second field in place, so 14:37:52 becomes 14:00:00.
    ''' </summary>
    Sub TrimTime(ByRef dtp As System.DateTime)

        dtp = DateAdd(DateInterval.Minute, -dtp.Minute, dtp)
        dtp = DateAdd(DateInterval.Second, -dtp.Second, dtp)

    End Sub

    Private Sub DTPickerReleaseTime_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DTPickerReleaseTime.ValueChanged
        Dim dtpTZero As DateTime
        Dim dtpMinutes As Integer
        Dim dtpHours As Integer
        ' Runs only when the minute field is non-zero. It snaps the picker to the picked hour on
        ' today's date. With now at 10:25:30 and 14:15 picked, hours = -4, and 10:25:30 minus (-4h
        ' 25m 30s) gives 14:00:00. The reassignment fires this handler again, but then the minute
        ' is zero and it stops.
        If DTPickerReleaseTime.Value.Minute Then
            dtpTZero = Now
            dtpMinutes = Now.Minute
            dtpHours = dtpTZero.Hour - DTPickerReleaseTime.Value.Hour
            DTPickerReleaseTime.Value = dtpTZero - New TimeSpan(dtpHours, dtpMinutes, dtpTZero.Second)

        End If
    End Sub

    Private Sub DTReleaseDate_ValueChanged(sender As System.Object, e As System.EventArgs) Handles DTReleaseDate.ValueChanged
        Dim dt As DateTime = Now
        Dim DaysFromNow As Integer

        ReleaseDateAndTime = DTReleaseDate.Value


        ' A date of today or earlier gives a difference below 1. The picker is then moved to
        ' tomorrow at the current time, and the re-fired event sees 1 and leaves it.
        DaysFromNow = DateDiff(DateInterval.Day, Now, DTReleaseDate.Value.Date)

        If DaysFromNow < 1 Then
            dt = dt.AddDays(1)
            DTReleaseDate.Value = dt
        End If


    End Sub

    Private Sub ChkAccelCorrection_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChkAccelCorrection.CheckedChanged
        ' Writes the check state straight into the deploy note, so it changes even before Next is
        ' pressed.
        cDeploynote.AccelCorrection = ChkAccelCorrection.CheckState
    End Sub


End Class
