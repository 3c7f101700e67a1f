''' <summary>
''' Drives whole deployments and downloads against TagStandIn through the shared Deployment helpers.
''' It checks the deployment note and summary, the warning on redeploying before a download, the
''' wizard's last page, and a regime saved without a tag. It also checks the samples and diary
''' written to the CSV, the refusal to resume into another tag's file, and the columns written for
''' accelerometer correction. The helpers DeployOneBlock and PlanOneBlock return the start time that
''' later asserts and SetTagClock offsets build on. Dialogs.Seen collects the messages shown, and
''' Answers queues the replies before the call that raises each dialog.
''' </summary>
Public Class DeployTests
    <Fact>
    Public Sub DeployWritesTheNoteAndUpdateSummaryShowsTheBlock()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   Dim start As DateTime = Deployment.DeployOneBlock()
                   Assert.True(cComms.TagConnected, String.Join(" | ", Dialogs.Seen))
                   Assert.Equal(1, cDeploynote.GetNoOfBlocks)
                   Assert.Equal(start, cDeploynote.DeploymentBlockData(0).StartDate)
                   Dim summary As frmSummary = Host.Forms.frmSummary
                   Assert.Equal(1, summary.BlocksTabControl.TabPages.Count)
                   Dim tab As UDeploySummary = CType(summary.BlocksTabControl.TabPages(0).Controls(0), UDeploySummary)
                   ' One block is expected, logged at ten seconds and starting on the date that
                   ' DeployOneBlock returned.
                   Assert.Equal("10 seconds", tab.lblLoggingRate.Text)
                   Assert.Equal(start.ToShortDateString, tab.lblStartDate.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub RedeployingBeforeADownloadWarnsAndNoEndsIt()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   Deployment.DeployOneBlock()
                   Dim flags() As Byte = Nothing
                   Assert.False(cComms.GetSectorBlockBinary("", cIDBlock.Mode2FlagsAddr, 1, 1, ClsComms.eMemLocation.RamAddress, flags))
                   ' Only bit &H40 of the Mode2 flags byte is checked, and the deployment must
                   ' have set it.
                   Assert.Equal(&H40, flags(0) And &H40)
                   Assert.False(cComms.Connect(False))
                   ' The reply is queued before the second deploy: answering No to the
                   ' not-downloaded warning must leave neither the wizard nor the deploy form
                   ' open.
                   Answers.Reply("has not been downloaded", "No")
                   Deployment.DeployOneBlock()
                   Assert.Empty(Application.OpenForms.OfType(Of frmWizard))
                   Assert.Empty(Application.OpenForms.OfType(Of frmdeploy))
               End Sub)
    End Sub

    <Fact>
    Public Sub TheWizardsLastPageShowsFinishAndFinishGivesTheMenusBack()
        Ui.Run(Sub()
                   Host.Main()
                   mdUtils.Form_Disable(False)
                   Dim wizard As New frmWizard(mdGlobals.eFormWiz.eWizComplete)
                   wizard.Show()
                   ' The Finish button's right edge must lie inside the client area, so the button
                   ' is not pushed off the last page.
                   Assert.InRange(wizard.btnFinish.Right, 0, wizard.ClientSize.Width)
                   wizard.btnFinish.PerformClick()
                   Assert.True(Host.Main().FileMenu.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub ARegimeWithoutATagIsCreatedAndSavedWithBothBlocks()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   mdUtils.CloseAllForms()
                   TagStandIn.Stop() ' nothing may be sent
                   Dim wizard As New frmWizard(mdGlobals.eFormWiz.eWizStart)
                   wizard.Show()
                   ' The handler returns False for any other form, leaving it unanswered here. For
                   ' the no-tag form it picks the second tag type and presses Apply.
                   Dialogs.Answer(Function(f)
                                      If Not TypeOf f Is FrmNoTagdeployment Then Return False
                                      CType(f, FrmNoTagdeployment).TagTypeComboBox.SelectedIndex = 1
                                      Return Dialogs.Click(f, "Apply")
                                  End Function)
                   wizard.RadDummyDeployTag.Checked = True
                   ' The default notebook counts only its own sensors, not those of the tag read before.
                   Assert.Equal(Enumerable.Range(0, 8).Count(Function(slot) cLifeNote.SensorEnabled(slot)), cLifeNote.ActiveSensors)
                   wizard.BtnNext.PerformClick()
                   Deployment.PlanOneBlock()
                   ' DataSet is a structure, since the ReDim of a field on a fresh array element
                   ' in FileJobTests works. So second is a copy of the planned block, moved one
                   ' day later and placed to start where the first block's data ends.
                   Dim second As mdGlobals.DataSet = mdGlobals.DataBlocks(0)
                   second.StartDOC += 1
                   second.StopDOC += 1
                   second.Pointer = second.Size
                   mdGlobals.DataBlocks = {mdGlobals.DataBlocks(0), second}
                   Dim deploy As New frmdeploy
                   deploy.Show()
                   deploy.btnDeploy.PerformClick()
                   ' The deploy must leave exactly one wizard open, its completion page; Single
                   ' throws if there are none or several.
                   Dim complete As frmWizard = Application.OpenForms.OfType(Of frmWizard).Single()
                   Assert.Equal("Tag deployment successfully created", complete.lblDeploycomplete.Text)
                   Dim dpl As String = Path.Combine(Path.GetTempPath(), "notag.dpl")
                   Answers.ChooseFile(dpl)
                   complete.btn_Save.PerformClick()
                   ' Each block writes one "Start Day of Century" line to the .dpl file, so two
                   ' blocks give two lines.
                   Assert.Equal(2, File.ReadLines(dpl).Count(Function(l) l.StartsWith("Start Day of Century")))
                   mdUtils.CloseAllForms()
                   ' TagStandIn is started again so that later tests find a tag.
                   TagStandIn.Start()
               End Sub)
    End Sub

    <Fact>
    Public Sub DownloadWritesTheLoggedSamplesToBinAndCsv()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   Dim start As DateTime = Deployment.DeployOneBlock()
                   Deployment.SetTagClock(start.AddHours(1))
                   Dim bin As String = Path.Combine(Path.GetTempPath(), "download.bin")
                   Deployment.Download(bin)
                   Assert.True(File.Exists(bin), String.Join(" | ", Dialogs.Seen))
                   Dim csv As String = File.ReadAllText(Path.ChangeExtension(bin, ".csv"))
                   ' One hour at the ten-second rate gives 3600 / 10 = 360 samples, the first at
                   ' the start, so the last one is stamped start + 3590 s.
                   Assert.Contains("Data points available = 360", csv)
                   Assert.Contains(start.AddSeconds(3590).ToString("dd/MM/yyyy HH:mm:ss") & ",", csv)
               End Sub)
    End Sub

    <Fact>
    Public Sub APopOffTagKeepsItsReleaseInRangeAndItsDiaryEntriesApart()
        Ui.Run(Sub()
                   Host.ConnectNewTag(Sub(image) image(4) = image(4) Or 2) ' hardware word bit 1: integrated pop-off
                   Dim parameters As frmMissionParameters = Host.Forms.frmMissionParameters
                   Assert.InRange(parameters.DTReleaseDate.Value, DateTime.Now, DateTime.Now.AddDays(2)) ' the tag's hours to go
                   parameters.btn_cancel.PerformClick()
                   mdGlobals.ReleaseTime = 12
                   ' A release 2100 days ahead must be rejected with "Release timer out of range";
                   ' 30 days is then accepted and gives one block.
                   mdGlobals.ReleaseDateAndTime = DateTime.Today.AddDays(2100)
                   Deployment.DeployOneBlock()
                   Assert.Contains(Dialogs.Seen, Function(s) s.Contains("Release timer out of range"))
                   mdUtils.CloseAllForms() ' the wizard's error page
                   mdGlobals.ReleaseDateAndTime = DateTime.Today.AddDays(30)
                   Dim start As DateTime = Deployment.DeployOneBlock()
                   Assert.Equal(1, cDeploynote.GetNoOfBlocks)
                   Deployment.SetTagClock(start.AddHours(1))
                   Dim bin As String = Path.Combine(Path.GetTempPath(), "popoff.bin")
                   Deployment.Download(bin)
                   Dim csv As String = File.ReadAllText(Path.ChangeExtension(bin, ".csv"))
                   ' (?m) lets ^ match at each line start, so the pattern needs the Deployment
                   ' diary line to be followed directly by the "PopOff Date/Time" line.
                   Dim entries As String = "(?m)^Deployment,.*\r?\n^PopOff Date/Time,"
                   Assert.Matches(entries, csv)
                   Assert.Contains("No Daylog data has been recorded for the last deployment", csv)
                   ' Reading the diary again, as the engineering diary view does, finds the download's entry.
                   Dim diary As String = Path.Combine(Path.GetTempPath(), "diary.csv")
                   ' The diary is read again with GetDiary, which must return False, and written
                   ' as CSV; a Download entry must now follow the same two lines.
                   Using writer As New StreamWriter(diary)
                       Assert.False(cDiary.GetDiary(&H2000))
                       cDiary.CSV(writer)
                   End Using
                   Assert.Matches(entries & ".*\r?\n^Download,", File.ReadAllText(diary))
               End Sub)
    End Sub

    <Fact>
    Public Sub ResumingIntoAnotherTagsFileStopsTheDownload()
        Ui.Run(Sub()
                   Dim state As String = Host.ConnectNewTag()
                   Dim image() As Byte = File.ReadAllBytes(state)
                   Text.Encoding.ASCII.GetBytes("X99999").CopyTo(image, 2176 + 20) ' the life note's tag ID
                   Dim bin As String = Path.Combine(Path.GetTempPath(), "othertag.bin")
                   ' The first 100000 bytes of the altered image form a partly downloaded file
                   ' that carries another tag's ID.
                   File.WriteAllBytes(bin, image.Take(100000).ToArray())
                   Deployment.Download(bin)
                   Assert.Contains(Dialogs.Seen, Function(s) s.Contains("does not match"))
                   ' Download must refuse with "does not match" and leave the file at exactly
                   ' 100000 bytes, neither extended nor cut.
                   Assert.Equal(100000L, New FileInfo(bin).Length)
               End Sub)
    End Sub

    <Fact>
    Public Sub CorrectedGeeColumnsFollowTheHeader()
        ' The user setting is saved here and restored after Ui.Run, because the test turns
        ' accelerometer correction on.
        Dim setting As Boolean = G5_Host.My.MySettings.Default.Accel_Correction_Enable
        Ui.Run(Sub()
                   Host.ConnectNewTag(Sub(image)
                                          For slot As Integer = 5 To 7 ' Gee X, Y and Z on, with zero corrections
                                              image(2176 + 26 + slot) = image(2176 + 26 + slot) Or &H80
                                          Next
                                          Array.Clear(image, 2176 + 51, 24)
                                      End Sub)
                   G5_Host.My.MySettings.Default.Accel_Correction_Enable = True
                   Dim start As DateTime = Deployment.PlanOneBlock()
                   With mdGlobals.DataBlocks(0)
                       ' &HE0 sets bits 5, 6 and 7, the same slots switched on in the image above,
                       ' and each of them is given resolution 12.
                       .Sensors = .Sensors Or &HE0
                       For slot As Integer = 5 To 7
                           .Resolution(slot) = 12
                       Next
                       .Size = .packets * 30
                       ' The host's fast-log pointer is set to this block's Size past
                       ' TimeSeriesOffset.
                       mdGlobals.HostFLogPtr = .Size + cIDBlock.TimeSeriesOffset
                   End With
                   cDeploynote.AccelCorrection = True
                   Dim deploy As New frmdeploy
                   deploy.Show()
                   deploy.btnDeploy.PerformClick()
                   Deployment.SetTagClock(start.AddMinutes(10))
                   Dim bin As String = Path.Combine(Path.GetTempPath(), "gee.bin")
                   Deployment.Download(bin)
                   Dim lines As String() = File.ReadAllLines(Path.ChangeExtension(bin, ".csv"))
                   Dim header As String = lines.First(Function(l) l.StartsWith("Time Stamp"))
                   Dim row As String = lines.First(Function(l) System.Text.RegularExpressions.Regex.IsMatch(l, "^\d\d/\d\d/\d{4} "))
                   Assert.Contains("Gee X", header)
                   ' Trailing commas are trimmed from the data row, so each header column must
                   ' have exactly one value, with none missing or extra.
                   Assert.Equal(header.Split(","c).Length, row.TrimEnd(","c).Split(","c).Length)
               End Sub)
        G5_Host.My.MySettings.Default.Accel_Correction_Enable = setting
    End Sub
End Class
