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
    Public Sub DownloadWritesTheLoggedSamplesToBinAndCsv()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   Dim start As DateTime = Deployment.DeployOneBlock()
                   Deployment.SetTagClock(start.AddHours(1))
                   Dim bin As String = Path.Combine(Path.GetTempPath(), "download.bin")
                   Answers.ChooseFile(bin)
                   Answers.Reply("deep sleep", "No")
                   Ui.Invoke(Host.Main(), "DownloadTag", Host.Main().btn_Download, EventArgs.Empty)
                   Assert.True(File.Exists(bin), String.Join(" | ", Dialogs.Seen))
                   Dim csv As String = File.ReadAllText(Path.ChangeExtension(bin, ".csv"))
                   Assert.Contains("Data points available = 360", csv)
                   Assert.Contains(start.AddSeconds(3590).ToString("dd/MM/yyyy HH:mm:ss") & ",", csv)
               End Sub)
    End Sub
End Class
