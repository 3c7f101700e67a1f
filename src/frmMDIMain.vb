''' <summary>
''' Main MDI window of a desktop tool that talks to a logging tag over a serial port or works from
''' the tag's saved binary images. Menu, toolbar and panel handlers mostly check cComms.TagConnected
''' and then call into shared global objects (cComms, cLifeNote, cIDBlock, cDiveLogs, cDeploynote,
''' cDiary, cRam) that hold the tag's current state. The constructor restores window bounds, picks
''' the host mode from the registry, fills the global sensor table and starts comms, so all of that
''' is in place before any handler runs. A download goes from choosing a .bin path, through an
''' optional resume check in Part_Download, to mdDownload.DownloadData and then OutputData; the
''' conversion and viewing paths load an existing file with OpenBinaryFile instead. Tag-writing
''' helpers such as deep sleep, clock set and RAM edits go through cComms.WriteData, and the code
''' treats a True result from it as failure.
''' </summary>
Public Class frmMDIMain
    Private w, h, tp, l As Integer
    ''' <summary>
    ''' Public so other code can read or set it; Connect_To_Tag resets it to Normal before each
    ''' connect.
    ''' </summary>
    Public DropMode As mdGlobals.eMDIMainMode = mdGlobals.eMDIMainMode.Normal
    ''' <summary>
    ''' Tag ID captured by DownloadTag before the save dialog, so Part_Download can compare it with
    ''' the ID read back from the chosen file after OpenBinaryFile has replaced cLifeNote's
    ''' contents.
    ''' </summary>
    Private TagSNtmp As String
    ''' <summary>
    ''' Page that ViewExtPage offers as the prompt default; a negative value means a plain prompt
    ''' with 0 as default. It starts at 0, so the first ViewExtPage call takes the prefilled branch
    ''' and then sets it to -1.
    ''' </summary>
    Private PageToShow As Integer
    ''' <summary>
    ''' Set to the external page size each time ViewExtPage reads a page.
    ''' </summary>
    Private pRead_Size As Integer
    ''' <summary>
    ''' Runs once, before Load: restores the saved window bounds, derives the host mode from the
    ''' registry and shows or hides the engineering menus, fills the global sensor table,
    ''' initialises comms, restores the menu-bar choice and fixes the culture. Comms must be
    ''' initialised here because the Load handler reads cComms.Scomm.IsOpen.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Tag = "MDI"
        Me.AllowDrop = True
        ' Bounds and WindowState come from user settings that FormClosed writes back, so the
        ' window reopens where it was last closed.
        Me.Top = My.Settings.Top
        Me.Left = My.Settings.Left
        Me.Height = My.Settings.Height
        Me.Width = My.Settings.Width
        Me.WindowState = My.Settings.WindowState
        ' Fallback for a first run or a bad saved size: a width or height of 200 or less becomes
        ' half the working-area width or a third of its height. For example, a 1920x1040 working
        ' area gives 960 wide and about 347 high after the implicit conversion to Integer.
        If Me.Width <= 200 Then Me.Width = My.Computer.Screen.WorkingArea.Width / 2
        If Me.Height <= 200 Then Me.Height = My.Computer.Screen.WorkingArea.Height / 3

        Dim Ctrl As Control
        ' Only the MdiClient child accepts the cast. Every other control throws
        ' InvalidCastException, which is swallowed, so the MDI background and the status strip
        ' colour are set only when an MdiClient is found.
        For Each Ctrl In Me.Controls
            Try
                CType(Ctrl, MdiClient).BackColor = SystemColors.Window
                MDIStatusStrip.BackColor = SystemColors.MenuBar
            Catch myException As System.InvalidCastException
                'do nothing
            End Try
        Next

        'extract the operating mode from registry
        Try
            ' Reads the saved operating mode from the per-user VB registry settings under
            ' OpMode\License, defaulting to "0". Select Case compares the string with the enum
            ' values numerically, so a value matching neither Engineering nor Production gives
            ' User mode. A value that isn't numeric throws in the comparison and lands in the
            ' catch below, which also selects User mode.
            Dim strState As String = GetSetting(My.Application.Info.AssemblyName, "OpMode", "License", "0")
            Select Case strState
                Case mdGlobals.eHostVersion.EngineeringMode
                    mdGlobals.G_HostMode = mdGlobals.eHostVersion.EngineeringMode
                    ' Engineering mode also reveals the production tools and Exit menu items; in
                    ' the other modes they keep their designer state.
                    ProductionToolsToolStripMenuItem.Visible = True
                    ExitToolStripMenuItem.Visible = True
                Case mdGlobals.eHostVersion.ProductionMode
                    mdGlobals.G_HostMode = mdGlobals.eHostVersion.ProductionMode
                Case Else
                    mdGlobals.G_HostMode = mdGlobals.eHostVersion.UserMode
            End Select
        Catch myException As System.Exception
            MsgBox("Problem getting operating mode from Registry, defaulting to User mode", MsgBoxStyle.Exclamation)
            mdGlobals.G_HostMode = mdGlobals.eHostVersion.UserMode
        End Try

        ' The "Engineering" top-level menu is looked up by its item name and is both enabled and
        ' visible only in engineering mode.
        If mdGlobals.G_HostMode = mdGlobals.eHostVersion.EngineeringMode Then
            MenuStrip.Items.Item("Engineering").Enabled = True
            MenuStrip.Items.Item("Engineering").Visible = True
        Else
            MenuStrip.Items.Item("Engineering").Enabled = False
            MenuStrip.Items.Item("Engineering").Visible = False
        End If

        'Create and fill Global structure that will be used to decode sensor data stored on tags i.e. Battery, pressure etc.
        mdGlobals.G_SensorInfo(0).Name = "Battery"
        ' Sensor table entries are addressed by fixed index 0 to 16; each holds a display name,
        ' short code, maximum resolution, unit and CSV number format. "0.00" gives two decimals
        ' and "0.###" up to three without trailing zeros; entries set to Nothing get no format
        ' here.
        mdGlobals.G_SensorInfo(0).Abbreviation = "B"
        mdGlobals.G_SensorInfo(0).MaxResolution = 12
        mdGlobals.G_SensorInfo(0).Dimension = "V"
        mdGlobals.G_SensorInfo(0).CSV_Format = "0.00"

        mdGlobals.G_SensorInfo(1).Name = "Pressure"
        mdGlobals.G_SensorInfo(1).Abbreviation = "P"
        mdGlobals.G_SensorInfo(1).MaxResolution = 12
        mdGlobals.G_SensorInfo(1).Dimension = "m"
        mdGlobals.G_SensorInfo(1).CSV_Format = "0.00"


        mdGlobals.G_SensorInfo(2).Name = "Temp"
        mdGlobals.G_SensorInfo(2).Abbreviation = "T"
        mdGlobals.G_SensorInfo(2).MaxResolution = 12
        mdGlobals.G_SensorInfo(2).Dimension = "°C"
        mdGlobals.G_SensorInfo(2).CSV_Format = "0.000"

        mdGlobals.G_SensorInfo(3).Name = "Feeding"
        mdGlobals.G_SensorInfo(3).Abbreviation = "F"
        mdGlobals.G_SensorInfo(3).MaxResolution = 12
        mdGlobals.G_SensorInfo(3).Dimension = ""
        mdGlobals.G_SensorInfo(3).CSV_Format = Nothing

        mdGlobals.G_SensorInfo(4).Name = "X axis"
        mdGlobals.G_SensorInfo(4).Abbreviation = "x"
        mdGlobals.G_SensorInfo(4).MaxResolution = 8
        mdGlobals.G_SensorInfo(4).Dimension = "g"
        mdGlobals.G_SensorInfo(4).CSV_Format = "0.###"

        mdGlobals.G_SensorInfo(5).Name = "Y axis"
        mdGlobals.G_SensorInfo(5).Abbreviation = "y"
        mdGlobals.G_SensorInfo(5).MaxResolution = 8
        mdGlobals.G_SensorInfo(5).Dimension = "g"
        mdGlobals.G_SensorInfo(5).CSV_Format = "0.###"

        mdGlobals.G_SensorInfo(6).Name = "Z axis"
        mdGlobals.G_SensorInfo(6).Abbreviation = "z"
        mdGlobals.G_SensorInfo(6).MaxResolution = 8
        mdGlobals.G_SensorInfo(6).Dimension = "g"
        mdGlobals.G_SensorInfo(6).CSV_Format = "0.###"

        mdGlobals.G_SensorInfo(7).Name = "Chip Temp"
        mdGlobals.G_SensorInfo(7).Abbreviation = "C"
        mdGlobals.G_SensorInfo(7).MaxResolution = 12
        mdGlobals.G_SensorInfo(7).Dimension = "°C"
        mdGlobals.G_SensorInfo(7).CSV_Format = Nothing

        mdGlobals.G_SensorInfo(8).Name = "Water Sample"
        mdGlobals.G_SensorInfo(8).Abbreviation = "W"
        mdGlobals.G_SensorInfo(8).MaxResolution = 12
        mdGlobals.G_SensorInfo(8).Dimension = "H²O"
        mdGlobals.G_SensorInfo(8).CSV_Format = Nothing

        mdGlobals.G_SensorInfo(9).Name = "GPS"
        mdGlobals.G_SensorInfo(9).Abbreviation = "G"
        ' GPS is the only entry with MaxResolution 0; every other entry uses 12 or 8.
        mdGlobals.G_SensorInfo(9).MaxResolution = 0
        mdGlobals.G_SensorInfo(9).Dimension = "GPS"
        mdGlobals.G_SensorInfo(9).CSV_Format = Nothing

        mdGlobals.G_SensorInfo(10).Name = "Gee X"
        mdGlobals.G_SensorInfo(10).Abbreviation = "Gx"
        mdGlobals.G_SensorInfo(10).MaxResolution = 12
        mdGlobals.G_SensorInfo(10).Dimension = "g"
        mdGlobals.G_SensorInfo(10).CSV_Format = "0.###"

        mdGlobals.G_SensorInfo(11).Name = "Gee Y"
        mdGlobals.G_SensorInfo(11).Abbreviation = "Gy"
        mdGlobals.G_SensorInfo(11).MaxResolution = 12
        mdGlobals.G_SensorInfo(11).Dimension = "g"
        mdGlobals.G_SensorInfo(11).CSV_Format = "0.###"

        mdGlobals.G_SensorInfo(12).Name = "Gee Z"
        mdGlobals.G_SensorInfo(12).Abbreviation = "Gz"
        mdGlobals.G_SensorInfo(12).MaxResolution = 12
        mdGlobals.G_SensorInfo(12).Dimension = "g"
        mdGlobals.G_SensorInfo(12).CSV_Format = "0.###"

        mdGlobals.G_SensorInfo(13).Name = "Aux P"
        mdGlobals.G_SensorInfo(13).Abbreviation = "P2"
        mdGlobals.G_SensorInfo(13).MaxResolution = 12
        mdGlobals.G_SensorInfo(13).Dimension = "m"
        mdGlobals.G_SensorInfo(13).CSV_Format = "0.00"

        mdGlobals.G_SensorInfo(14).Name = "Gyro X"
        mdGlobals.G_SensorInfo(14).Abbreviation = "Gyx"
        mdGlobals.G_SensorInfo(14).MaxResolution = 12
        mdGlobals.G_SensorInfo(14).Dimension = "°/s"
        mdGlobals.G_SensorInfo(14).CSV_Format = "0.###"

        mdGlobals.G_SensorInfo(15).Name = "Gyro Y"
        mdGlobals.G_SensorInfo(15).Abbreviation = "Gyy"
        mdGlobals.G_SensorInfo(15).MaxResolution = 12
        mdGlobals.G_SensorInfo(15).Dimension = "°/s"
        mdGlobals.G_SensorInfo(15).CSV_Format = "0.###"

        mdGlobals.G_SensorInfo(16).Name = "Gyro Z"
        mdGlobals.G_SensorInfo(16).Abbreviation = "Gyz"
        mdGlobals.G_SensorInfo(16).MaxResolution = 12
        mdGlobals.G_SensorInfo(16).Dimension = "°/s"
        mdGlobals.G_SensorInfo(16).CSV_Format = "0.###"

        mdGlobals.G_TemperatureOffset = 10

        ' Serial comms are set up here, before Load, where the port state is first reported.
        mdGlobals.cComms.Initialise_Comms()

        ' The termination percentage starts from the built-in default, and the flag records that
        ' the default is in use.
        mdGlobals.DiveTerminationPercentage = DEFAULTTERMINATIONPERCENTAGE
        mdGlobals.Default_Termination_Percentage = True
        ' Applies the saved menu-bar choice; Show_HideMenu also writes that choice back to
        ' settings.
        Show_HideMenu(My.Settings.MenuBar)

        ' set language culture for numeric values
        My.Application.ChangeCulture("en-gb")

        ' Engineering mode shows the resulting culture name, so the en-GB numeric formatting set
        ' just above can be confirmed.
        If mdGlobals.G_HostMode = mdGlobals.eHostVersion.EngineeringMode Then
            MessageBox.Show(System.Windows.Forms.Application.CurrentCulture.ToString)
        End If

    End Sub

    ''' <summary>
    ''' Saves the final size, position and window state into settings for the constructor to restore
    ''' next time, and sets the process exit code to 0.
    ''' </summary>
    Private Sub frmMDIMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        My.Settings.Height = Me.Height
        My.Settings.Width = Me.Width
        My.Settings.Top = Me.Top
        My.Settings.Left = Me.Left
        My.Settings.WindowState = Me.WindowState
        System.Environment.ExitCode = 0
    End Sub

    Private Sub frmMDIMain_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Closing is refused while the main menu strip is disabled, so the window can't be shut
        ' during an operation that has locked the menus.
        If Not Me.MainMenuStrip.Enabled Then
            'if the tag is deployed then disallow closure of form 
            e.Cancel = True
        End If
    End Sub

    Private Sub frmMDIMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Reports the serial port state in the status area once the form loads; comms were
        ' initialised in the constructor.
        If cComms.Scomm.IsOpen Then
            cComms.CommStatusMSG(True)
        Else
            cComms.CommStatusMSG(False)
        End If
    End Sub

    Private Sub frmMDIMain_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        w = Me.Width
        h = Me.Height
        tp = Me.Top
        l = Me.Left
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub mnuViewFiles_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
                        Handles mnuTxt_View.Click, mnuDPL_View.Click, mnuCal_view.Click, mnuCSV_View.Click

        ' Each view menu item stores a file extension in its Tag. For example, Tag "csv" builds
        ' the filter "Tag csv Files (*.csv )|*.csv", and the same pattern serves all four items.
        Dim sFilter As String = CType(sender, ToolStripMenuItem).Tag.ToString()

        sFilter = "Tag " + sFilter + " Files (*." + sFilter + " )|*." + sFilter
        dlgOpenFile.Filter = sFilter
        dlgOpenFile.FileName = Nothing
        dlgOpenFile.Title = "Select file to View"
        dlgOpenFile.InitialDirectory = GetLastFolder()
        ' The result is kept in a global. Any outcome other than Cancel opens the chosen file as
        ' plain text in a new viewer window and remembers its folder.
        mdGlobals.G_dlgresult = dlgOpenFile.ShowDialog

        If Not mdGlobals.G_dlgresult = DialogResult.Cancel Then
            Dim frmCsv As New frmShowCsv
            frmCsv.ShowFile(dlgOpenFile.FileName, RichTextBoxStreamType.PlainText)
            frmCsv.Show()
            SetLastFolder(dlgOpenFile.FileName)
        End If

    End Sub

    Private Sub CreateBinaryImageOfTag_Click(sender As Object, e As EventArgs) Handles CreateBinaryImageOfTag.Click
        If cComms.TagConnected Then
            Dim x As New SaveFileDialog

            ' The default name is the tag ID, an underscore, then the day, month and four-digit
            ' year, zero-padded and joined with hyphens; for example, day 5 and month 3 give
            ' "05-03-" before the year.
            x.FileName = cLifeNote.TagID + "_" + Format(Now.Day, "00") + "-" + Format(Now.Month, "00") + "-" + Format(Now.Year, "0000")
            x.OverwritePrompt = True
            x.Filter = "bin files (*.bin)|*.bin"
            If x.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub
            ' GetExtension keeps the dot and the comparison is exact, so a name ending ".BIN" or
            ' with no extension is refused rather than written.
            If Not System.IO.Path.GetExtension(x.FileName) = ".bin" Then
                G_msgboxrslt = MsgBox("File must have '.bin' extension", MsgBoxStyle.Information)
            Else
                cComms.BinaryImage(x.FileName)
                mdUtils.InformationMessage("Binary creation is complete")
            End If
        Else
            G_msgboxrslt = MsgBox("Tag must be connected to perform this operation", MsgBoxStyle.Information)
        End If

    End Sub

    Private Sub ConnectToTag_Click(sender As Object, e As EventArgs) Handles ConnectToTag.Click
        Connect_To_Tag()
    End Sub

    ''' <summary>
    ''' Resets the drop mode and wraps the connect between Form_Disable(False) and
    ''' Form_Disable(True). With zero serial ports it only warns and skips Connect, but the
    ''' re-enable call still runs.
    ''' </summary>
    Public Sub Connect_To_Tag()
        Me.DropMode = mdGlobals.eMDIMainMode.Normal
        Form_Disable(False)

        If cComms.NumberOfPortsAvailable <> 0 Then
            cComms.Connect(False)
        Else
            MsgBox("No Serial ports avaialable for communication with Tags", MsgBoxStyle.OkOnly)
        End If
        Form_Disable(True)
    End Sub

    Private Sub WriteExternalMemoryBlock_Click(sender As Object, e As EventArgs) Handles WriteExternalMemoryBlock.Click
        ' Engineering test: fills 256 bytes with the pattern 0, 1, ..., 255 and writes them at
        ' cIDBlock.TimeSeriesOffset in external memory, passing the page size and a count of 1.
        Dim s(255) As Byte
        For i As Integer = 0 To s.GetUpperBound(0)
            s(i) = CByte(i And &HFF)
        Next

        cComms.WriteData("Test for writing to external flash", cIDBlock.TimeSeriesOffset, cIDBlock.BytesPerPage, 1, ClsComms.eMemLocation.External, s)
    End Sub

    Private Sub WriteToRAM_Click(sender As Object, e As EventArgs) Handles WriteToRAM.Click

        ' 512 bytes of &HFF are written one address at a time from LazyEraseMapAddr upward, each
        ' with read-back validation. A True result from WriteData is treated as failure and stops
        ' the loop at the first failing byte, so later bytes keep their previous values.
        Dim sectormap(511) As Byte

        For i As Integer = 0 To sectormap.GetUpperBound(0)
            sectormap(i) = &HFF
        Next
        For loop_var As Integer = 0 To sectormap.GetUpperBound(0)
            If cComms.WriteData("Erasing the 'Sector Erase Map'", cIDBlock.LazyEraseMapAddr + loop_var, sectormap(loop_var), eWriteOptions.Write_Validate) = True Then
                MessageBox.Show("Failed to clear the Erase map")
                Exit Sub
            End If
        Next

        MessageBox.Show("Erase map cleared")

    End Sub
    Private Sub ReadFromExternalFlashToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ReadFromExternalFlashToolStripMenuItem.Click
        Dim s(255) As Byte
        cComms.GetSectorBlockBinary("Reading external memory", cIDBlock.TimeSeriesOffset, cIDBlock.BytesPerPage, 1, ClsComms.eMemLocation.External, s)
    End Sub

    Private Sub DownloadTag(sender As Object, e As EventArgs) Handles XT_Download.Click, btn_Download.Click, ToolStripDownLoad.Click,
                                                                          AirTestDownload.Click, CalibrationDownload.Click, VerificationDownload.Click, DownloadTagData.Click,
                                                                          lblDownload.Click, Panel_Download.Click
        Dim LoggingMode As eLoggingMode
        Dim FileP As String

        If Not cComms.TagConnected Then
            G_msgboxrslt = InformationMessage("Tag must be connected in order to download data")
            Exit Sub
        End If

        ' Captured before the dialogs because Part_Download may reload cLifeNote from the chosen
        ' file and then compares against this value.
        TagSNtmp = cLifeNote.TagID

        ' One handler serves every download control. Only menu items, whose ToString yields their
        ' Text, can match "Calibration Download" or "Verification Download"; buttons, labels and
        ' panels return a type-prefixed string and so fall through to Normal mode.
        Select Case sender.ToString
            Case "Calibration Download"
                LoggingMode = eLoggingMode.Calibration
            Case "Verification Download"
                LoggingMode = eLoggingMode.Verification
            Case Else
                LoggingMode = eLoggingMode.Normal
        End Select

        Try
            Dim SaveDlg As New System.Windows.Forms.SaveFileDialog
            SaveDlg.Filter = "Download files (.bin)|*.bin"
            SaveDlg.OverwritePrompt = True
            If LoggingMode = eLoggingMode.Normal Then
                SaveDlg.FileName = cLifeNote.TagID + "_" + mdUtils.GetNowDate()
                SaveDlg.Title = "Select Folder for Tag download"
            Else
                ' CStr of the enum gives its numeric value, so the suggested name is that number
                ' followed by prompt text that the user is expected to replace.
                SaveDlg.FileName = CStr(LoggingMode) + " download, this must not be blank!"
                SaveDlg.Title = "Select Folder for " + CStr(LoggingMode) + " download"
            End If
            SaveDlg.InitialDirectory = GetLastFolder()
            If SaveDlg.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            Else
                FileP = SaveDlg.FileName
                'remove csv output that may exits
                Try
                    ' Deletes a CSV with the same base name in the chosen folder; for example,
                    ' choosing folder\T1.bin removes folder\T1.csv. File.Delete ignores a missing
                    ' file, and any other error is swallowed.
                    System.IO.File.Delete(System.IO.Path.GetDirectoryName(FileP) + "\" + System.IO.Path.GetFileNameWithoutExtension(FileP) + ".csv")
                Catch ex As Exception
                    'do nothing
                End Try
            End If
            SaveDlg = Nothing
        Catch myException As System.Exception
            MsgBox("Some problem selecting file or folder for download", MsgBoxStyle.OkOnly)
            Exit Sub
        End Try

        SetLastFolder(FileP)
        HourGlass()
        'Open file info for opened binary file
        Dim myFileInfo As System.IO.FileInfo
        Dim EndByte As Integer
        myFileInfo = My.Computer.FileSystem.GetFileInfo(FileP)
        'get EndByte based on Time Series and external memory size
        EndByte = cIDBlock.TotalTagBytes + 3 * 8192 + 256
        ' A file at or above that length counts as complete, and the user decides whether to
        ' download again. A shorter existing file goes to Part_Download to build the resume map,
        ' and a missing file skips both checks.
        If myFileInfo.Exists Then
            If myFileInfo.Length >= EndByte Then
                If MessageBox.Show("Tag " + cLifeNote.TagID + " has already been fully downloaded" + vbCrLf +
                                   "would like to download this tag again?", "Re-Download Tag?",
                                   MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                    mdUtils.CloseAllForms()
                    mdUtils.Normal()
                    Exit Sub
                End If
            Else 'myFileInfo.Length < EndByte
                If myFileInfo.Exists Then
                    ' Part_Download returns True when the file belongs to another tag.
                    If Part_Download(myFileInfo.Length, FileP) Then
                        mdUtils.CloseAllForms()
                        mdUtils.Normal()
                        Exit Sub
                    End If
                End If
            End If
        End If

        mdUtils.HourGlass()
        ' A False result from DownloadData is success, and only then is the tag flag cleared, the
        ' diary updated and the output written. A True result from SetClearRamBit means clearing
        ' bit 6 in the Mode2 flags byte failed.
        If Not mdDownload.DownloadData(LoggingMode, FileP) Then
            'download success!
            'Clear data_download_required bit
            If cRam.SetClearRamBit(6, cIDBlock.Mode2FlagsAddr, clsRam.BitStatus.ClearBit, True) Then
                MsgBox("Data download flag failed to clear, will warn at next deployment that data has not been downloaded",
                           MsgBoxStyle.OkOnly)
            End If

            cDiary.WriteDiaryEntry(eDiaryType.eDownload, "Diary update for Download failed")
            ' OutputData receives the file path, the logging mode, and the deployment block data
            ' and dive data gathered during the download.
            OutputData(FileP, LoggingMode, cDeploynote.DeploymentBlockData, cDiveLogs.DiveData)
            FrmWorkingForm.Close()
            ' Clears the resume map so the next download doesn't reuse the one Part_Download built
            ' for this file.
            G_DownloadMap2 = Nothing
            mdUtils.CloseAllForms()
            mdUtils.Normal()
            ' Deep sleep is offered only after a successful download; DeepSleep still checks the
            ' connection and, outside production mode, asks again.
            If MessageBox.Show("Download Complete" + vbCrLf + "Would you like to place the tag into deep sleep" + vbCrLf + "placing the tag into deepsleep will stopping any logging", "Deep Sleep Tag",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                DeepSleep()
            End If

        End If

    End Sub

    Private Sub mnuOpenBinaryFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenBinaryFile.Click
        Dim dlgOpen As New System.Windows.Forms.OpenFileDialog

        dlgOpen.Title = "Select Binary File to Open"
        dlgOpen.Filter = "Binary Files (*.bin)|*.bin|All Files (*.*)|*.*"

        If dlgOpen.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' Loads the file with False as the second argument (Part_Download passes True), then
            ' shows each decoded block; the dive index appears only when the file holds dives.
            mdUtils.OpenBinaryFile(dlgOpen.FileName, False)

            cIDBlock.show()
            cLifeNote.Show()
            cDiary.Show()
            cDeploynote.Show()
            If cDiveLogs.NoOfDives <> 0 Then cDiveLogs.ShowIndex()
            ' Files whose name contains "AirTest" only get a placeholder message.
            If dlgOpen.FileName.Contains("AirTest") Then
                MsgBox("Hook to show air test results")
            End If
        End If

    End Sub

    Private Sub mnuViewFastLogIndex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewFastLogIndex.Click
        Dim br As System.IO.BinaryReader = Nothing
        cDiveLogs.GetDiveIndex(br)
        cDiveLogs.ShowIndex()
    End Sub

    Private Sub mnuDeepSleep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDeepSleep.Click
        DeepSleep()
    End Sub

    ''' <summary>
    ''' Asks for confirmation except in production mode, where Yes is assumed. The two validated
    ''' writes go in order, and the second is sent only when the first returns False. The completion
    ''' message, also suppressed in production mode, appears only when both writes return False.
    ''' </summary>
    Public Sub DeepSleep()
        Dim rslt As MsgBoxResult
        If cComms.TagConnected Then
            If Not G_HostMode = eHostVersion.ProductionMode Then
                rslt = MsgBox("Placing Tag into Deep Sleep will cause tag time to be lost, do you wish to continue? ", MsgBoxStyle.YesNo)
            Else
                rslt = MsgBoxResult.Yes
            End If
            If rslt = MsgBoxResult.Yes Then
                If Not cComms.WriteData("Setting Tag to Deep Sleep", G_LPM4_PW1, G_DOZE_1, eWriteOptions.Write_Validate) Then
                    If Not cComms.WriteData("Setting Tag to Deep Sleep", G_LPM4_PW2, G_DOZE_2, eWriteOptions.Write_Validate) Then

                        If Not G_HostMode = eHostVersion.ProductionMode Then
                            MsgBox("Deep sleep selected, remove tag from interface to activate")
                        End If

                    End If
                End If
            End If
        Else
            MsgBox("Tag must be connected in order to set Deep Sleep", MsgBoxStyle.Information)
        End If

    End Sub

    Public Sub mnuCreateLicenseKey_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCreateLicenseKey.Click
        CreateLicenseKey()
    End Sub


    ''' <summary>
    ''' Saves the chosen download file type index to the registry under Settings\DownLoadType and
    ''' mirrors it in G_DownloadType. The index is cast straight to the enum, so the combo order
    ''' must match the enum order.
    ''' </summary>
    Private Sub mnuDownloadFileType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim cbo As ToolStripComboBox
        cbo = CType(sender, ToolStripComboBox)
        SaveSetting(My.Application.Info.AssemblyName, "Settings", "DownLoadType", CStr(cbo.SelectedIndex))
        G_DownloadType = CType(cbo.SelectedIndex, eDownLoadFileType)
    End Sub

    Private Sub mnuIgorOutput_Click(sender As Object, e As EventArgs) Handles mnuIgorOutput.Click

        Try
            Dim x As New OpenFileDialog
            x.Filter = "Binary files (.bin)|*.bin"
            x.Title = "Select File for conversion"
            x.InitialDirectory = GetLastFolder()
            If x.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

            SetLastFolder(x.FileName)

            Dim p As New System.Diagnostics.Process()
            Dim FileName As String = "C:\Program Files\Galraren\Galraren2PXP\Galraren2PXP.exe"
            p.StartInfo.FileName = FileName
            ' The selected path is wrapped in double quotes (Chr(34)) so a path with spaces
            ' arrives as one argument.
            p.StartInfo.Arguments = Chr(34) + x.FileName + Chr(34)
            'Run Igor..
            Dim FrmState As System.Windows.Forms.FormWindowState

            FrmState = Me.WindowState
            ' The window is minimised before the external converter starts, and its previous state
            ' is restored after the process exits.
            Me.WindowState = FormWindowState.Minimized

            Dim exitCode As Integer = -1
            Try
                p.Start()
            Catch ex As Exception
                MsgBox(ex.Message + vbCrLf + vbCrLf + FileName)
                Exit Sub
            End Try


            ' The main window stays disabled while DoEvents pumps messages, so it keeps repainting
            ' but accepts no input until the converter process exits.
            Do
                Me.Enabled = False
                System.Windows.Forms.Application.DoEvents()
            Loop While Not p.HasExited

            exitCode = p.ExitCode
            p.Close()
            p.Dispose()
            p = Nothing

            Me.Enabled = True
            Me.WindowState = FrmState
            ' Exit code 0 reports success and 1 an abort; any other code shows no message. The
            ' initial -1 is overwritten once the process exits.
            Select Case exitCode
                Case 0
                    MessageBox.Show("Conversion to Igor PXP completed OK", "Information", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Case 1
                    MessageBox.Show("Conversion aborted", "Information", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End Select
            x = Nothing
        Catch ex As Exception
            MsgBox("Conversion failure" + vbCrLf + ex.Message)
        End Try

    End Sub

    Private Sub mnuConvertToCSV_Click(sender As Object, e As EventArgs) Handles mnuConvertToCSV.Click
        Dim MessageBoxText As String = "Conversion completed OK"
        Dim ResultIcon As Windows.Forms.MessageBoxIcon = MessageBoxIcon.Information

        Try
            Dim x As New OpenFileDialog
            x.Filter = "Binary files (.bin)|*.bin"
            x.Title = "Select File for conversion"
            x.InitialDirectory = GetLastFolder
            If x.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Sub

            ' Loads the chosen .bin into the shared objects first, so OutputData works from the
            ' file's contents with no tag connected.
            OpenBinaryFile(x.FileName, False)
            'request comment to be stored in file
            TagComment = InputBox("Enter comment to be stored at head of file", "Enter comment", "Downloaded on " + GetNowDate)
            ' InputBox returns an empty string on Cancel, and VB treats an empty string as equal
            ' to Nothing, so cancelling or clearing the comment aborts the conversion.
            If TagComment = Nothing Then Exit Sub

            FrmWorkingForm.Show()
            'don't down load binart file just convert to CSV
            If OutputData(x.FileName, IIf((cRam.GetTagMode And 1) <> 0, eLoggingMode.Verification, eLoggingMode.Normal), cDeploynote.DeploymentBlockData, cDiveLogs.DiveData) Then
                MessageBoxText = "File conversion failed"
                ResultIcon = MessageBoxIcon.Exclamation
            End If

            CloseAllForms()

            SetLastFolder(x.FileName)
            MessageBox.Show(MessageBoxText, "File Conversion", MessageBoxButtons.OK, ResultIcon)
            x = Nothing
        Catch ex As Exception
            MsgBox("Conversion failure" + vbCrLf + ex.Message)
        End Try
    End Sub

    Private Sub DeployTagToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeployTagToolStripMenuItem.Click
        DeployTag()
    End Sub
    Private Sub ListViewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cLifeNote.CreateLifeNote("G5")
    End Sub

    Public Sub DeployTag()
        ' The tag signature is captured before the wizard opens, and the FormExists check on
        ' "WIZARD" keeps to a single wizard window.
        G_TagSignature = cLifeNote.TagSignature()

        If Not mdUtils.FormExists("WIZARD") Then
            Dim frmData As New frmWizard(eFormWiz.eWizStart)
            frmData.Show()
        End If
    End Sub

    Private Sub ToolStripButton1_Click(sender As Object, e As EventArgs) Handles ToolStripButton1.Click
        Connect_To_Tag()
    End Sub

    Private Sub ToolStripButton3_Click(sender As Object, e As EventArgs) Handles ToolStripButton3.Click
        DeployTag()
    End Sub

    Private Sub ViewClockToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewClockToolStripMenuItem.Click, SetClockToolStripMenuItem.Click, ToolStripButton2.Click, Btn_Setclock.Click, Panel_Setclock.Click, lblSetClock.Click
        If Not cComms.TagConnected Then
            G_msgboxrslt = MsgBox("Tag must be connected in order to set it's clock", MsgBoxStyle.Information)
            Exit Sub
        End If

        Dim sFormName As String
        ' Only a sender whose ToString is "View Clock" opens the form under the name "CLOCK";
        ' every other sender, including buttons and panels whose ToString differs from their text,
        ' opens "CLOCKSET". The form is shown modally and is not opened twice.
        If sender.ToString = "View Clock" Then
            sFormName = "CLOCK"
        Else
            sFormName = "CLOCKSET"
        End If

        If Not FormExists(sFormName) Then
            Dim frmClock As New frmClockSet(sFormName)
            frmClock.ShowDialog()
        End If

    End Sub

    Private Sub ViewSensorsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ViewSensorsToolStripMenuItem.Click
        If Not cComms.TagConnected Then
            G_msgboxrslt = MsgBox("Tag must be connected in order to view it's sensors", MsgBoxStyle.Information)
            Exit Sub
        End If

        ' The sensor form is created with the name "VIEWSENSORS" so FormExists prevents a second
        ' instance, and Form_Disable(False) is called once it is created.
        Dim sFormName As String = "VIEWSENSORS"

        If Not FormExists(sFormName) Then
            Dim frmSensor As frmViewSensors
            frmSensor = New frmViewSensors(sFormName)
            mdUtils.Form_Disable(False)
        End If

    End Sub
    Private Sub MissionParamToolStripMenuItem_Click(sender As Object, e As EventArgs)
        Dim frmMissionPar As New frmMissionParameters
    End Sub

    Private Sub CommPortsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CommPortsToolStripMenuItem.Click, MDICommPortStatus.Click
        Dim frmComms As New frmCommports
        frmComms.ShowDialog()
    End Sub


    Private Sub Btn_deploy_Click(sender As Object, e As EventArgs) Handles Btn_deploy.Click, Panel_Deploy.Click, lblDeploy.Click
        DeployTag()
    End Sub
    Private Sub Btn_Connect_Click(sender As Object, e As EventArgs) Handles Btn_Connect.Click, Panel_Connect.Click, lblConnect.Click
        If Btn_Connect.Enabled Then Connect_To_Tag()
    End Sub

    Private Sub ShowHideMenuBarToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowHideMenuBarToolStripMenuItem.Click
        ' Toggles the bars: when the panel bar is visible the menu bar is shown instead, and the
        ' other way round.
        If pnlMenuBar.Visible Then
            Show_HideMenu(True)
        Else
            Show_HideMenu(False)
        End If
    End Sub

    ''' <summary>
    ''' True shows the menu strip and hides the panel bar, and False does the opposite. Either way
    ''' the choice is stored in My.Settings.MenuBar for the constructor to restore.
    ''' </summary>
    Public Sub Show_HideMenu(Show_Hide As Boolean)
        If Show_Hide Then
            pnlMenuBar.Visible = False
            MenuBar.Visible = True
            My.Settings.MenuBar = True
        Else
            pnlMenuBar.Visible = True
            MenuBar.Visible = False
            My.Settings.MenuBar = False
        End If
    End Sub

    Private Sub TESTFormToolStripMenuItem_Click(sender As Object, e As EventArgs)

    End Sub
    Private Sub mnuViewTagSummary_Click(sender As Object, e As EventArgs) Handles mnuViewTagSummary.Click
        If Not cComms.TagConnected Then
            G_msgboxrslt = MsgBox("Tag must be connected in order to view it's summary", MsgBoxStyle.Information)
            Exit Sub
        End If
        frmSummary.ShowSummary()
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        frmAbout.Show()
    End Sub

    Private Sub mnuSetGoodRamFlag_Click(sender As Object, e As EventArgs) Handles mnuSetGoodRamFlag.Click
        ' Writes &HA0 to the Gflags address without read-back validation.
        cComms.WriteData("", Gflags, &HA0, eWriteOptions.Write_Only)
    End Sub

    Private Sub MemoryUsedByRegimeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles MemoryUsedByRegimeToolStripMenuItem.Click
        ' Works from a connected tag or an opened binary file. The percentage is used bytes over
        ' TotalTagBytes; for example, 300,000 time-series bytes plus 200,000 dive bytes out of
        ' 1,000,000 shows 50.00.
        If cComms.TagConnected Or cComms.BinaryFileConnected Then
            Dim MemoryUsed_time As Long
            Dim MemoryUsed_dives As Long
            Dim MemoryUsed_Percentage As Double
            MemoryUsed_time = cDeploynote.GetMemoryUsed()
            MemoryUsed_dives = cDiveLogs.GetMemoryUsed()
            MemoryUsed_Percentage = (MemoryUsed_dives + MemoryUsed_time) / cIDBlock.TotalTagBytes * 100

            MessageBox.Show("Total Memory Avaiable = " + cIDBlock.TotalTagBytes.ToString + vbCrLf +
                            "Time Series Memory = " + MemoryUsed_time.ToString + vbCrLf +
                            "Dive Log Memory = " + MemoryUsed_dives.ToString + vbCrLf +
                            "Total Memory Used = " + (MemoryUsed_dives + MemoryUsed_time).ToString + vbCrLf +
                            "Pecentage Used = " + MemoryUsed_Percentage.ToString("##0.00"), "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else
            MessageBox.Show("Tag must be connected or a binary file opened before this can be calculated", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    Private Sub Engineering_Click(sender As Object, e As EventArgs) Handles Engineering.Click

    End Sub
    Private Sub UpdateLiftimeNotebookToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UpdateLiftimeNotebookToolStripMenuItem.Click
        If Not cComms.TagConnected Then
            G_msgboxrslt = MsgBox("Tag must be connected", MsgBoxStyle.Information)
            Exit Sub
        End If
        frmUpdateLifenote.ShowDialog()
    End Sub

    ''' <summary>
    ''' Reports each comm error flag that is set and resets it; commfault is cleared whether or not
    ''' either message was shown, and the cursor is restored.
    ''' </summary>
    Sub RamSetError(Optional errmsg As String = "")
        errmsg = vbCrLf + errmsg
        If txcommfault = True Then
            MsgBox("Set Ram command error" + errmsg, MsgBoxStyle.Exclamation)
            txcommfault = False
        End If
        If uarttimeout = True Then
            MsgBox("Time out error while setting RAM, check connections and Power !" + errmsg, MsgBoxStyle.Exclamation)
            uarttimeout = False
        End If
        commfault = False
        mdUtils.Normal()
    End Sub
    Sub Clock_Set()
        ' At exactly midnight MinutesLeft is 1440, split into high byte 5 and low byte 160 (5 x
        ' 256 + 160); a seconds value of 0 gives sec = 60.
        Dim MinutesLeft As UInt16 = 0
        Dim MinutesHigh As UInt16 = 0
        Dim DaysSinceDatum As UInt16 = 0
        Dim sec As Byte = 0
        With dtpTime
            ' Example: dtpTime at 14:30:20 gives sec = 40 and MinutesLeft = 1440 - 870 = 570
            ' minutes. Days since G_DatumDate must fit in UInt16 (0 to 65,535), or the CType
            ' conversion throws.
            sec = 60 - .Second
            'total minutes left to add to the clock
            MinutesLeft = 60 * 24 - (.Hour * 60 + .Minute)
            DaysSinceDatum = CType((dtpTime - G_DatumDate).Days, UInt16)
        End With

        cComms.WriteData("Setting the tags clock", eTagFixedRam.TAGSECS, sec, eWriteOptions.Write_Only)
        ' 570 splits into high byte MinutesHigh = 2 and low byte 58 (2 x 256 + 58), written to
        ' &H20A and &H20B. Seconds are written without read-back; minutes and days are validated.
        MinutesHigh = CType(Math.Floor(MinutesLeft / 256), UInt16)
        MinutesLeft -= MinutesHigh * 256
        cComms.WriteData("Setting the tags clock", eTagFixedRam.TAGTOD, MinutesLeft, eWriteOptions.Write_Validate)
        cComms.WriteData("Setting the tags clock", eTagFixedRam.TAGTOD + 1, MinutesHigh, eWriteOptions.Write_Validate)
        cComms.WriteData("Setting the tags clock", eTagFixedRam.TAGDOC, DaysSinceDatum, eWriteOptions.Write_Validate)

        ' pClockset and the diary entry follow the four writes; the diary text is the message used
        ' when that update fails.
        pClockset = True
        cDiary.WriteDiaryEntry(eDiaryType.eClockSetTime, "Diary update for Clock Set failed")
    End Sub

    Private Sub SetRamToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SetRamToolStripMenuItem.Click
        Dim tmp As String
        Dim addr As Long
        Dim val As Integer

        ' Empty input, including Cancel, aborts. The text is converted implicitly to Long and
        ' Integer, so non-numeric input raises an exception, and the value is written without
        ' read-back.
        tmp = InputBox("Enter Ram Address (decimal)", "Ram Address", 0)
        If tmp = "" Then Exit Sub
        addr = tmp
        tmp = InputBox("Enter Ram Value (decimal)", "Ram Value", 0)
        If tmp = "" Then Exit Sub
        val = tmp

        cComms.WriteData("", addr, val, eWriteOptions.Write_Only)
    End Sub

    Private Sub ShowRamToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowRamToolStripMenuItem.Click
        cRam.Show()
    End Sub

    Private Sub RestrictedAccessToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles RestrictedAccessToolStripMenuItem.Click
        Dim tag_no As String
        Dim tmp As String
        Dim FormatTag() As String = New String(4) {"!", """", "#", "$", "%"}
        tag_no = InputBox("Enter new tag number", "Add tag number to the restricted Access list")
        ' Cancel returns an empty string, so it fails the exact six-character check like any other
        ' wrong length.
        If tag_no.Count <> 6 Then
            MessageBox.Show("Invalid Tag Serial Number", "", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        tag_no = UCase(tag_no)
        tmp = My.Settings.Restricted_access_tags
        ' The settings list is comma-separated and checked by substring. An ID already present is
        ' not added again, and a new one is saved at once as well as on exit.
        If Not tmp.Contains(tag_no) Then
            tmp += "," + tag_no
            My.Settings.Restricted_access_tags = tmp
            My.Settings.Save()
            My.Application.SaveMySettingsOnExit = True
            MessageBox.Show("Tag " + tag_no + " has been added to the restricted list")
        End If

        ' Five marker characters are inserted at positions 1, 3, 5, 7 and 9, interleaving them
        ' after the first five characters; for example, "ABC123" becomes "A!B"C#1$2%3". The hash
        ' of that string is what gets stored.
        Dim j As Integer = 1
        For a As Integer = 0 To FormatTag.Count - 1
            tag_no = tag_no.Insert(j, FormatTag(a))
            j += 2
        Next a

        MessageBox.Show(tag_no.GetHashCode())
        ' The registry list under Access\Tags reads as "0" when absent. The hash text is appended
        ' after a comma unless it already appears in the list.
        tmp = GetSetting(My.Application.Info.AssemblyName, "Access", "Tags", "0")
        If Not tmp.Contains(tag_no.GetHashCode().ToString()) Then
            tmp += "," + tag_no.GetHashCode().ToString
            SaveSetting(My.Application.Info.AssemblyName, "Access", "Tags", tmp)
        End If
    End Sub



    Private Sub ReassignTagIDToolStripMenuItem_Click(sender As Object, e As EventArgs)
        ' Workaround for tag A15414 problem, SD dirver ignoring SPI_CS line
        If cComms.TagConnected Then
            ' Acts only with a tag connected and CheckSameTag False; after the lifetime note is
            ' rewritten, the tag is connected again.
            If Not cLifeNote.CheckSameTag Then
                If cLifeNote.TagID = "A15414" Then
                    If DialogResult.Yes = MessageBox.Show("Connected Tag A15414, will have the ID changed to A15416" + ControlChars.NewLine + "Do you wish to continue", "", MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                        cLifeNote.TagID = "A15416"
                        cLifeNote.SetLifeNote(True)
                        cComms.Connect(False)
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub EnableAccelerometerToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles EnableAccelerometerToolStripMenuItem.Click
        Dim TagID As Integer
        Dim MaxSN As Integer = 14608
        Dim MinSN As Integer = 13647
        HourGlass()
        If cComms.TagConnected Then
            If Not cLifeNote.CheckSameTag Then
                ' The leading "A" is removed and the rest is converted implicitly to Integer. Only
                ' IDs from 13647 to 14608 inclusive get the three gravity sensors enabled; for
                ' example, A14000 qualifies and A14609 does not.
                TagID = cLifeNote.TagID.Replace("A", "")
                If (TagID >= MinSN And TagID <= MaxSN) Then
                    cLifeNote.EnableSensor(Tx.eSDATA_Config.GravX, True)
                    cLifeNote.EnableSensor(Tx.eSDATA_Config.GravY, True)
                    cLifeNote.EnableSensor(Tx.eSDATA_Config.GravZ, True)
                    ' A True result from SetLifeNote is treated as failure. Normal() pairs with
                    ' the HourGlass call above on both exit paths.
                    If cLifeNote.SetLifeNote(False) Then
                        MessageBox.Show("Problem updating sensors, please re-try")
                        Normal()
                        Exit Sub
                    End If

                    MessageBox.Show("Sensor suite up-dated successfully")
                    cComms.Connect(False)
                End If
            End If
        End If
        Normal()
    End Sub

    Private Sub Panel_Connect_Paint(sender As Object, e As PaintEventArgs) Handles Panel_Connect.Paint

    End Sub

    ''' <summary>
    ''' Same marking and hashing as the restricted-access handler, but with no length check and no
    ''' settings update. String.Insert needs each position to lie within the string, so input
    ''' shorter than five characters throws in the loop.
    ''' </summary>
    Private Sub GenerateHashcodeToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GenerateHashcodeToolStripMenuItem.Click
        Dim tag_no As String
        Dim FormatTag() As String = New String(4) {"!", """", "#", "$", "%"}
        Dim j As Integer = 1

        tag_no = InputBox("Enter new tag number", "Add tag number to the restricted Access list")

        For a As Integer = 0 To FormatTag.Count - 1
            tag_no = tag_no.Insert(j, FormatTag(a))
            j += 2
        Next a

        MessageBox.Show(tag_no.GetHashCode())
        Dim tmp = GetSetting(My.Application.Info.AssemblyName, "Access", "Tags", "0")
        If Not tmp.Contains(tag_no.GetHashCode().ToString()) Then
            tmp += "," + tag_no.GetHashCode().ToString
            SaveSetting(My.Application.Info.AssemblyName, "Access", "Tags", tmp)
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the existing file belongs to a different tag. Otherwise it returns
    ''' False, after building G_DownloadMap2 when the file extends past the header and diary.
    ''' </summary>
    Private Function Part_Download(FileSize As Integer, fn As String) As Boolean
        'given the filesize work out how many sectors and how many blocks of data are outstanding that must be downloaded
        'test if remaining download has IDBlock and external memory requires downloading.
        'may be possible to resume download of ID block
        Dim RemainingBytes As Integer

        RemainingBytes = FileSize
        Dim HeaderSize As Integer
        ' HeaderSize starts at 0 and sums the ID block, RAM image and lifetime note sizes.
        ' DiarySize adds the diary region, the bytes between DiaryOffset and DeployNoteOffset.
        HeaderSize += cIDBlock.Size
        HeaderSize += cIDBlock.RamSize
        HeaderSize += cLifeNote.Size
        Dim DiarySize As Integer = cIDBlock.DeployNoteOffset - cIDBlock.DiaryOffset
        DiarySize += HeaderSize

        ' Files no longer than header plus diary are left without a map.
        If RemainingBytes > DiarySize Then
            'need to open the file opened, decode it's valid and download remainder of time series as appropriate
            mdUtils.OpenBinaryFile(fn, True)
            If Not cLifeNote.TagID = TagSNtmp Then
                MessageBox.Show("The connected tag does not match the selected binary file", "", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return True
            End If

            'new fill the download map as appropriate
            If cComms.TagCommsSpeed = ClsComms.eCommsSpeed.HighSpeed Then
                ' The map has one row per download block and two columns, and the block count uses
                ' the high-speed block size when the link runs at high speed. For example,
                ' TotalTagBytes of 1,048,576 with a 4096-byte block gives 256 rows, indexes 0 to
                ' 255.
                ReDim G_DownloadMap2(cIDBlock.TotalTagBytes / G_DOWNLOAD_BLOCK_SIZE_HIGHSPEED - 1, 1)
            Else
                ReDim G_DownloadMap2(cIDBlock.TotalTagBytes / G_DOWNLOAD_BLOCK_SIZE - 1, 1)
            End If

            'fill with data from Time Series
            RemainingBytes = RemainingBytes - HeaderSize
            Dim Ubound As Integer = G_DownloadMap2.GetUpperBound(0)
            ' Size recovers the bytes per row from the map length, so the loop marks one row for
            ' each block of data already in the file past the header. For example, 10,000
            ' remaining bytes with 4096-byte rows visits offsets 0, 4096 and 8192 and marks rows 0
            ' to 2.
            Dim Size As Integer = CInt((cIDBlock.TotalTagBytes / (Ubound + 1)))
            Dim cnt As Integer = 0
            Dim i As Integer = 0
            For i = 0 To RemainingBytes - 1 Step Size
                ' Both branches give each covered row Needs_Download in column 0 and
                ' Block_Downloaded in column 1; rows past the file's data stay 0.
                Select Case cnt
                    Case Is < 8
                        'download sector at a time
                        'dwnload map sectors
                        G_DownloadMap2(cnt, 0) = eMemMapCodes.Needs_Download
                        G_DownloadMap2(cnt, 1) = eMemMapCodes.Block_Downloaded
                    Case Is >= 8
                        'download buffer at a time
                        'dwnload sector map
                        G_DownloadMap2(cnt, 0) = eMemMapCodes.Needs_Download
                        G_DownloadMap2(cnt, 1) = eMemMapCodes.Block_Downloaded
                End Select
                cnt += 1
            Next
        End If
        Return False
    End Function

    ''' <summary>
    ''' Shows one external flash page, either as a 16-column hex dump or, for the deployment
    ''' notebook page, as column headers in a list form.
    ''' </summary>
    Public Sub ViewExtPage()
        Dim PageNo As Long
        Dim PageInput As String = ""
        Dim j As Long
        Dim header() As String
        Dim i As Integer
        Dim intSelect As Long
        Dim ShowDecoded As Boolean

        Dim myGenList As New frmGenList
        HourGlass()
        ' A nonzero mdGlobals.LifeNote supplies the page number directly with no prompt. Otherwise
        ' the user is asked, prefilled from PageToShow when it is not negative, and PageToShow is
        ' then reset to -1.
        If mdGlobals.LifeNote = 0 Then
            If PageToShow < 0 Then
                PageInput = InputBox("Enter Page number to view", _
                         "Flash viewing Utility", _
                         0)
            Else
                PageInput = InputBox("View Selected External Page", _
                         "Flash viewing Utility", _
                         PageToShow)
                PageToShow = -1
            End If

            ' Cancel or empty input aborts. Val keeps only a leading number, so "12abc" reads as
            ' page 12 and text with no leading digits reads as 0.
            If PageInput = Nothing Then
                Normal()
                Exit Sub
            End If
            PageNo = Val(PageInput)
        Else
            PageNo = mdGlobals.LifeNote
        End If

        Dim PageSize As Integer = cIDBlock.BytesPerPage
        ' Clamps the page into 0 to PagesPerChip x NoOfChips - 1; for example, two chips of 1024
        ' pages accept 0 to 2047 and turn 5000 into 2047.
        PageNo = CLng(IIf(PageNo < 0, 0, PageNo))
        PageNo = CLng(IIf(PageNo >= cIDBlock.PagesPerChip * cIDBlock.NoOfChips, cIDBlock.PagesPerChip * cIDBlock.NoOfChips - 1, PageNo))
        ' Only the page holding DeployNoteOffset offers a choice: No gives the decoded view, Yes
        ' the raw hex, and Cancel aborts.
        If PageNo = cIDBlock.DeployNoteOffset / cIDBlock.BytesPerPage Then
            intSelect = MsgBox("Do you wish to view a raw hexadecimal view of the deployment notebook", _
                               MsgBoxStyle.YesNoCancel, _
                               "Choose display type for Deployment Notebook")
            If intSelect = vbNo Then
                ShowDecoded = True
            ElseIf intSelect = vbYes Then
                ShowDecoded = False
            Else
                Normal()
                Exit Sub
            End If
        End If
        pRead_Size = PageSize

        ' From here PageNo holds a byte address, the page number times BytesPerPage. A True result
        ' from GetSectorBlockBinary is treated as failure.
        PageNo = PageNo * cIDBlock.BytesPerPage
        If cComms.GetSectorBlockBinary("Reading external memory", PageNo, cIDBlock.BytesPerPage, 1, ClsComms.eMemLocation.External, binarybuffer) Then
            MessageBox.Show("Failed to get memory page" + ((PageNo / cIDBlock.BytesPerPage).ToString))
            Exit Sub
        End If
        Dim pBuffer() As Byte = binarybuffer


        myGenList.Hide()

        If PageNo = cIDBlock.DeployNoteOffset And ShowDecoded Then
            myGenList.Tag = "DEPLOYNOTEVIEW"
            myGenList.Text = "Retrieved Deployment Notebook Data"
            ' Headers are six fixed columns, one per sensor name, then Flags and Resolution, plus
            ' three rate columns only when FirmwareVersionNo exceeds 3. The array holds 11 +
            ' NoOfSensors slots, so with older firmware the last three stay Nothing. After the For
            ' loop PageNo equals NoOfSensors, which puts Flags right after the last sensor.
            ReDim header(10 + cIDBlock.NoOfSensors)
            PageNo = 0
            header(CInt(PageNo)) = "Block No"
            header(CInt(PageNo + 1)) = "Start"
            header(CInt(PageNo + 2)) = "Stop"
            header(CInt(PageNo + 3)) = "Rate"
            header(CInt(PageNo + 4)) = "Pointer"
            header(CInt(PageNo + 5)) = "PA inc"
            For PageNo = 0 To cIDBlock.NoOfSensors - 1
                header(CInt(PageNo + 6)) = cLifeNote.SensorName(CInt(PageNo))

            Next PageNo
            header(CInt(PageNo + 6)) = "Flags"
            header(CInt(PageNo + 7)) = "Resolution"
            If cIDBlock.FirmwareVersionNo > 3 Then
                header(CInt(PageNo + 8)) = "Fast Rate"
                header(CInt(PageNo + 9)) = "Repeat Rate"
                header(CInt(PageNo + 10)) = "Repeat Count"

            End If

            myGenList.headers(header)

        Else
            myGenList.Tag = "VIEW"
            ' The hex view has one offset column plus 16 byte columns, and the row of "00" sets
            ' the column format. Each line shows the offset in hex and 16 bytes padded to two
            ' digits; for example, byte 10 shows "0A", and offsets run 0, 10, 20 in hex.
            ReDim header(16)
            header(0) = "    "
            For i = 0 To 15
                header(i + 1) = Hex(i)
            Next
            myGenList.headers(header)
            For i = 0 To UBound(header)
                header(i) = "00"
            Next i
            myGenList.ItemFormatSettings(header)
            For j = 0 To PageSize - 1 Step 16
                header(0) = Hex(j)
                For i = 1 To UBound(header)
                    header(i) = Hex(pBuffer(i - 1 + j))
                    If Len(header(i)) < 2 Then header(i) = "0" & header(i)
                Next
                myGenList.AddLine(header)

            Next
            ' PageNo is the byte address here; for example, page 3 of 256-byte pages titles the
            ' form "External Page 768 (0x300)".
            myGenList.Text = "External Page " + PageNo.ToString + " (0x" + Hex(PageNo) + ") contents"
        End If
        myGenList.SizeForm(1000, 1000)
        myGenList.AutoFit()


        myGenList.Show()
        Normal()
    End Sub


End Class
