''' <summary>
''' Checks the block setup form's handling of repeat settings, key filtering, adding, submitting and
''' removing blocks, and the hand-over between the calibration and verification boxes. Each test
''' connects a new tag, closes every form and shows frmBlockSetup. Plan and TabOf then fill a
''' block's tab. The tests read the results back from mdGlobals, such as DataBlocks, Cal_run,
''' Veri_Run and Cal_Mode.
''' </summary>
Public Class BlockSetupTests
    ''' <summary>Opens the block setup and sets its current tab to the day after tomorrow, from..to hours.</summary>
    Private Shared Function Plan(ByVal tab As TabUserControl, ByVal fromHour As Integer, ByVal toHour As Integer) As TabUserControl
        ' Both date pickers get the same day and the time pickers carry the hours, so Plan(tab, 1,
        ' 2) gives a block from 01:00 to 02:00 two days ahead; fromHour must be below toHour for
        ' the stop to come after the start.
        Dim day As DateTime = DateTime.Today.AddDays(2)
        tab.DTPickerStartDate.Value = day
        tab.DTPickerStopDate.Value = day
        tab.DTPickerStartTime.Value = day.AddHours(fromHour)
        tab.DTPickerStopTime.Value = day.AddHours(toHour)
        Return tab
    End Function

    Private Shared Function TabOf(ByVal setup As frmBlockSetup, ByVal i As Integer) As TabUserControl
        ' The first control of each tab page is taken to be the block's TabUserControl; CType
        ' throws an InvalidCastException if any other control comes first.
        Return CType(setup.BlocksTabControl.TabPages(i).Controls(0), TabUserControl)
    End Function

    <Fact>
    Public Sub AddedBlocksWaitForVerifyAndRemovingTheFirstRestartsThePointers()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   mdUtils.CloseAllForms()
                   Dim setup As frmBlockSetup = Host.Forms.frmBlockSetup
                   setup.Show()
                   Dim first As TabUserControl = Plan(TabOf(setup, 0), 1, 2)
                   ' A repeat rate with a blank count is no repeat, as a zero count is.
                   first.txtRepeatRate.Text = "60"
                   first.txtRepeatCount.Text = ""
                   setup.btnSubmitBlock.PerformClick()
                   Assert.True(setup.btnNext.Enabled, String.Join(" | ", Dialogs.Seen))
                   ' The blank count must turn the rate of 60 into no repeat at all, stored as
                   ' RptRate 0.
                   Assert.Equal(0, mdGlobals.DataBlocks(0).RptRate)
                   ' Letters are kept out of the repeat count, and a click on the tab's background does nothing.
                   Dim key As New KeyPressEventArgs("a"c)
                   Ui.Invoke(first.txtRepeatCount, "OnKeyPress", key)
                   Assert.True(key.Handled)
                   Dim width As Integer = setup.Width
                   Ui.Invoke(first, "OnClick", EventArgs.Empty)
                   Assert.Equal(width, setup.Width)
                   ' This adds two more blocks, at 03:00–04:00 and 05:00–06:00. Next stays
                   ' disabled from Add until Submit, and CurrentSet indexes the tab just added.
                   For Each hours As Integer() In {New Integer() {3, 4}, New Integer() {5, 6}}
                       setup.btnAddBlock.PerformClick()
                       Assert.False(setup.btnNext.Enabled)
                       Plan(TabOf(setup, setup.CurrentSet), hours(0), hours(1))
                       setup.btnSubmitBlock.PerformClick()
                       Assert.True(setup.btnNext.Enabled, String.Join(" | ", Dialogs.Seen))
                   Next
                   setup.BlocksTabControl.SelectedIndex = 0
                   Assert.Equal(0, setup.CurrentSet)
                   ' With three blocks A, B and C, removing A must lay the pointers out again from
                   ' zero: B moves to 0, and C moves to B's Size.
                   setup.btnRemoveBlock.PerformClick()
                   Assert.Equal(0, mdGlobals.DataBlocks(0).Pointer)
                   Assert.Equal(mdGlobals.DataBlocks(0).Size, mdGlobals.DataBlocks(1).Pointer)
                   mdUtils.CloseAllForms()
               End Sub)
    End Sub

    <Fact>
    Public Sub CalibrationAndVerificationBoxesHandOverToEachOther()
        Ui.Run(Sub()
                   Host.ConnectNewTag(Sub(image) image(8) = 80) ' firmware 3.80, which allows calibration
                   mdUtils.CloseAllForms()
                   Dim setup As frmBlockSetup = Host.Forms.frmBlockSetup
                   setup.Show()
                   Dim first As TabUserControl = Plan(TabOf(setup, 0), 1, 2)
                   first.SetResolution(1, 8)
                   setup.btnSubmitBlock.PerformClick()
                   setup.btnAddBlock.PerformClick()
                   Dim second As TabUserControl = TabOf(setup, 1)
                   ' Checking verification and then calibration must leave only calibration on,
                   ' with Cal_run set and Veri_Run cleared.
                   second.ChkVerification.Checked = True
                   second.chkCalibration.Checked = True
                   Assert.True(second.chkCalibration.Checked)
                   Assert.True(mdGlobals.Cal_run)
                   Assert.False(mdGlobals.Veri_Run)
                   Assert.Equal(8, first.Resolution(1)) ' calibration sets this block's resolutions only
                   ' Unchecking calibration and then toggling verification on and off must leave
                   ' calibration off and Cal_Mode back at 0.
                   second.chkCalibration.Checked = False
                   second.ChkVerification.Checked = True
                   second.ChkVerification.Checked = False
                   Assert.False(mdGlobals.Cal_run)
                   Assert.Equal(0, mdGlobals.Cal_Mode)
                   mdUtils.CloseAllForms()
               End Sub)
    End Sub
End Class
