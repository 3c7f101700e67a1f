''' <summary>
''' Starts the program's main window through Host.Main and checks its state at start, saves settings
''' through the application's OnShutdown override and reads them back, and opens the About box
''' through the main menu's handler. Each test runs its body through Ui.Run, so every form call
''' happens on the one UI thread and a failure there is rethrown to the test.
''' </summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowStartsInUserModeAndShowsTheCommPort()
        Ui.Run(Sub()
                   Dim main As frmMDIMain = Host.Main()
                   Assert.Same(main, G5_Host.My.MyProject.Forms.frmMDIMain)
                   Assert.True(main.Visible)
                   Assert.Equal(mdGlobals.eHostVersion.UserMode, mdGlobals.G_HostMode)
                   Assert.False(main.ProductionToolsToolStripMenuItem.Available)
                   Assert.Equal("Comm Port Status: " & TagStandIn.Port, main.MDICommPortStatus.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub SettingsAreSavedAtShutdownWithTheirDefaultsKept()
        Ui.Run(Sub()
                   Dim settings As G5_Host.My.MySettings = G5_Host.My.MySettings.Default
                   settings.Reset()
                   settings.CommPort = TagStandIn.Port
                   settings.Left = 123
                   Ui.Invoke(G5_Host.My.MyProject.Application, "OnShutdown")
                   ' Reload reads the stored values back and discards those in memory, so the
                   ' checks below see only what OnShutdown saved.
                   settings.Reload()
                   Assert.Equal(123, settings.Left)
                   Assert.Equal(TagStandIn.Port, settings.CommPort)
                   Assert.Equal("Tag_Number_Allocation.csv", settings.TagIDPath)
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheTitleAndTheVersionEachUnderItsName()
        Ui.Run(Sub()
                   Dim main As frmMDIMain = Host.Main()
                   Ui.Invoke(main, "AboutToolStripMenuItem_Click", main, EventArgs.Empty)
                   Dim about As frmAbout = Host.Forms.frmAbout
                   Assert.DoesNotContain("Version", about.lblTitle.Text)
                   Assert.StartsWith("Version ", about.lblVersion.Text)
                   about.Close()
               End Sub)
    End Sub
End Class
