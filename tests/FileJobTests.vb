''' <summary>
''' Covers file-based jobs across three classes. FileJobTests stores a restricted tag number and
''' saves and reloads a regime with a new start. ConvertTests converts a downloaded .bin file to CSV
''' again and compares the rows. DiveFilterTests writes dive entries straight into a tag image and
''' checks both the dive-length filter on conversion and the reading of dive packets on download.
''' Images and files go to the temp folder, and dialog answers are queued before the menu handler
''' that needs them is invoked.
''' </summary>
Public Class FileJobTests
    <Fact>
    Public Sub RestrictedAccessStoresTheNewTagNumber()
        Ui.Run(Sub()
                   Dim main As frmMDIMain = Host.Main()
                   ' The tag number is typed in lower case and must be stored in upper case;
                   ' Reload rereads the saved settings, so the assert checks what was kept.
                   Answers.Type("a12345")
                   Ui.Invoke(main, "RestrictedAccessToolStripMenuItem_Click", main, EventArgs.Empty)
                   G5_Host.My.MySettings.Default.Reload()
                   Assert.Contains("A12345", G5_Host.My.MySettings.Default.Restricted_access_tags)
               End Sub)
    End Sub

    <Fact>
    Public Sub LoadingAPastRegimeShiftsEveryBlockToTheChosenStart()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   mdGlobals.G_TagSignature = cLifeNote.TagSignature()
                   ' StartDOC and StopDOC count days from G_DatumDate, and today is that count for
                   ' today's date.
                   Dim today As Integer = (DateTime.Today - mdGlobals.G_DatumDate).Days
                   Dim blocks(1) As mdGlobals.DataSet
                   For i As Integer = 0 To 1
                       ReDim blocks(i).Resolution(7)
                       ' Block 0 runs from today-10 to today-8 and block 1 from today-7 to
                       ' today-5, so the starts are three days apart.
                       blocks(i).StartDOC = today - 10 + 3 * i
                       blocks(i).StopDOC = blocks(i).StartDOC + 2
                       blocks(i).StartDate = blocks(i).StartDOC
                       blocks(i).StopDate = blocks(i).StopDOC
                       blocks(i).Rate = 60
                       blocks(i).Sensors = 6
                   Next
                   mdGlobals.DataBlocks = blocks
                   ReleaseDateAndTime = DateTime.Today.AddDays(30)
                   Dim dpl As String = Path.Combine(Path.GetTempPath(), "regime.dpl")
                   Dim wizard As New frmWizard(mdGlobals.eFormWiz.eWizStart)
                   wizard.Show()
                   ' The regime is saved through the wizard, then DataBlocks is cleared so that
                   ' the values asserted next can only come from the loaded file.
                   Ui.Invoke(wizard, "WriteDPL", dpl)
                   mdGlobals.DataBlocks = Nothing

                   Dim newStart As DateTime = DateTime.Today.AddDays(5)
                   Answers.ChooseFile(dpl)
                   Dialogs.Answer(Function(f)
                                      If Not TypeOf f Is frmDialog Then Return False
                                      CType(f, frmDialog).dtpNewStart.Value = newStart
                                      Return Dialogs.Click(f, "OK")
                                  End Function)
                   Ui.Invoke(wizard, "btnChooseFile_Click", wizard, EventArgs.Empty)
                   ' Every block moves by the same 15 days: starts go from today-10 and today-7 to
                   ' today+5 and today+8, and stops from today-8 and today-5 to today+7 and
                   ' today+10.
                   Assert.Equal({today + 5, today + 8}, mdGlobals.DataBlocks.Select(Function(b) CInt(b.StartDOC)))
                   Assert.Equal({today + 7, today + 10}, mdGlobals.DataBlocks.Select(Function(b) CInt(b.StopDOC)))
                   ' Verify must set RegimeStart to the chosen start and close the wizard;
                   ' DeployTag afterwards must open the wizard again.
                   Ui.Invoke(Host.Forms.frmBlockSetup, "btnSubmitBlock_Click", Nothing, EventArgs.Empty) ' Verify: the regime starts at the first block
                   Assert.Equal(newStart, mdGlobals.RegimeStart)
                   Assert.False(mdUtils.FormExists("WIZARD"))
                   Host.Forms.frmMissionParameters.btn_cancel.PerformClick()
                   Host.Main().DeployTag()
                   Assert.True(mdUtils.FormExists("WIZARD"))
                   mdUtils.CloseAllForms()
               End Sub)
    End Sub
End Class

Public Class ConvertTests
    ''' <summary>The time-series rows of a CSV: those that start with a date and time.</summary>
    Private Shared Function Rows(ByVal csv As String) As String()
        ' A row matches a dd/dd/dddd date, a time, and a numeric first field, each followed by a
        ' comma; header and note lines fail the pattern.
        Return File.ReadLines(csv).Where(Function(l) System.Text.RegularExpressions.Regex.IsMatch(l, "^\d\d/\d\d/\d{4} [\d:]+,[-\d.]+,")).ToArray()
    End Function

    <Fact>
    Public Sub ConvertingADownloadWritesTheDownloadsOwnRows()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   Dim start As DateTime = Deployment.DeployOneBlock()
                   Deployment.SetTagClock(start.AddMinutes(10))
                   Dim bin As String = Path.Combine(Path.GetTempPath(), "convert.bin")
                   Deployment.Download(bin)
                   Dim downloaded As String() = Rows(Path.ChangeExtension(bin, ".csv"))
                   ' Ten minutes at the ten-second rate gives 600 / 10 = 60 rows.
                   Assert.Equal(60, downloaded.Length)
                   Answers.ChooseFile(bin)
                   ' Converting the same .bin file rewrites the CSV beside it, and its rows must
                   ' equal the download's rows, in order.
                   Ui.Invoke(Host.Main(), "mnuConvertToCSV_Click", Host.Main(), EventArgs.Empty)
                   Assert.Equal(downloaded, Rows(Path.ChangeExtension(bin, ".csv")))
               End Sub)
    End Sub
End Class

Public Class DiveFilterTests
    ''' <summary>Adds a dive of the given packets to the index and data areas of a tag image.</summary>
    Private Shared Sub AddDive(ByVal image() As Byte, ByVal n As Integer, ByVal dataAt As Integer, ByVal packets As Integer, ByVal start As DateTime)
        ' Index entries of 16 bytes fill backwards from the end of tag memory: dive 0 takes the
        ' last 16 bytes and dive 1 the 16 before them.
        Dim header As Integer = cIDBlock.Size + cIDBlock.RamSize + cLifeNote.LIFENOTE_SIZE
        Dim entry As Integer = header + cIDBlock.TotalTagBytes - 16 * (n + 1)
        Dim size As Integer = packets * 12
        Dim day As Integer = (start.Date - mdGlobals.G_DatumDate).Days
        ' Two-byte fields are written low byte first. For example, a start at 13:30 leaves 1440 -
        ' 810 = 630 minutes, stored as 118, 2. day and size must stay below 65536 to fit.
        Dim minutesLeft As Integer = 1440 - (start.Hour * 60 + start.Minute)
        Dim fields() As Byte = {0, 0, 0, 0, &HFF, day Mod 256, day \ 256, minutesLeft Mod 256, minutesLeft \ 256, 60, 0, size Mod 256, size \ 256, 0, 0, 0}
        fields.CopyTo(image, entry)
        ' Each packet takes 12 bytes of the data area from dataAt onward, and every byte is set to
        ' &H48.
        For i As Integer = 0 To size - 1
            image(header + dataAt + i) = &H48
        Next
    End Sub

    <Fact>
    Public Sub ConvertingWritesOnlyTheDivesAtOrAboveTheChosenLength()
        Ui.Run(Sub()
                   Dim state As String = Host.ConnectNewTag()
                   Dim start As DateTime = Deployment.DeployOneBlock(3277)
                   Dim image() As Byte = File.ReadAllBytes(state) ' the stand-in saves its memory after every write
                   ' Dive 0 takes 5 × 12 = 60 bytes, so dive 1 starts 60 bytes later and fills 20
                   ' × 12 = 240 bytes.
                   AddDive(image, 0, cDeploynote.FastLogPointer, 5, start.AddHours(1))
                   AddDive(image, 1, cDeploynote.FastLogPointer + 60, 20, start.AddHours(2))
                   Dim bin As String = Path.Combine(Path.GetTempPath(), "dives.bin")
                   File.WriteAllBytes(bin, image)

                   Answers.ChooseFile(bin)
                   Dialogs.Answer(Function(f)
                                      If Not TypeOf f Is frmDiveFilter Then Return False
                                      ' With a minimum of 50, the 20-packet dive (80 points, as
                                      ' asserted below) is kept and the 5-packet dive (20 points)
                                      ' is left out.
                                      CType(f, frmDiveFilter).nudMinSamples.Value = 50
                                      Return Dialogs.Click(f, "OK")
                                  End Function)
                   Ui.Invoke(Host.Main(), "mnuConvertToCSV_Click", Host.Main(), EventArgs.Empty)
                   Assert.True(File.Exists(Path.ChangeExtension(bin, ".csv")), String.Join(" | ", Dialogs.Seen))
                   Dim csv As String = File.ReadAllText(Path.ChangeExtension(bin, ".csv"))
                   Assert.Contains("Data points available = 80", csv)
                   Assert.DoesNotContain("Data points available = 20", csv)
               End Sub)
    End Sub

    <Fact>
    Public Sub DownloadReadsTheDivePacketsAtTheFastLogPointer()
        Ui.Run(Sub()
                   Dim state As String = Host.ConnectNewTag()
                   Dim start As DateTime = Deployment.PlanOneBlock(3277)
                   mdGlobals.HostFLogPtr = 12 * 8192 - 2000 ' in the second half of an 8 KB download block
                   Dim deploy As New frmdeploy
                   deploy.Show()
                   deploy.btnDeploy.PerformClick()
                   ' The tag is stopped before its saved image is edited, then started from the
                   ' edited file and connected again so that the new dive is read.
                   TagStandIn.Stop()
                   Dim image() As Byte = File.ReadAllBytes(state)
                   ' The host pointer set above is 12 × 8192 - 2000 = 96304, which is 6192 bytes
                   ' into the twelfth 8192-byte block, past its 4096 midpoint.
                   AddDive(image, 0, cDeploynote.FastLogPointer, 5, start.AddHours(1))
                   File.WriteAllBytes(state, image)
                   TagStandIn.Start(state)
                   Assert.False(cComms.Connect(False))
                   Deployment.SetTagClock(start.AddHours(2))
                   Dim bin As String = Path.Combine(Path.GetTempPath(), "divedownload.bin")
                   Deployment.Download(bin)
                   ' The dive's bytes (0x48) decode to 26.00 m and 8.063 °C; erased flash would give 117.84 m.
                   Assert.Contains(start.AddHours(1).ToString("dd/MM/yyyy HH:mm:ss") & ".000,26.00,8.063", File.ReadAllText(Path.ChangeExtension(bin, ".csv")))
               End Sub)
    End Sub
End Class
