''' <summary>
''' Exercises the connection layer through TagStandIn: the first connect and its summary, a
''' reconnect after the tag stops and restarts from its saved state, RAM writes read back byte by
''' byte, a baud change the tag does not answer, and nested delays. Each test runs its body through
''' Ui.Run. Where a test checks Connect, WriteData or GetSectorBlockBinary, it expects a False
''' return.
''' </summary>
Public Class CommsTests
    <Fact>
    Public Sub ConnectReadsTheStandInsIdBlockLifeNoteAndShowsTheSummary()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   Assert.True(cComms.TagConnected)
                   Assert.Equal(3.9F, cIDBlock.FirmwareVersionNo)
                   Assert.Equal("P05059", cLifeNote.TagID)
                   Assert.True(cDeploynote.VirginTag)
                   Assert.True(Forms.frmSummary.Visible)
                   Assert.Equal(0, Forms.frmSummary.Left)
                   ' Each summary row is flattened to "name=value" from its first two columns, so
                   ' one Contains checks a label and its text together.
                   Dim lines As String() = Forms.frmSummary.lvwSummary.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(0).Text & "=" & i.SubItems(1).Text).ToArray()
                   Assert.Contains("Tag ID=P05059", lines)
                   Assert.Contains("Deployment=Virgin tag, no deployment", lines)
               End Sub)
    End Sub

    <Fact>
    Public Sub UnpluggingTheTagLeavesTheProgramRunningAndItConnectsAgain()
        Ui.Run(Sub()
                   Dim state As String = Host.ConnectNewTag()
                   TagStandIn.Stop()
                   ' The condition never holds, so WaitFor runs its full timeout with the tag
                   ' gone; Start then resumes from the same saved state file.
                   Ui.WaitFor(Function() False, 1)
                   TagStandIn.Start(state)
                   Assert.False(cComms.Connect(False), String.Join(" | ", Dialogs.Seen))
               End Sub)
    End Sub

    <Fact>
    Public Sub RamWriteReadsBackThroughGetSector()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   Dim ram() As Byte = Nothing
                   ' The value is stored low byte first. Reading four bytes from &H42E gives the
                   ' two bytes before it, which must be 0, then &H34 at &H430 and &H12 at &H431.
                   Assert.False(cComms.WriteData("test", &H430, &H1234, mdGlobals.eWriteOptions.Write_Validate))
                   Assert.False(cComms.GetSectorBlockBinary("", &H42E, 4, 1, ClsComms.eMemLocation.RamAddress, ram))
                   Assert.Equal(New Byte() {0, 0, &H34, &H12}, ram)
               End Sub)
    End Sub

    <Fact>
    Public Sub ABaudRateChangeTheTagDoesNotAnswerLeavesTheNextCommandWorking()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   TagStandIn.Pause(True)
                   ' Finally unpauses the tag even when the assert fails, so the rest of the test
                   ' does not talk to a silent tag.
                   Try
                       Assert.True(cComms.SetSystemBaudRate(ClsComms.eCommsSpeed.HighSpeed))
                   Finally
                       TagStandIn.Pause(False)
                   End Try
                   Ui.WaitFor(Function() False, 1) ' the late answer arrives and is taken
                   Dim ram() As Byte = Nothing
                   ' The layout is the same low-byte-first order as above, so &H4321 reads back as
                   ' &H21, &H43.
                   Assert.False(cComms.WriteData("test", &H430, &H4321, mdGlobals.eWriteOptions.Write_Validate))
                   Assert.False(cComms.GetSectorBlockBinary("", &H430, 2, 1, ClsComms.eMemLocation.RamAddress, ram))
                   Assert.Equal(New Byte() {&H21, &H43}, ram)
               End Sub)
    End Sub

    <Fact>
    Public Sub ADelayStartedDuringADelayEndsBoth()
        Ui.Run(Sub()
                   Dim inner As New Timer With {.Interval = 20}
                   ' The tick stops its own timer first so that it fires only once, then nests a
                   ' 50 ms Delay inside the outer 300 ms one; the test passes if both return.
                   AddHandler inner.Tick, Sub()
                                              inner.Stop()
                                              mdUtils.Delay(50)
                                          End Sub
                   inner.Start()
                   mdUtils.Delay(300)
                   inner.Dispose()
               End Sub)
    End Sub
End Class
