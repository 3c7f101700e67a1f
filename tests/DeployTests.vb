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
                   Assert.Equal(&H40, flags(0) And &H40)
                   Assert.False(cComms.Connect(False))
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
                   Assert.InRange(wizard.btnFinish.Right, 0, wizard.ClientSize.Width)
                   wizard.btnFinish.PerformClick()
                   Assert.True(Host.Main().FileMenu.Enabled)
               End Sub)
    End Sub

    <Fact>
    Public Sub ARegimeWithoutATagIsCreatedAndSavedWithBothBlocks()
        Ui.Run(Sub()
                   Host.Main()
                   mdUtils.CloseAllForms()
                   TagStandIn.Stop() ' nothing may be sent
                   Dim wizard As New frmWizard(mdGlobals.eFormWiz.eWizStart)
                   wizard.Show()
                   Dialogs.Answer(Function(f)
                                      If Not TypeOf f Is FrmNoTagdeployment Then Return False
                                      CType(f, FrmNoTagdeployment).TagTypeComboBox.SelectedIndex = 1
                                      Return Dialogs.Click(f, "Apply")
                                  End Function)
                   wizard.RadDummyDeployTag.Checked = True
                   wizard.BtnNext.PerformClick()
                   Deployment.PlanOneBlock()
                   Dim second As mdGlobals.DataSet = mdGlobals.DataBlocks(0)
                   second.StartDOC += 1
                   second.StopDOC += 1
                   second.Pointer = second.Size
                   mdGlobals.DataBlocks = {mdGlobals.DataBlocks(0), second}
                   Dim deploy As New frmdeploy
                   deploy.Show()
                   deploy.btnDeploy.PerformClick()
                   Dim complete As frmWizard = Application.OpenForms.OfType(Of frmWizard).Single()
                   Assert.Equal("Tag deployment successfully created", complete.lblDeploycomplete.Text)
                   Dim dpl As String = Path.Combine(Path.GetTempPath(), "notag.dpl")
                   Answers.ChooseFile(dpl)
                   complete.btn_Save.PerformClick()
                   Assert.Equal(2, File.ReadLines(dpl).Count(Function(l) l.StartsWith("Start Day of Century")))
                   mdUtils.CloseAllForms()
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
                   Assert.Contains("Data points available = 360", csv)
                   Assert.Contains(start.AddSeconds(3590).ToString("dd/MM/yyyy HH:mm:ss") & ",", csv)
               End Sub)
    End Sub
End Class
