Public Class TagJobTests
    <Fact>
    Public Sub ViewSensorsShowsTheEnabledSensorsConvertedFromTheAdcWords()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   Host.Main().ViewSensorsToolStripMenuItem.PerformClick()
                   Dim form As frmViewSensors = Application.OpenForms.OfType(Of frmViewSensors).Single()
                   ' The list fills after the form is shown, so messages are pumped until it has
                   ' rows or 15 s pass.
                   Assert.True(Ui.WaitFor(Function() form.lvwSensors.Items.Count > 0))
                   Dim adc() As Byte = Nothing
                   ' Reads 16 bytes of the ADC buffer from RAM, two for each of the eight slots
                   ' ranged below; the comms calls return True on failure, hence Assert.False.
                   Assert.False(cComms.GetSectorBlockBinary("", cIDBlock.A2DBuffAddr, 16, 1, ClsComms.eMemLocation.RamAddress, adc))
                   Dim slots As Integer() = Enumerable.Range(0, 8).Where(Function(s) cLifeNote.SensorEnabled(s)).ToArray()
                   Assert.Equal(slots.Select(Function(s) cLifeNote.SensorName(s)), form.lvwSensors.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                   For row As Integer = 0 To slots.Length - 1
                       ' Each word is low byte first: for slot 3, bytes 6 and 7 holding 16 and 2
                       ' give 16 + 2 * 256 = 528, which is then converted with that slot's
                       ' life-note entry.
                       Dim expected As Single = ADC2Eng(adc(slots(row) * 2) + adc(slots(row) * 2 + 1) * 256, cLifeNote(slots(row)))
                       Assert.InRange(CSng(form.lvwSensors.Items(row).SubItems(1).Text), expected - 0.5F, expected + 0.5F)
                   Next
                   form.Close()
                   Assert.True(Host.Main().TagToolStripMenuItem.Enabled)
               End Sub)
    End Sub

    ''' <summary>Sets the stand-in's clock three days back, then presses Set Clock and answers the box.</summary>
    Private Function SetClockAnswering(ByVal button As String) As TimeSpan
        Dim offset As TimeSpan
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   ' Three days back sets the tag clock clearly apart from the PC, so the offset
                   ' shows which of the two clocks was kept.
                   Deployment.SetTagClock(DateTime.Now.AddDays(-3))
                   mdGlobals.MBox_Check = False
                   Dim clock As New frmClockSet("CLOCKSET")
                   clock.Show()
                   Assert.True(Ui.WaitFor(Function() clock.btnSetClock.Enabled))
                   ' Queued before the click, because the confirmation box opens modally inside
                   ' PerformClick and the dialog timer answers it there.
                   Dialogs.Answer(Function(f) TypeOf f Is frmMbox AndAlso Dialogs.Click(f, button))
                   clock.btnSetClock.PerformClick()
                   Assert.True(clock.btnCancel.Enabled)
                   clock.Close()
                   Assert.False(cRam.UpdateTagTime)
                   ' PC time minus tag time: near zero after Yes, near three days after No.
                   offset = DateTime.Now - cRam.TagDateTime
               End Sub)
        Return offset
    End Function

    <Fact>
    Public Sub SetClockAnsweredYesSetsTheTagToPcTime()
        Assert.InRange(SetClockAnswering("&Yes").TotalSeconds, -3, 3)
    End Sub

    <Fact>
    Public Sub SetClockAnsweredNoLeavesTheTagClock()
        ' A margin of 0.01 day either way is 14.4 minutes.
        Assert.InRange(SetClockAnswering("&No").TotalDays, 2.99, 3.01)
    End Sub

    <Fact>
    Public Sub ApplyWaitingOutSecond55EndsWhenTheTagStopsAnswering()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   ' Noon plus 56 s keeps the tag between seconds 55 and 59 while the form reads
                   ' it, which the check below confirms.
                   Deployment.SetTagClock(DateTime.Today.AddHours(12).AddSeconds(56))
                   mdGlobals.MBox_Check = True
                   Dim clock As New frmClockSet("CLOCKSET")
                   clock.Show()
                   Assert.True(Ui.WaitFor(Function() clock.btnSetClock.Enabled))
                   Assert.InRange(mdGlobals.InstantTagTime.Second, 55, 59)
                   ' The pause comes after the form's own reads, so only the click meets a silent
                   ' tag.
                   TagStandIn.Pause(True)
                   Try
                       clock.btnSetClock.PerformClick() ' waits for second 0; the failed read closes the form instead
                   Finally
                       TagStandIn.Pause(False)
                       mdGlobals.MBox_Check = False
                   End Try
                   Assert.True(clock.IsDisposed)
               End Sub)
    End Sub
End Class

''' <summary>
''' Display rules that need no tag: list rows keep their text, and accelerometer counts convert by
''' range.
''' </summary>
Public Class DisplayRuleTests
    <Fact>
    Public Sub ListsShowDashedAndDottedValuesAsText()
        Ui.Run(Sub()
                   Host.Main()
                   Dim list As New frmGenList
                   list.headers({"Date", "Version", "Value"})
                   list.AddLine({"15-12-2026", "1.2.3", "-1.5"})
                   Dim item As ListViewItem = list.lvWindow.Items(0)
                   ' Dashed dates, dotted versions and negative numbers must come out exactly as
                   ' given, not reformatted.
                   Assert.Equal({"15-12-2026", "1.2.3", "-1.5"}, item.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(i) i.Text))
                   list.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub TheMostNegativeAccelerometerCountIsNegative()
        ' The range is set first; with 2 g, a count of 2048 is expected to give -2.0.
        cDeploynote.GRange = mdGlobals.eMMA_Grange.G2_0
        Assert.Equal(-2.0F, mdUtils.Accel16bit(2048))
    End Sub
End Class
