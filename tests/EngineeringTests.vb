' Engineering and Production Tools jobs, called directly from behind the licence check.
Public Class EngineeringTests
    <Fact>
    Public Sub CalibrationDownloadOfANormallyDeployedTagSaysSo()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   Deployment.DeployOneBlock()
                   Answers.ChooseFile(Path.Combine(Path.GetTempPath(), "calibration.bin"))
                   ' DownloadTag is raised as if it came from the CalibrationDownload item; on a
                   ' normally deployed tag it must show the Normal-mode warning.
                   Ui.Invoke(Host.Main(), "DownloadTag", Host.Main().CalibrationDownload, EventArgs.Empty)
                   Assert.Contains(Dialogs.Seen, Function(s) s.Contains("Calibration download on a tag that" & vbNewLine & "has been deployed in Normal logging mode"))
               End Sub)
    End Sub

    <Fact>
    Public Sub SetRamWritesTheTypedValueAndCancelEndsIt()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   Dim main As frmMDIMain = Host.Main()
                   ' The first SetRam run is cancelled at its text-box prompt. The two answers
                   ' typed after it feed the second run: the address 1072 decimal (&H430) and the
                   ' value 85.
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
                   cLifeNote.TempOffset = 15 ' not one of the offsets offered, so none is picked
                   Dim form As New frmUpdateLifenote
                   form.Show()
                   Assert.Equal("Tag_Number_Allocation.csv", form.lblpath.Text)
                   Answers.ChooseFile(allocation)
                   Ui.Invoke(form, "lblpath_Click", form, EventArgs.Empty)
                   ' Each click on lblNewID must offer the next ID after the file's last one,
                   ' A00123 → A00124 → A00125. After Update and Connect, the tag holds that ID,
                   ' and ProductionID keeps the ID it replaced.
                   For Each expected As String In {"A00124", "A00125"}
                       Dim previous As String = cLifeNote.TagID
                       Ui.Invoke(form, "lblNewID_Click", form, EventArgs.Empty)
                       Assert.Equal(expected, form.lblNewID.Text)
                       form.btn_Updatenotebook.PerformClick()
                       form.btn_Connect.PerformClick()
                       Assert.Equal(expected, cLifeNote.TagID)
                       Assert.Equal(previous, cLifeNote.ProductionID)
                   Next
                   form.Close()
                   ' The allocation file's last line must pair the newest ID with the one before
                   ' it, and the offset of 15 must survive both updates.
                   Assert.StartsWith("A00125,A00124,", File.ReadAllLines(allocation).Last())
                   Assert.Equal(15, cLifeNote.TempOffset)
                   ' Under the modal dialog the ID Block Contents window of an engineering connect stays
                   ' open through the dialog's Connect, which restores it and offers the ID read back.
                   AsEngineer(Sub()
                                  Assert.False(cComms.Connect(False))
                                  Dim idWindow As frmGenList = cIDBlock.frmIDShow
                                  Dim modal As New frmUpdateLifenote
                                  Dialogs.Answer(Function(f)
                                                     If f IsNot modal Then Return False
                                                     ' BeginInvoke queues Connect and then Close on the
                                                     ' message loop that ShowDialog runs, so they run in
                                                     ' that order once the dialog is up; the handler
                                                     ' claims only this dialog.
                                                     modal.BeginInvoke(New MethodInvoker(AddressOf modal.btn_Connect.PerformClick))
                                                     modal.BeginInvoke(New MethodInvoker(AddressOf modal.Close))
                                                     Return True
                                                 End Function)
                                  modal.ShowDialog()
                                  ' The ID window from the engineering connect must still be the
                                  ' same instance, and the dialog must show the ID read back, with
                                  ' Update enabled.
                                  Assert.Same(idWindow, cIDBlock.frmIDShow)
                                  Assert.Equal("A00125", modal.txtFileEntry2.Text)
                                  Assert.True(modal.btn_Updatenotebook.Enabled)
                              End Sub)
               End Sub)
    End Sub

    ''' <summary>Runs the work with the host in engineering mode, held in memory only, as the engineering start does.</summary>
    Private Shared Sub AsEngineer(ByVal work As Action)
        ' Finally always sets UserMode back, even if work throws, so any other mode set before the
        ' call is not restored.
        mdGlobals.G_HostMode = mdGlobals.eHostVersion.EngineeringMode
        Try
            work()
        Finally
            mdGlobals.G_HostMode = mdGlobals.eHostVersion.UserMode
        End Try
    End Sub

    <Fact>
    Public Sub AnOpenedImageShowsAndExportsItsCalibrationTablesSigned()
        Ui.Run(Sub()
                   Dim state As String = Host.ConnectNewTag(Sub(image)
                                                                 ' The two bytes are stored low byte first, so &HFFFE
                                                                 ' = 65534, which read as a signed value is 65534 -
                                                                 ' 65536 = -2.
                                                                 image(2304 + &H100000) = &HFE ' first temperature entry -2
                                                                 image(2304 + &H100001) = &HFF
                                                             End Sub)
                   Deployment.DeployOneBlock()
                   Dim bin As String = Path.Combine(Path.GetTempPath(), "image.bin")
                   File.Copy(state, bin, True)
                   mdUtils.OpenBinaryFile(bin)
                   cCalTables.Show(28)
                   ' The temperature table window is found by its Tag; Single throws unless
                   ' exactly one such window is open.
                   Dim table As frmGenList = Application.OpenForms.OfType(Of frmGenList).Single(Function(f) "TEMPERATURE".Equals(f.Tag))
                   Assert.Equal("-2", table.lvWindow.Items(0).SubItems(1).Text)
                   Dim csv As String = Path.Combine(Path.GetTempPath(), "tables.csv")
                   ' The CSV export runs in engineering mode and must print the same signed -2
                   ' after the table heading.
                   AsEngineer(Sub()
                                  Using writer As New StreamWriter(csv)
                                      cCalTables.CSV(writer)
                                  End Using
                              End Sub)
                   Assert.Contains("Temperature Compensation Table" & Environment.NewLine & "-2 , ", File.ReadAllText(csv))
               End Sub)
    End Sub

    <Fact>
    Public Sub AnEngineerOpensATagWithACorruptNoteAsVirgin()
        Ui.Run(Sub()
                   AsEngineer(Sub()
                                  ' The reply is queued before the connect, so it is there when
                                  ' the connect asks whether to open the tag as virgin.
                                  Answers.Reply("Open as virgin", "Yes")
                                  Host.ConnectNewTag(Sub(image) image(2304 + &H10000) = 11) ' eleven blocks in the note
                              End Sub)
                   Assert.True(cDeploynote.VirginTag)
               End Sub)
    End Sub

    <Fact>
    Public Sub EngineeringViewsDecodeTheNotePageAndKeepTheirWindows()
        Ui.Run(Sub()
                   Host.ConnectNewTag()
                   Deployment.DeployOneBlock()
                   ' Both answers are queued before ViewExtPage: page 256, and No to raw
                   ' hexadecimal, so the decoded view opens.
                   Answers.Type("256") ' the deployment notebook's page
                   Answers.Reply("raw hexadecimal", "No")
                   Host.Main().ViewExtPage()
                   Assert.Contains(Application.OpenForms.OfType(Of frmGenList), Function(f) "DEPLOYNOTEVIEW".Equals(f.Tag))
                   ' &H105 written to the DayLog pointer must show as "105" in the RAM view after
                   ' a new connect; Last picks the newest RAM window.
                   Assert.False(cComms.WriteData("", cIDBlock.DayLogPtrAddr, &H105, mdGlobals.eWriteOptions.Write_Validate))
                   Assert.False(cComms.Connect(False))
                   cRam.Show()
                   Dim ram As frmGenList = Application.OpenForms.OfType(Of frmGenList).Last(Function(f) "RAM".Equals(f.Tag))
                   Assert.Equal("105", ram.lvWindow.Items.Cast(Of ListViewItem).Single(Function(i) i.Text = "DayLog Pointer").SubItems(1).Text)
                   cIDBlock.show()
                   Dim shown As frmGenList = cIDBlock.frmIDShow
                   ' A second show must reuse the open ID window rather than create another.
                   cIDBlock.show()
                   Assert.Same(shown, cIDBlock.frmIDShow)
               End Sub)
    End Sub
End Class
