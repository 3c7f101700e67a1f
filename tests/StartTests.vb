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
End Class
