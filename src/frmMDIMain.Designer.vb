<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMDIMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMDIMain))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCSV_View = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTxt_View = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDPL_View = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCal_view = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.DownloadTagData = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuConvertBinaryFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIgorOutput = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConvertToCSV = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConnectToTag = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewClockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewSensorsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewTagSummary = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDeepSleep = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeployToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DeployTagToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetClockToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommPortsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnableAccelerometerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mnu_View = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowHideMenuBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ProductionToolsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AirTestDownload = New System.Windows.Forms.ToolStripMenuItem()
        Me.CalibrationDownload = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerificationDownload = New System.Windows.Forms.ToolStripMenuItem()
        Me.XT_Download = New System.Windows.Forms.ToolStripMenuItem()
        Me.Engineering = New System.Windows.Forms.ToolStripMenuItem()
        Me.WriteExternalMemoryBlock = New System.Windows.Forms.ToolStripMenuItem()
        Me.WriteToRAM = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReadFromExternalFlashToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuViewFastLogIndex = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOpenBinaryFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCreateLicenseKey = New System.Windows.Forms.ToolStripMenuItem()
        Me.CreateBinaryImageOfTag = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSetGoodRamFlag = New System.Windows.Forms.ToolStripMenuItem()
        Me.FiletestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MemoryUsedByRegimeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateLiftimeNotebookToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShippingModeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetRamToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowRamToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RestrictedAccessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GenerateHashcodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TestCodeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.MDIStatusStrip = New System.Windows.Forms.StatusStrip()
        Me.MDIStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.MDICommPortStatus = New System.Windows.Forms.ToolStripStatusLabel()
        Me.dlgOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.MenuBar = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDownLoad = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.pnlMenuBar = New System.Windows.Forms.Panel()
        Me.Panel_Setclock = New System.Windows.Forms.Panel()
        Me.Btn_Setclock = New System.Windows.Forms.Button()
        Me.lblSetClock = New System.Windows.Forms.Label()
        Me.lblDownload = New System.Windows.Forms.Label()
        Me.Panel_Download = New System.Windows.Forms.Panel()
        Me.btn_Download = New System.Windows.Forms.Button()
        Me.Btn_Connect = New System.Windows.Forms.Button()
        Me.lblConnect = New System.Windows.Forms.Label()
        Me.Panel_Connect = New System.Windows.Forms.Panel()
        Me.Btn_deploy = New System.Windows.Forms.Button()
        Me.lblDeploy = New System.Windows.Forms.Label()
        Me.Panel_Deploy = New System.Windows.Forms.Panel()
        Me.MenuStrip.SuspendLayout()
        Me.MDIStatusStrip.SuspendLayout()
        Me.MenuBar.SuspendLayout()
        Me.pnlMenuBar.SuspendLayout()
        Me.Panel_Setclock.SuspendLayout()
        Me.Panel_Download.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.TagToolStripMenuItem, Me.DeployToolStripMenuItem, Me.SettingsToolStripMenuItem, Me.Mnu_View, Me.HelpToolStripMenuItem, Me.ProductionToolsToolStripMenuItem, Me.Engineering})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(1223, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuViewFiles, Me.ToolStripSeparator3, Me.DownloadTagData, Me.ToolStripSeparator1, Me.mnuConvertBinaryFile, Me.ExitToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(37, 20)
        Me.FileMenu.Text = "&File"
        '
        'mnuViewFiles
        '
        Me.mnuViewFiles.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCSV_View, Me.mnuTxt_View, Me.mnuDPL_View, Me.mnuCal_view})
        Me.mnuViewFiles.Image = CType(resources.GetObject("mnuViewFiles.Image"), System.Drawing.Image)
        Me.mnuViewFiles.ImageTransparentColor = System.Drawing.Color.Black
        Me.mnuViewFiles.Name = "mnuViewFiles"
        Me.mnuViewFiles.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.mnuViewFiles.Size = New System.Drawing.Size(207, 22)
        Me.mnuViewFiles.Text = "&View Files..."
        '
        'mnuCSV_View
        '
        Me.mnuCSV_View.Name = "mnuCSV_View"
        Me.mnuCSV_View.Size = New System.Drawing.Size(104, 22)
        Me.mnuCSV_View.Tag = "Csv"
        Me.mnuCSV_View.Text = "CSV..."
        '
        'mnuTxt_View
        '
        Me.mnuTxt_View.Name = "mnuTxt_View"
        Me.mnuTxt_View.Size = New System.Drawing.Size(104, 22)
        Me.mnuTxt_View.Tag = "Txt"
        Me.mnuTxt_View.Text = "Txt..."
        '
        'mnuDPL_View
        '
        Me.mnuDPL_View.Name = "mnuDPL_View"
        Me.mnuDPL_View.Size = New System.Drawing.Size(104, 22)
        Me.mnuDPL_View.Tag = "Dpl"
        Me.mnuDPL_View.Text = "DPL..."
        '
        'mnuCal_view
        '
        Me.mnuCal_view.Name = "mnuCal_view"
        Me.mnuCal_view.Size = New System.Drawing.Size(104, 22)
        Me.mnuCal_view.Tag = "Cal"
        Me.mnuCal_view.Text = "Cal..."
        Me.mnuCal_view.Visible = False
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(204, 6)
        '
        'DownloadTagData
        '
        Me.DownloadTagData.Name = "DownloadTagData"
        Me.DownloadTagData.Size = New System.Drawing.Size(207, 22)
        Me.DownloadTagData.Tag = "Normal"
        Me.DownloadTagData.Text = "Download Tag Binary File"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(204, 6)
        '
        'mnuConvertBinaryFile
        '
        Me.mnuConvertBinaryFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuIgorOutput, Me.mnuConvertToCSV})
        Me.mnuConvertBinaryFile.Name = "mnuConvertBinaryFile"
        Me.mnuConvertBinaryFile.Size = New System.Drawing.Size(207, 22)
        Me.mnuConvertBinaryFile.Text = "Convert Binary File"
        Me.mnuConvertBinaryFile.ToolTipText = "Convert the selected binary file according to the output type selected"
        '
        'mnuIgorOutput
        '
        Me.mnuIgorOutput.Name = "mnuIgorOutput"
        Me.mnuIgorOutput.Size = New System.Drawing.Size(154, 22)
        Me.mnuIgorOutput.Text = "Convert to Igor"
        Me.mnuIgorOutput.Visible = False
        '
        'mnuConvertToCSV
        '
        Me.mnuConvertToCSV.Name = "mnuConvertToCSV"
        Me.mnuConvertToCSV.Size = New System.Drawing.Size(154, 22)
        Me.mnuConvertToCSV.Text = "Convert to CSV"
        Me.mnuConvertToCSV.ToolTipText = "Convert the selected binary file according to the output type selected"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(207, 22)
        Me.ExitToolStripMenuItem.Text = "E&xit"
        '
        'TagToolStripMenuItem
        '
        Me.TagToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ConnectToTag, Me.ViewClockToolStripMenuItem, Me.ViewSensorsToolStripMenuItem, Me.mnuViewTagSummary, Me.mnuDeepSleep})
        Me.TagToolStripMenuItem.Name = "TagToolStripMenuItem"
        Me.TagToolStripMenuItem.Size = New System.Drawing.Size(38, 20)
        Me.TagToolStripMenuItem.Text = "Tag"
        '
        'ConnectToTag
        '
        Me.ConnectToTag.Name = "ConnectToTag"
        Me.ConnectToTag.Size = New System.Drawing.Size(174, 22)
        Me.ConnectToTag.Text = "Connect to Tag"
        '
        'ViewClockToolStripMenuItem
        '
        Me.ViewClockToolStripMenuItem.Name = "ViewClockToolStripMenuItem"
        Me.ViewClockToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.ViewClockToolStripMenuItem.Text = "View Clock"
        '
        'ViewSensorsToolStripMenuItem
        '
        Me.ViewSensorsToolStripMenuItem.Name = "ViewSensorsToolStripMenuItem"
        Me.ViewSensorsToolStripMenuItem.Size = New System.Drawing.Size(174, 22)
        Me.ViewSensorsToolStripMenuItem.Text = "View Sensors"
        '
        'mnuViewTagSummary
        '
        Me.mnuViewTagSummary.Name = "mnuViewTagSummary"
        Me.mnuViewTagSummary.Size = New System.Drawing.Size(174, 22)
        Me.mnuViewTagSummary.Text = "View Tag summary"
        '
        'mnuDeepSleep
        '
        Me.mnuDeepSleep.Name = "mnuDeepSleep"
        Me.mnuDeepSleep.Size = New System.Drawing.Size(174, 22)
        Me.mnuDeepSleep.Text = "Set Deep Sleep"
        '
        'DeployToolStripMenuItem
        '
        Me.DeployToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeployTagToolStripMenuItem, Me.SetClockToolStripMenuItem})
        Me.DeployToolStripMenuItem.Name = "DeployToolStripMenuItem"
        Me.DeployToolStripMenuItem.Size = New System.Drawing.Size(56, 20)
        Me.DeployToolStripMenuItem.Text = "&Deploy"
        Me.DeployToolStripMenuItem.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'DeployTagToolStripMenuItem
        '
        Me.DeployTagToolStripMenuItem.Name = "DeployTagToolStripMenuItem"
        Me.DeployTagToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.DeployTagToolStripMenuItem.Text = "Deploy Tag"
        '
        'SetClockToolStripMenuItem
        '
        Me.SetClockToolStripMenuItem.Name = "SetClockToolStripMenuItem"
        Me.SetClockToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.SetClockToolStripMenuItem.Text = "Set Clock"
        '
        'SettingsToolStripMenuItem
        '
        Me.SettingsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CommPortsToolStripMenuItem, Me.EnableAccelerometerToolStripMenuItem})
        Me.SettingsToolStripMenuItem.Name = "SettingsToolStripMenuItem"
        Me.SettingsToolStripMenuItem.Size = New System.Drawing.Size(61, 20)
        Me.SettingsToolStripMenuItem.Text = "Settings"
        '
        'CommPortsToolStripMenuItem
        '
        Me.CommPortsToolStripMenuItem.Name = "CommPortsToolStripMenuItem"
        Me.CommPortsToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.CommPortsToolStripMenuItem.Text = "Comm Ports"
        '
        'EnableAccelerometerToolStripMenuItem
        '
        Me.EnableAccelerometerToolStripMenuItem.Name = "EnableAccelerometerToolStripMenuItem"
        Me.EnableAccelerometerToolStripMenuItem.Size = New System.Drawing.Size(189, 22)
        Me.EnableAccelerometerToolStripMenuItem.Text = "Enable Accelerometer"
        Me.EnableAccelerometerToolStripMenuItem.Visible = False
        '
        'Mnu_View
        '
        Me.Mnu_View.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ShowHideMenuBarToolStripMenuItem})
        Me.Mnu_View.Name = "Mnu_View"
        Me.Mnu_View.Size = New System.Drawing.Size(44, 20)
        Me.Mnu_View.Text = "View"
        '
        'ShowHideMenuBarToolStripMenuItem
        '
        Me.ShowHideMenuBarToolStripMenuItem.Name = "ShowHideMenuBarToolStripMenuItem"
        Me.ShowHideMenuBarToolStripMenuItem.Size = New System.Drawing.Size(187, 22)
        Me.ShowHideMenuBarToolStripMenuItem.Text = "Show/Hide Menu Bar"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'ProductionToolsToolStripMenuItem
        '
        Me.ProductionToolsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AirTestDownload, Me.CalibrationDownload, Me.VerificationDownload, Me.XT_Download})
        Me.ProductionToolsToolStripMenuItem.Name = "ProductionToolsToolStripMenuItem"
        Me.ProductionToolsToolStripMenuItem.Size = New System.Drawing.Size(109, 20)
        Me.ProductionToolsToolStripMenuItem.Text = "Production Tools"
        Me.ProductionToolsToolStripMenuItem.Visible = False
        '
        'AirTestDownload
        '
        Me.AirTestDownload.Name = "AirTestDownload"
        Me.AirTestDownload.Size = New System.Drawing.Size(253, 22)
        Me.AirTestDownload.Tag = "AirTest"
        Me.AirTestDownload.Text = "Air Test Download"
        '
        'CalibrationDownload
        '
        Me.CalibrationDownload.Name = "CalibrationDownload"
        Me.CalibrationDownload.Size = New System.Drawing.Size(253, 22)
        Me.CalibrationDownload.Tag = "Calibration"
        Me.CalibrationDownload.Text = "Calibration Download"
        '
        'VerificationDownload
        '
        Me.VerificationDownload.Name = "VerificationDownload"
        Me.VerificationDownload.Size = New System.Drawing.Size(253, 22)
        Me.VerificationDownload.Tag = "Verification"
        Me.VerificationDownload.Text = "Verification Download"
        '
        'XT_Download
        '
        Me.XT_Download.Name = "XT_Download"
        Me.XT_Download.Size = New System.Drawing.Size(253, 22)
        Me.XT_Download.Tag = "XT_Calibration"
        Me.XT_Download.Text = "Extended Temperature Calibration"
        '
        'Engineering
        '
        Me.Engineering.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.WriteExternalMemoryBlock, Me.WriteToRAM, Me.ReadFromExternalFlashToolStripMenuItem, Me.mnuViewFastLogIndex, Me.mnuOpenBinaryFile, Me.mnuCreateLicenseKey, Me.CreateBinaryImageOfTag, Me.mnuSetGoodRamFlag, Me.FiletestToolStripMenuItem, Me.MemoryUsedByRegimeToolStripMenuItem, Me.UpdateLiftimeNotebookToolStripMenuItem, Me.ShippingModeToolStripMenuItem, Me.SetRamToolStripMenuItem, Me.ShowRamToolStripMenuItem, Me.RestrictedAccessToolStripMenuItem, Me.GenerateHashcodeToolStripMenuItem, Me.TestCodeToolStripMenuItem})
        Me.Engineering.Name = "Engineering"
        Me.Engineering.Size = New System.Drawing.Size(82, 20)
        Me.Engineering.Text = "Engineering"
        Me.Engineering.Visible = False
        '
        'WriteExternalMemoryBlock
        '
        Me.WriteExternalMemoryBlock.Name = "WriteExternalMemoryBlock"
        Me.WriteExternalMemoryBlock.Size = New System.Drawing.Size(226, 22)
        Me.WriteExternalMemoryBlock.Text = "Write External Memory Block"
        '
        'WriteToRAM
        '
        Me.WriteToRAM.Name = "WriteToRAM"
        Me.WriteToRAM.Size = New System.Drawing.Size(226, 22)
        Me.WriteToRAM.Text = "Write to RAM"
        '
        'ReadFromExternalFlashToolStripMenuItem
        '
        Me.ReadFromExternalFlashToolStripMenuItem.Name = "ReadFromExternalFlashToolStripMenuItem"
        Me.ReadFromExternalFlashToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.ReadFromExternalFlashToolStripMenuItem.Text = "Read from External Flash"
        '
        'mnuViewFastLogIndex
        '
        Me.mnuViewFastLogIndex.Name = "mnuViewFastLogIndex"
        Me.mnuViewFastLogIndex.Size = New System.Drawing.Size(226, 22)
        Me.mnuViewFastLogIndex.Text = "View Fast Log Index"
        '
        'mnuOpenBinaryFile
        '
        Me.mnuOpenBinaryFile.Name = "mnuOpenBinaryFile"
        Me.mnuOpenBinaryFile.Size = New System.Drawing.Size(226, 22)
        Me.mnuOpenBinaryFile.Text = "Open Binary File"
        '
        'mnuCreateLicenseKey
        '
        Me.mnuCreateLicenseKey.Name = "mnuCreateLicenseKey"
        Me.mnuCreateLicenseKey.Size = New System.Drawing.Size(226, 22)
        Me.mnuCreateLicenseKey.Text = "Create New License Key"
        '
        'CreateBinaryImageOfTag
        '
        Me.CreateBinaryImageOfTag.Name = "CreateBinaryImageOfTag"
        Me.CreateBinaryImageOfTag.Size = New System.Drawing.Size(226, 22)
        Me.CreateBinaryImageOfTag.Text = "Create Binary Image Of Tag"
        '
        'mnuSetGoodRamFlag
        '
        Me.mnuSetGoodRamFlag.Name = "mnuSetGoodRamFlag"
        Me.mnuSetGoodRamFlag.Size = New System.Drawing.Size(226, 22)
        Me.mnuSetGoodRamFlag.Text = "Set Good Ram Flag"
        '
        'FiletestToolStripMenuItem
        '
        Me.FiletestToolStripMenuItem.Name = "FiletestToolStripMenuItem"
        Me.FiletestToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.FiletestToolStripMenuItem.Text = "filetest"
        '
        'MemoryUsedByRegimeToolStripMenuItem
        '
        Me.MemoryUsedByRegimeToolStripMenuItem.Name = "MemoryUsedByRegimeToolStripMenuItem"
        Me.MemoryUsedByRegimeToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.MemoryUsedByRegimeToolStripMenuItem.Text = "Memory Used by Regime"
        '
        'UpdateLiftimeNotebookToolStripMenuItem
        '
        Me.UpdateLiftimeNotebookToolStripMenuItem.Name = "UpdateLiftimeNotebookToolStripMenuItem"
        Me.UpdateLiftimeNotebookToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.UpdateLiftimeNotebookToolStripMenuItem.Text = "Update LiftimeNotebook"
        '
        'ShippingModeToolStripMenuItem
        '
        Me.ShippingModeToolStripMenuItem.Name = "ShippingModeToolStripMenuItem"
        Me.ShippingModeToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.ShippingModeToolStripMenuItem.Text = "Shipping Mode"
        '
        'SetRamToolStripMenuItem
        '
        Me.SetRamToolStripMenuItem.Name = "SetRamToolStripMenuItem"
        Me.SetRamToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.SetRamToolStripMenuItem.Text = "Set Ram"
        '
        'ShowRamToolStripMenuItem
        '
        Me.ShowRamToolStripMenuItem.Name = "ShowRamToolStripMenuItem"
        Me.ShowRamToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.ShowRamToolStripMenuItem.Text = "Show Ram"
        '
        'RestrictedAccessToolStripMenuItem
        '
        Me.RestrictedAccessToolStripMenuItem.Name = "RestrictedAccessToolStripMenuItem"
        Me.RestrictedAccessToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.RestrictedAccessToolStripMenuItem.Text = "Restricted Access"
        '
        'GenerateHashcodeToolStripMenuItem
        '
        Me.GenerateHashcodeToolStripMenuItem.Enabled = False
        Me.GenerateHashcodeToolStripMenuItem.Name = "GenerateHashcodeToolStripMenuItem"
        Me.GenerateHashcodeToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.GenerateHashcodeToolStripMenuItem.Text = "Generate hashcode"
        '
        'TestCodeToolStripMenuItem
        '
        Me.TestCodeToolStripMenuItem.Name = "TestCodeToolStripMenuItem"
        Me.TestCodeToolStripMenuItem.Size = New System.Drawing.Size(226, 22)
        Me.TestCodeToolStripMenuItem.Text = "Test Code"
        '
        'MDIStatusStrip
        '
        Me.MDIStatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MDIStatus, Me.MDICommPortStatus})
        Me.MDIStatusStrip.Location = New System.Drawing.Point(0, 705)
        Me.MDIStatusStrip.Name = "MDIStatusStrip"
        Me.MDIStatusStrip.Size = New System.Drawing.Size(1223, 22)
        Me.MDIStatusStrip.TabIndex = 7
        '
        'MDIStatus
        '
        Me.MDIStatus.Name = "MDIStatus"
        Me.MDIStatus.Size = New System.Drawing.Size(0, 17)
        '
        'MDICommPortStatus
        '
        Me.MDICommPortStatus.ActiveLinkColor = System.Drawing.Color.Black
        Me.MDICommPortStatus.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MDICommPortStatus.LinkBehavior = System.Windows.Forms.LinkBehavior.HoverUnderline
        Me.MDICommPortStatus.LinkColor = System.Drawing.SystemColors.ControlText
        Me.MDICommPortStatus.Name = "MDICommPortStatus"
        Me.MDICommPortStatus.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.MDICommPortStatus.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.MDICommPortStatus.Size = New System.Drawing.Size(10, 17)
        Me.MDICommPortStatus.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'dlgOpenFile
        '
        Me.dlgOpenFile.FileName = "OpenFileDialog1"
        '
        'MenuBar
        '
        Me.MenuBar.BackColor = System.Drawing.SystemColors.Control
        Me.MenuBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripSeparator4, Me.ToolStripButton3, Me.ToolStripSeparator2, Me.ToolStripDownLoad, Me.ToolStripSeparator5, Me.ToolStripButton2})
        Me.MenuBar.Location = New System.Drawing.Point(0, 24)
        Me.MenuBar.Name = "MenuBar"
        Me.MenuBar.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuBar.Size = New System.Drawing.Size(1223, 33)
        Me.MenuBar.TabIndex = 9
        Me.MenuBar.Text = "Menu Bar"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(30, 30)
        Me.ToolStripButton1.Tag = "Connect"
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "Connect to Tag"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 33)
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(30, 30)
        Me.ToolStripButton3.Tag = "Deploy"
        Me.ToolStripButton3.Text = "ToolStripButton3"
        Me.ToolStripButton3.ToolTipText = "Deploy Tag"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 33)
        '
        'ToolStripDownLoad
        '
        Me.ToolStripDownLoad.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripDownLoad.Image = CType(resources.GetObject("ToolStripDownLoad.Image"), System.Drawing.Image)
        Me.ToolStripDownLoad.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripDownLoad.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripDownLoad.Name = "ToolStripDownLoad"
        Me.ToolStripDownLoad.Size = New System.Drawing.Size(28, 30)
        Me.ToolStripDownLoad.Tag = "DownLoad"
        Me.ToolStripDownLoad.Text = "ToolStripDownLoad"
        Me.ToolStripDownLoad.ToolTipText = "Download Data from Tag"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 33)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(30, 30)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        Me.ToolStripButton2.ToolTipText = "Set clock"
        '
        'pnlMenuBar
        '
        Me.pnlMenuBar.Controls.Add(Me.Panel_Setclock)
        Me.pnlMenuBar.Controls.Add(Me.lblDownload)
        Me.pnlMenuBar.Controls.Add(Me.Panel_Download)
        Me.pnlMenuBar.Controls.Add(Me.Btn_Connect)
        Me.pnlMenuBar.Controls.Add(Me.lblConnect)
        Me.pnlMenuBar.Controls.Add(Me.Panel_Connect)
        Me.pnlMenuBar.Controls.Add(Me.Btn_deploy)
        Me.pnlMenuBar.Controls.Add(Me.lblDeploy)
        Me.pnlMenuBar.Controls.Add(Me.Panel_Deploy)
        Me.pnlMenuBar.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlMenuBar.Location = New System.Drawing.Point(0, 57)
        Me.pnlMenuBar.Margin = New System.Windows.Forms.Padding(3, 100, 3, 3)
        Me.pnlMenuBar.Name = "pnlMenuBar"
        Me.pnlMenuBar.Padding = New System.Windows.Forms.Padding(0, 10, 0, 0)
        Me.pnlMenuBar.Size = New System.Drawing.Size(108, 648)
        Me.pnlMenuBar.TabIndex = 11
        Me.pnlMenuBar.Visible = False
        '
        'Panel_Setclock
        '
        Me.Panel_Setclock.BackColor = System.Drawing.Color.Transparent
        Me.Panel_Setclock.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Setclock.Controls.Add(Me.Btn_Setclock)
        Me.Panel_Setclock.Controls.Add(Me.lblSetClock)
        Me.Panel_Setclock.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Panel_Setclock.Location = New System.Drawing.Point(3, 494)
        Me.Panel_Setclock.Name = "Panel_Setclock"
        Me.Panel_Setclock.Size = New System.Drawing.Size(102, 83)
        Me.Panel_Setclock.TabIndex = 11
        '
        'Btn_Setclock
        '
        Me.Btn_Setclock.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Btn_Setclock.BackColor = System.Drawing.Color.Transparent
        Me.Btn_Setclock.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Btn_Setclock.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Setclock.FlatAppearance.BorderSize = 0
        Me.Btn_Setclock.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_Setclock.Image = CType(resources.GetObject("Btn_Setclock.Image"), System.Drawing.Image)
        Me.Btn_Setclock.Location = New System.Drawing.Point(18, 6)
        Me.Btn_Setclock.Name = "Btn_Setclock"
        Me.Btn_Setclock.Size = New System.Drawing.Size(64, 55)
        Me.Btn_Setclock.TabIndex = 9
        Me.Btn_Setclock.UseVisualStyleBackColor = False
        '
        'lblSetClock
        '
        Me.lblSetClock.AutoSize = True
        Me.lblSetClock.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSetClock.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSetClock.Location = New System.Drawing.Point(18, 60)
        Me.lblSetClock.Name = "lblSetClock"
        Me.lblSetClock.Size = New System.Drawing.Size(61, 13)
        Me.lblSetClock.TabIndex = 10
        Me.lblSetClock.Text = "Set clock"
        '
        'lblDownload
        '
        Me.lblDownload.AutoSize = True
        Me.lblDownload.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDownload.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDownload.Location = New System.Drawing.Point(19, 403)
        Me.lblDownload.Name = "lblDownload"
        Me.lblDownload.Size = New System.Drawing.Size(63, 13)
        Me.lblDownload.TabIndex = 7
        Me.lblDownload.Text = "Download"
        '
        'Panel_Download
        '
        Me.Panel_Download.BackColor = System.Drawing.Color.Transparent
        Me.Panel_Download.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Download.Controls.Add(Me.btn_Download)
        Me.Panel_Download.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Panel_Download.Location = New System.Drawing.Point(3, 341)
        Me.Panel_Download.Name = "Panel_Download"
        Me.Panel_Download.Size = New System.Drawing.Size(102, 83)
        Me.Panel_Download.TabIndex = 8
        '
        'btn_Download
        '
        Me.btn_Download.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.btn_Download.BackColor = System.Drawing.Color.Transparent
        Me.btn_Download.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btn_Download.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btn_Download.FlatAppearance.BorderSize = 0
        Me.btn_Download.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btn_Download.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btn_Download.Image = CType(resources.GetObject("btn_Download.Image"), System.Drawing.Image)
        Me.btn_Download.Location = New System.Drawing.Point(15, 3)
        Me.btn_Download.Name = "btn_Download"
        Me.btn_Download.Size = New System.Drawing.Size(64, 55)
        Me.btn_Download.TabIndex = 6
        Me.btn_Download.Tag = "Normal"
        Me.btn_Download.UseVisualStyleBackColor = False
        '
        'Btn_Connect
        '
        Me.Btn_Connect.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Btn_Connect.BackColor = System.Drawing.Color.Transparent
        Me.Btn_Connect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Btn_Connect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_Connect.FlatAppearance.BorderSize = 0
        Me.Btn_Connect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_Connect.Image = CType(resources.GetObject("Btn_Connect.Image"), System.Drawing.Image)
        Me.Btn_Connect.Location = New System.Drawing.Point(25, 40)
        Me.Btn_Connect.Name = "Btn_Connect"
        Me.Btn_Connect.Size = New System.Drawing.Size(55, 55)
        Me.Btn_Connect.TabIndex = 3
        Me.Btn_Connect.UseVisualStyleBackColor = False
        '
        'lblConnect
        '
        Me.lblConnect.AutoSize = True
        Me.lblConnect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblConnect.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConnect.Location = New System.Drawing.Point(8, 94)
        Me.lblConnect.Name = "lblConnect"
        Me.lblConnect.Size = New System.Drawing.Size(95, 13)
        Me.lblConnect.TabIndex = 4
        Me.lblConnect.Text = "Connect to Tag"
        '
        'Panel_Connect
        '
        Me.Panel_Connect.BackColor = System.Drawing.Color.Transparent
        Me.Panel_Connect.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Connect.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Panel_Connect.Location = New System.Drawing.Point(3, 35)
        Me.Panel_Connect.Name = "Panel_Connect"
        Me.Panel_Connect.Size = New System.Drawing.Size(102, 83)
        Me.Panel_Connect.TabIndex = 5
        '
        'Btn_deploy
        '
        Me.Btn_deploy.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Btn_deploy.BackColor = System.Drawing.Color.Transparent
        Me.Btn_deploy.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Btn_deploy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Btn_deploy.FlatAppearance.BorderSize = 0
        Me.Btn_deploy.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Btn_deploy.Image = CType(resources.GetObject("Btn_deploy.Image"), System.Drawing.Image)
        Me.Btn_deploy.Location = New System.Drawing.Point(25, 196)
        Me.Btn_deploy.Name = "Btn_deploy"
        Me.Btn_deploy.Size = New System.Drawing.Size(55, 55)
        Me.Btn_deploy.TabIndex = 0
        Me.Btn_deploy.UseVisualStyleBackColor = False
        '
        'lblDeploy
        '
        Me.lblDeploy.AutoSize = True
        Me.lblDeploy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDeploy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDeploy.Location = New System.Drawing.Point(19, 250)
        Me.lblDeploy.Name = "lblDeploy"
        Me.lblDeploy.Size = New System.Drawing.Size(72, 13)
        Me.lblDeploy.TabIndex = 1
        Me.lblDeploy.Text = "Deploy Tag"
        '
        'Panel_Deploy
        '
        Me.Panel_Deploy.BackColor = System.Drawing.Color.Transparent
        Me.Panel_Deploy.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel_Deploy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Panel_Deploy.Location = New System.Drawing.Point(3, 188)
        Me.Panel_Deploy.Name = "Panel_Deploy"
        Me.Panel_Deploy.Size = New System.Drawing.Size(102, 83)
        Me.Panel_Deploy.TabIndex = 2
        '
        'frmMDIMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1223, 727)
        Me.Controls.Add(Me.pnlMenuBar)
        Me.Controls.Add(Me.MenuBar)
        Me.Controls.Add(Me.MDIStatusStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "frmMDIMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "DST Host"
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.MDIStatusStrip.ResumeLayout(False)
        Me.MDIStatusStrip.PerformLayout()
        Me.MenuBar.ResumeLayout(False)
        Me.MenuBar.PerformLayout()
        Me.pnlMenuBar.ResumeLayout(False)
        Me.pnlMenuBar.PerformLayout()
        Me.Panel_Setclock.ResumeLayout(False)
        Me.Panel_Setclock.PerformLayout()
        Me.Panel_Download.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents MDIStatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents TagToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ConnectToTag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MDIStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Engineering As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WriteExternalMemoryBlock As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WriteToRAM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReadFromExternalFlashToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCSV_View As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTxt_View As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDPL_View As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCal_view As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents dlgOpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DownloadTagData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProductionToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AirTestDownload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CalibrationDownload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents VerificationDownload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuViewFastLogIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuOpenBinaryFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDeepSleep As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCreateLicenseKey As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CreateBinaryImageOfTag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuConvertBinaryFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FiletestToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents XT_Download As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuBar As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripDownLoad As System.Windows.Forms.ToolStripButton
    Friend WithEvents DeployToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DeployTagToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIgorOutput As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConvertToCSV As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewClockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetClockToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ViewSensorsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SettingsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CommPortsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents MDICommPortStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Mnu_View As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents pnlMenuBar As System.Windows.Forms.Panel
    Friend WithEvents lblDeploy As System.Windows.Forms.Label
    Friend WithEvents Btn_deploy As System.Windows.Forms.Button
    Friend WithEvents Panel_Deploy As System.Windows.Forms.Panel
    Friend WithEvents Btn_Connect As System.Windows.Forms.Button
    Friend WithEvents lblConnect As System.Windows.Forms.Label
    Friend WithEvents Panel_Connect As System.Windows.Forms.Panel
    Friend WithEvents ShowHideMenuBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btn_Download As System.Windows.Forms.Button
    Friend WithEvents lblDownload As System.Windows.Forms.Label
    Friend WithEvents Panel_Download As System.Windows.Forms.Panel
    Friend WithEvents Btn_Setclock As System.Windows.Forms.Button
    Friend WithEvents lblSetClock As System.Windows.Forms.Label
    Friend WithEvents Panel_Setclock As System.Windows.Forms.Panel
    Friend WithEvents mnuViewTagSummary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents mnuSetGoodRamFlag As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MemoryUsedByRegimeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents UpdateLiftimeNotebookToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShippingModeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SetRamToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ShowRamToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RestrictedAccessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GenerateHashcodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TestCodeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnableAccelerometerToolStripMenuItem As ToolStripMenuItem
End Class
