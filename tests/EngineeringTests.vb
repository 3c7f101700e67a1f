' Engineering and Production Tools jobs, called directly from behind the licence check.
Public Class EngineeringTests
    <Fact>
    Public Sub CalibrationDownloadOfANormallyDeployedTagSaysSo()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   Deployment.DeployOneBlock()
                   Answers.ChooseFile(Path.Combine(Path.GetTempPath(), "calibration.bin"))
                   Ui.Invoke(Host.Main(), "DownloadTag", Host.Main().CalibrationDownload, EventArgs.Empty)
                   Assert.Contains(Dialogs.Seen, Function(s) s.Contains("Calibration download on a tag that" & vbNewLine & "has been deployed in Normal logging mode"))
               End Sub)
    End Sub

    <Fact>
    Public Sub SetRamWritesTheTypedValueAndCancelEndsIt()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   Dim main As frmMDIMain = Host.Main()
                   Dialogs.Answer(Function(f) f.Controls.OfType(Of TextBox).Any() AndAlso Dialogs.Click(f, "Cancel", "&Cancel"))
                   Ui.Invoke(main, "SetRamToolStripMenuItem_Click", main, EventArgs.Empty)
                   Answers.Type("1072")
                   Answers.Type("85")
                   Ui.Invoke(main, "SetRamToolStripMenuItem_Click", main, EventArgs.Empty)
                   Dim ram() As Byte = Nothing
                   Assert.False(cComms.GetSectorBlockBinary("", 1072, 1, 1, ClsComms.eMemLocation.RamAddress, ram))
                   Assert.Equal(85, ram(0))
               End Sub)
    End Sub

    <Fact>
    Public Sub UpdateLifetimeNotebookAssignsTheNextIdsFromTheChosenAllocationFile()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   Dim allocation As String = Path.Combine(Path.GetTempPath(), "allocation.csv")
                   File.WriteAllText(allocation, "A00123,P00001,01/01/2026,DST450" & vbCrLf)
                   Dim form As New frmUpdateLifenote
                   form.Show()
                   Assert.Equal("Tag_Number_Allocation.csv", form.lblpath.Text)
                   Answers.ChooseFile(allocation)
                   Ui.Invoke(form, "Label4_Click", form, EventArgs.Empty)
                   For Each expected As String In {"A00124", "A00125"}
                       Dim previous As String = cLifeNote.TagID
                       Ui.Invoke(form, "Label3_Click", form, EventArgs.Empty)
                       Assert.Equal(expected, form.lblNewID.Text)
                       form.btn_Updatenotebook.PerformClick()
                       form.btn_Connect.PerformClick()
                       Assert.Equal(expected, cLifeNote.TagID)
                       Assert.Equal(previous, cLifeNote.ProductionID)
                   Next
                   form.Close()
                   Assert.StartsWith("A00125,A00124,", File.ReadAllLines(allocation).Last())
               End Sub)
    End Sub
End Class
