' Drives the tag setup and deployment wizard: it chooses how a deployment starts (live tag, saved
' .dpl file or a tag described without hardware), shows success and reconnect screens, and reads
' and writes .dpl files. The constructor's mode picks which panel shows and how much of the
' progress strip is highlighted. The .dpl reader and writer share one fixed line layout, so lines
' are matched by position, not by key. Loading a file fills the shared DataBlocks array and the
' mission parameter and block setup forms, and may shift the regime to a new start date before
' handing over to the mission parameters form.
Option Explicit On
Imports G5_Host.mdUtils
Imports G5_Host.mdGlobals
Public Class frmWizard
    Dim Fileloaded As Boolean

    ''' <summary>
    ''' Designer-only constructor; it sets no mode, so no panel, progress or image setup is done
    ''' here.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        MdiParent = frmMDIMain
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Mode picks one of three screens. eWizStart shows the choice panel with only the first
    ''' progress step highlighted. eWizComplete and eWizError place their own panel where the start
    ''' panel sits, highlight all five steps and move Finish onto Cancel's spot.
    ''' </summary>
    Public Sub New(ByVal Mode As eFormWiz)
        InitializeComponent()
        Select Case Mode
            Case eFormWiz.eWizStart
                ' Clears the no-tag flag so a fresh start does not carry over a previous tagless
                ' setup.
                cComms.NoTag_Setup = False
                StartPanel.Visible = True
                CompletePanel.Visible = False
                btnFinish.Visible = False
                lblMainHeading.Text = "Welcome to the Setup and Deployment Wizard"
                lblMainText.Text = "This wizard will guide you through the setup and deployment of your Tag." & vbCrLf & _
                               "Please choose how you would like to deploy your tag"
                RadDeployTag.Checked = True
                BtnBack.Visible = False
                lblProgress1.BackColor = Color.DodgerBlue
                lblProgress1.ForeColor = Color.White
                ' The progress bar width tracks the highlighted steps: one label wide here, full
                ' Panel1 width when complete.
                Panel_ProgressBar.Width = lblProgress1.Width
                ' Paired with the Form_Disable(True) calls made when the wizard is cancelled or
                ' finished.
                Form_Disable(False)
            Case eFormWiz.eWizComplete
                CompletePanel.Visible = True
                CompletePanel.Top = StartPanel.Top
                PictureBox2.BringToFront()

                CompletePanel.Left = StartPanel.Left
                BtnNext.Visible = False
                BtnBack.Visible = False
                btn_cancel.Visible = False
                btnFinish.Left = btn_cancel.Left
                btnFinish.Top = btn_cancel.Top
                StartPanel.Visible = False



                lblProgress1.BackColor = Color.DodgerBlue
                lblProgress1.ForeColor = Color.White
                lblProgress2.BackColor = Color.DodgerBlue
                lblProgress2.ForeColor = Color.White
                lblProgress3.BackColor = Color.DodgerBlue
                lblProgress3.ForeColor = Color.White
                lblProgress4.BackColor = Color.DodgerBlue
                lblProgress4.ForeColor = Color.White
                lblProgress5.BackColor = Color.DodgerBlue
                lblProgress5.ForeColor = Color.White
                Panel_ProgressBar.Width = Panel1.Width
                ' A setup made without a tag has no tag to connect again, so the "deploy another
                ' tag" offer is hidden.
                If cComms.NoTag_Setup = True Then
                    lbldeployAnotherTag.Visible = False
                    btn_yes.Visible = False
                    lblDeploycomplete.Text = "Tag deployment successfully created"
                End If

            Case eFormWiz.eWizError
                ' The reconnect screen also starts with the no-tag flag cleared.
                cComms.NoTag_Setup = False
                ConnectPanel.Visible = True
                ConnectPanel.Top = StartPanel.Top

                ConnectPanel.Left = StartPanel.Left
                BtnNext.Visible = False
                BtnBack.Visible = False
                btn_cancel.Visible = False
                btnFinish.Left = btn_cancel.Left
                btnFinish.Top = btn_cancel.Top
                lblProgress1.BackColor = Color.DodgerBlue
                lblProgress1.ForeColor = Color.White
                lblProgress2.BackColor = Color.DodgerBlue
                lblProgress2.ForeColor = Color.White
                lblProgress3.BackColor = Color.DodgerBlue
                lblProgress3.ForeColor = Color.White
                lblProgress4.BackColor = Color.DodgerBlue
                lblProgress4.ForeColor = Color.White
                lblProgress5.BackColor = Color.DodgerBlue
                lblProgress5.ForeColor = Color.White
                Panel_ProgressBar.Width = Panel1.Width

                lblConnectFailed.Visible = True
                lblConnectFailed2.Visible = True

        End Select
        ' All four pictures are hidden first so at most one is shown; without a connected tag the
        ' G5 picture is the default.
        PicBoxG5.Visible = False
        PicBoxG6.Visible = False
        PicBoxPDST.Visible = False
        PicBoxG7.Visible = False
        If cComms.TagConnected Then
            ShowImage()
        Else
            PicBoxG5.Visible = True
        End If
        MdiParent = frmMDIMain
    End Sub

    Private Sub frmWizard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' 700 is the width for the designer's font (6 x 13), scaled as the controls were.
        Width = 700 * CurrentAutoScaleDimensions.Width / 6
        ' Centres the wizard across the MDI parent's width; the top is a fixed offset.
        Left = (frmMDIMain.Width - Me.Width) / 2
        Top = 284
        ProgressStepPanel.Width = Me.Width
        ' Trims the client height to end half a button height below Cancel.
        ClientSize = New Size(ClientSize.Width, btn_cancel.Bottom + btn_cancel.Height / 2)
        ' Centres Panel1 in the client area and lines up the progress heading with it.
        Panel1.Left = (Me.ClientRectangle.Width - Panel1.Width) / 2
        lblDeploymentProgress.Left = Panel1.Left

    End Sub

    Private Sub frmWizard_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

    End Sub

    Private Sub btn_cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_cancel.Click
        ' The form's Tag is handed to CancelDeployment to identify this deployment.
        CancelDeployment(Tag)
        Form_Disable(True)
        Me.Close()
    End Sub

    Private Sub RadExisting_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadExisting.CheckedChanged
        ' The file chooser is offered only while the "existing deployment" option is selected.
        If RadExisting.Checked Then
            btnChooseFile.Visible = True
        Else
            btnChooseFile.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Loads a saved .dpl file. Every line after the version line is split at ":" into key and
    ''' value in DPL_Array, row 0 being the comment, and values are then taken by row number. A
    ''' connected tag is required because the file's signature is compared with G_TagSignature
    ''' before anything is applied.
    ''' </summary>
    Private Sub btnChooseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChooseFile.Click
        If cComms.TagConnected = False Then
            TagMustBeConnectedMessage()
            Exit Sub
        End If
        Dim chgDlg As New OpenFileDialog
        Dim in_buff As String
        Dim FileName As String
        Dim works() As String
        Dim DPL_Array(1000, 1) As String
        Dim i As Integer
        Dim x As Integer
        Dim LineCount As Integer
        With chgDlg
            .Filter = "Saved Tag Deployment dpl files (*.dpl)|*.dpl"
            .FileName = Nothing
            .Title = "Select a Saved Deployment"

            ' Cancelling the dialog disposes it and leaves everything unchanged.
            If .ShowDialog() = DialogResult.Cancel Then .Dispose() : Exit Sub

            FileName = .FileName

            ' Remembers the folder; btn_Save_Click starts its dialog there.
            SetLastFolder(FileName)
        End With
        Dim DPl As New TabUserControl
        chgDlg.Dispose()
        Using Reader As New System.IO.StreamReader(FileName)
            in_buff = Reader.ReadLine
            ' The first line must match exactly what WriteDPL writes, version number included.
            If in_buff <> "DPL Version:" & G_DPLVERSIONNUMBER Then
                MsgBox(in_buff & " file is not compatible with this version of host..", vbExclamation)
                CancelDeployment(Me.Tag.ToString)
                Exit Sub
            End If

            i = 0
            Do
                in_buff = Reader.ReadLine
                ' Every data line needs a colon; one without it stops the load before any setting
                ' has been applied. Split keeps only the text before the second colon, which is
                ' why WriteDPL writes the release time with underscores.
                If InStr(1, in_buff, ":") <> 0 Then
                    works = Microsoft.VisualBasic.Split(in_buff, ":")
                    DPL_Array(i, 0) = works(0)
                    DPL_Array(i, 1) = works(1)
                    i += 1
                Else
                    Reader.Close()
                    MsgBox("DPL file possibly corrupt - cannot continue to load", MsgBoxStyle.Critical, "DPL Load error")
                    Exit Sub
                End If
            Loop Until Reader.EndOfStream
            Reader.Close()

            LineCount = i
            ' Comparing with Nothing treats it as an empty string, so a blank comment skips the
            ' confirmation.
            If LTrim(DPL_Array(0, 1)) <> Nothing Then
                If MsgBox("File comment is... " & vbCrLf _
                           & vbCrLf & DPL_Array(0, 1) _
                           & vbCrLf & vbCrLf & "Is this the deployment you wanted?", _
                      MsgBoxStyle.YesNo, "Deployment check") = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If

            works = Split(DPL_Array(1, 1), ",")  ' get signature string 
            ' The element counts must match before comparing element by element, or the loop could
            ' index past the end of works.
            If UBound(works) = UBound(G_TagSignature) Then ' see if correct all points
                For i = 0 To UBound(G_TagSignature)
                    If G_TagSignature(i) <> Convert.ToSingle(works(i)) Then
                        InformationMessage("The tag connected is not compatible with the DPL file being loaded." & vbCrLf & "Please select another file or change the tag")
                        Exit Sub
                    End If
                Next
            Else
                InformationMessage("The tag connected is not compatible with the DPL file being loaded." & vbCrLf & "Please select another file or change the tag")
                Exit Sub
            End If

            x = CInt(DPL_Array(2, 1))
            ' Showing the form first means its controls exist before the loaded values are written
            ' into them.
            frmMissionParameters.Show()
            ' WriteDPL adds 0.1 to a non-default percentage, so a decimal point marks it. Example:
            ' 30 saved as non-default is written as " 30.1"; here '.' is found, the previous-value
            ' option is checked, and CInt gives back 30.
            If InStr(DPL_Array(4, 1), ".") <> 0 Then 'checks if termination percentage value is decimal
                Default_Termination_Percentage = False
            Else
                Default_Termination_Percentage = True
            End If
            If Default_Termination_Percentage = False Then
                frmMissionParameters.optPreviousValue.Checked = True
            End If
            DiveTerminationPercentage = CInt(DPL_Array(4, 1))
            ' Example: a percentage of 50 with PressureRange 100 gives 50 / 200 * 100 * 10 = 250.
            cDeploynote.DiveTerminationDepth = DiveTerminationPercentage / 200 * cLifeNote.PressureRange * 10

            With frmMissionParameters.cmbGeeRange
                For i = 0 To .Items.Count - 1
                    ' The combo index whose text occurs in the saved line is picked and stored as
                    ' index * 16; WriteDPL turns this back with 2 ^ (GRange / 16 + 1). Example:
                    ' index 1 gives GRange 16, written as "4g".
                    If DPL_Array(5, 1).Contains(.Items(i).ToString) Then
                        frmMissionParameters.cmbGeeRange.SelectedIndex = i
                        cDeploynote.GRange = CByte(i * 16)
                    End If

                Next
            End With
            With frmMissionParameters.cmbGyroRange
                For i = 0 To .Items.Count - 1
                    ' Same scheme with a step of 4; WriteDPL writes 250 * 2 ^ (GyroRange / 4).
                    ' Example: index 2 gives 8, written as "1000°/s".
                    If DPL_Array(6, 1).Contains(.Items(i).ToString) Then
                        frmMissionParameters.cmbGyroRange.SelectedIndex = i
                        cDeploynote.GyroRange = CByte(i * 4)
                    End If

                Next
            End With

            ' Only "Enabled" changes the checkboxes; a disabled value leaves them as they were.
            If DPL_Array(7, 1).Contains("Enabled") Then
                frmMissionParameters.chkWetSensor.Enabled = True
                frmMissionParameters.chkWetSensor.Checked = True
            End If
            If DPL_Array(8, 1).Contains("Enabled") Then
                frmMissionParameters.chkFastInhibit.Checked = True
            End If
            ' Restores the colons that WriteDPL replaced with underscores so the release time
            ' could survive the split at ":".
            DPL_Array(9, 1) = Replace(DPL_Array(9, 1), "_", ":", 1, -1)
            ' Both pickers get the same parsed value, one showing the time and one the date.
            frmMissionParameters.DTPickerReleaseTime.Value = CDate("#" & DPL_Array(9, 1) & "#")
            frmMissionParameters.DTReleaseDate.Value = CDate(DPL_Array(9, 1))
            ' Show then Hide loads the block setup form so its tab control exists before tabs are
            ' added.
            frmBlockSetup.Show()
            frmBlockSetup.Hide()
            ' Rows 0 to 9 are the header values (comment to release time); blocks start at row 10
            ' and take 31 rows each: 20 fields, 8 resolutions, then flags, repeat rate and repeat
            ' count.
            Dim pos As Integer = 10
            i = 0
            Do
                ' Grows the shared array one block per pass, keeping earlier blocks, and gives
                ' each block 8 resolution slots (0 to 7).
                ReDim Preserve DataBlocks(i)

                ReDim DataBlocks(i).Resolution(7)
                DataBlocks(i).Version = CBool(Val(DPL_Array(pos, 1)))
                DataBlocks(i).StartDate = DPL_Array(pos + 1, 1)
                DataBlocks(i).StopDate = DPL_Array(pos + 2, 1)
                DataBlocks(i).BlockPeriod = DPL_Array(pos + 3, 1)
                DataBlocks(i).LineStart = DPL_Array(pos + 4, 1)
                DataBlocks(i).LineStep = DPL_Array(pos + 5, 1)
                DataBlocks(i).StartDOC = DPL_Array(pos + 6, 1)
                DataBlocks(i).StopDOC = DPL_Array(pos + 7, 1)
                DataBlocks(i).StartTime = DPL_Array(pos + 8, 1)
                DataBlocks(i).StopTime = DPL_Array(pos + 9, 1)
                DataBlocks(i).Rate = DPL_Array(pos + 10, 1)
                DataBlocks(i).Frate = DPL_Array(pos + 11, 1)
                DataBlocks(i).Pointer = DPL_Array(pos + 12, 1)
                DataBlocks(i).Colour = DPL_Array(pos + 13, 1)
                DataBlocks(i).Samples = DPL_Array(pos + 14, 1)
                DataBlocks(i).packets = DPL_Array(pos + 15, 1)
                DataBlocks(i).Size = DPL_Array(pos + 16, 1)
                DataBlocks(i).FastSize = DPL_Array(pos + 17, 1)
                DataBlocks(i).Sensors = DPL_Array(pos + 18, 1)
                DataBlocks(i).PaInc = DPL_Array(pos + 19, 1)
                For x = 0 To 7
                    DataBlocks(i).Resolution(x) = DPL_Array(pos + 20 + x, 1)
                Next
                ' After the For loop x is 8, so these read rows pos + 28, 29 and 30, the last
                ' three of the block.
                DataBlocks(i).Flags = DPL_Array(pos + 20 + x, 1)
                DataBlocks(i).RptRate = DPL_Array(pos + 21 + x, 1)
                DataBlocks(i).RptCount = DPL_Array(pos + 22 + x, 1)
                pos = pos + 31
                i += 1
                ' The last line read, at index LineCount - 1, is the "G Corrected" line after the
                ' final block.
            Loop Until pos >= LineCount - 1

            ' The correction flag is read only when the global setting is on and the tag is a G7
            ' or G7 pDST, and only if the last row carries the "G Corrected" key.
            If My.Settings.Accel_Correction_Enable AndAlso (cIDBlock.TagType = eTagType.G7 Or cIDBlock.TagType = eTagType.G7_pDST) Then 'global setting to use Gcorrected data -tied to G7 tags only
                If DPL_Array(LineCount - 1, 0).Contains("G Corrected") Then
                    cDeploynote.AccelCorrection = DPL_Array(LineCount - 1, 1).Contains("True")
                    frmMissionParameters.ChkAccelCorrection.Checked = cDeploynote.AccelCorrection
                End If

            End If

            ' True means the user cancelled the re-dating, so the whole deployment is dropped.
            If ReDateRegime() Then
                CancelDeployment(Me.Tag.ToString)
                Me.Close()
                Exit Sub
            End If
            ' Block 0 uses the tab page that already exists; each further block gets a new page
            ' with its own TabUserControl, labelled from 1, so DataBlocks(1) shows as "Block 2".
            If UBound(DataBlocks) > 0 Then

                For x = 1 To UBound(DataBlocks)
                    frmBlockSetup.BlocksTabControl.TabPages.Add(CStr(x))
                    frmBlockSetup.BlocksTabControl.TabPages(x).Controls.Add(New TabUserControl)
                    frmBlockSetup.BlocksTabControl.TabPages(x).Text = "Block " & CStr(x + 1)
                Next
            End If

            i = frmBlockSetup.CurrentSet
            ' Pushes every loaded block into its tab, then selects the first block.
            For i = 0 To DataBlocks.Count - 1

                frmBlockSetup.UpdateSetupForm(i)
            Next
            frmBlockSetup.CurrentSet = 0
        End Using
        Me.Close()
        frmMissionParameters.Show()

    End Sub
    ''' <summary>
    ''' Finds the earliest StartDOC among all blocks and compares it with today's day count from
    ''' G_DatumDate. If it is earlier, the user picks a new start and every block is shifted by the
    ''' same number of days, keeping their spacing. Example: earliest start day 100, new start on
    ''' day 130, so the shift is 30 and a block at days 100 to 110 moves to 130 to 140. Returns True
    ''' only when the user cancels; otherwise the default False.
    ''' </summary>
    Private Function ReDateRegime() As Boolean
        Dim Least_DOC As Long = DataBlocks(0).StartDOC
        Dim Time_Diff As Long = DateDiff(DateInterval.Day, G_DatumDate, Now)
        Dim New_Start As Date
        For x = 0 To UBound(DataBlocks)
            If DataBlocks(x).StartDOC < Least_DOC Then Least_DOC = DataBlocks(x).StartDOC
        Next

        If Least_DOC < Time_Diff Then
            ' Both forms are hidden while the prompts are open and are shown again only after a
            ' successful shift.
            frmBlockSetup.Visible = False
            Me.Visible = False
            If MessageBox.Show("Deployment is in the past, please select a new start date", "Re-Date Deployment", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Cancel Then
                Return True
            End If

            Select Case frmDialog.ShowDialog()
                Case DialogResult.Cancel
                    frmDialog.Dispose()
                    Return True
            End Select
            New_Start = frmDialog.dtpNewStart.Value
            frmDialog.Dispose()
            Time_Diff = DateDiff(DateInterval.Day, DateAdd(DateInterval.Day, Least_DOC, G_DatumDate), New_Start)
            For x = 0 To UBound(DataBlocks)
                DataBlocks(x).StartDOC += Time_Diff
                DataBlocks(x).StopDOC += Time_Diff
                ' The dates are rebuilt from the shifted day numbers so they stay consistent with
                ' StartDOC and StopDOC.
                DataBlocks(x).StartDate = DataBlocks(x).StartDOC + (DataBlocks(x).StartTime / 10000)
                DataBlocks(x).StopDate = DataBlocks(x).StopDOC + (DataBlocks(x).StopTime / 10000)
            Next

            Me.Visible = True
            frmBlockSetup.Visible = True
        End If
    End Function
    ''' <summary>
    ''' Ends the wizard after a completed deployment: the no-tag flag is cleared and the deployment
    ''' is released by the form's Tag.
    ''' </summary>
    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        Form_Disable(True)
        cComms.NoTag_Setup = False
        CancelDeployment(Me.Tag)
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each start option has its own precondition before moving on to mission parameters. For the
    ''' tagless option the signature comes from the life note built in
    ''' RadDummyDeployTag_CheckedChanged, so later saves carry it.
    ''' </summary>
    Private Sub BtnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNext.Click

        If RadDeployTag.Checked = True Then
            If Not (cComms.TagConnected) Then
                MsgBox("Please connect to a Tag")
                Exit Sub
            End If
        ElseIf RadExisting.Checked = True Then
            If Fileloaded = False Then
                MsgBox("Please Select a suitable file")
                Exit Sub
            End If
        ElseIf RadDummyDeployTag.Checked = True Then
            G_TagSignature = cLifeNote.TagSignature()
        Else
            ' No option selected: stay on this page.
            Exit Sub
        End If

        frmMissionParameters.Show()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Swaps the completion panel for the connect panel in the same spot so another tag can be
    ''' deployed.
    ''' </summary>
    Private Sub btn_yes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_yes.Click
        CompletePanel.Visible = False
        ConnectPanel.Top = StartPanel.Top
        ConnectPanel.Left = StartPanel.Left
        ConnectPanel.Visible = True
    End Sub
    Private Sub btnConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        ' Clears the binary buffer and hides the earlier failure text before each attempt.
        G_binarybuffer = Nothing
        lblConnectFailed.Visible = False
        lblConnectFailed2.Visible = False
        ' When Connect returns True, an error-mode wizard is opened unless FormExists reports a
        ' "WIZARD" form.
        If cComms.Connect(True) Then
            If FormExists("WIZARD") = False Then
                Dim tmp As New frmWizard(eFormWiz.eWizError)
                tmp.Show()
            End If
        Else
            Dim NewSignature() As Single = cLifeNote.TagSignature
            ' The new tag's signature is compared element by element with the stored one. The
            ' index picks the message: 0 to 7 sensors, 8 firmware, 9 logging mode, 10 to 13
            ' memory, 14 pressure range, 15 tag type. The first mismatch opens an error-mode
            ' wizard and stops.
            For i = 0 To UBound(NewSignature)
                If NewSignature(i) <> G_TagSignature(i) Then
                    Select Case i
                        Case 0 To 7
                            MsgBox("This tag has different sensors to the original tag", MsgBoxStyle.Exclamation)
                        Case 8
                            MsgBox("This tag has a different firmware level to the original tag", MsgBoxStyle.Exclamation)
                        Case 9
                            MsgBox("This tag has a different logging mode to the original tag", MsgBoxStyle.Exclamation)
                        Case 10 To 13
                            MsgBox("This tag has a different memory configuration to the original tag", MsgBoxStyle.Exclamation)
                        Case 14
                            MsgBox("This tag has a different pressure range to the original tag", MsgBoxStyle.Exclamation)
                        Case 15
                            MsgBox("This tag has a configured as a different type to the original tag", MsgBoxStyle.Exclamation)
                        Case Else
                            MsgBox("Please try another tag", MsgBoxStyle.Exclamation)
                    End Select
                    Dim tmp As New frmWizard(eFormWiz.eWizError)
                    tmp.Show()
                    Exit Sub
                End If
            Next
           
            ' All elements matched, so the deployment form is shown with Back disabled.
            frmdeploy.Visible = True
            frmdeploy.btnBack.Enabled = False
        End If

    End Sub

    Private Sub btn_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Save.Click
        Dim chgDlg As New SaveFileDialog
        With chgDlg
            .InitialDirectory = GetLastFolder()
            .Filter = "Saved Tag Deployment dpl file (*.dpl)|*.dpl"
            .FileName = Nothing
            .Title = "Save a deployment"
            ' Cancelling disposes the dialog; the no-tag flag stays as it was.
            If .ShowDialog() = DialogResult.Cancel Then .Dispose() : Exit Sub
            WriteDPL(.FileName)
        End With
        ' After a save the no-tag flag is cleared.
        cComms.NoTag_Setup = False
        chgDlg.Dispose()

    End Sub

    ''' <summary>
    ''' Writes one "key:value" line per setting, in exactly the order btnChooseFile_Click reads them
    ''' by row number. Adding, removing or reordering a line moves every later row and every block
    ''' offset in the loader.
    ''' </summary>
    Private Sub WriteDPL(ByRef Fname As String)
        Dim i As Integer
        Using DataFile As New System.IO.StreamWriter(Fname)
            With DataFile
                .WriteLine("DPL Version:" & G_DPLVERSIONNUMBER)
                ' The comment becomes row 0 of the loader; leaving it empty skips the loader's
                ' confirmation prompt.
                .WriteLine("Comment:" & InputBox("Enter a comment to describe the deployment regime being saved", "Deployment Comment"))
                .Write("Tag Signature:")
                ' Writes the signature comma-separated with no trailing comma, the form the loader
                ' splits and compares element by element.
                For i = 0 To UBound(G_TagSignature)
                    If i = UBound(G_TagSignature) Then
                        .Write(G_TagSignature(i))
                    Else
                        .Write(G_TagSignature(i) & ",")
                    End If
                Next
                .WriteLine()
                .WriteLine("Number of Sensors Available:" & CStr(Active_SensorsTmp))
                .WriteLine("Calibration Mode:" & CStr(Cal_Mode))
                ' The extra 0.1 marks a non-default percentage for the loader; it checks for '.'
                ' and CInt drops the fraction.
                If Default_Termination_Percentage = True Then
                    .WriteLine("Dive Termination Percentage (%FS) : " & CStr(DiveTerminationPercentage))
                Else
                    .WriteLine("Dive Termination Percentage (%FS) : " & CStr(DiveTerminationPercentage + 0.1))

                End If
                .WriteLine("G Range: " & CStr(2 ^ (cDeploynote.GRange / 16 + 1)) & "g")
                .WriteLine("Gyro Range: " & CStr(250 * 2 ^ (cDeploynote.GyroRange / 4)) & "°/s")
                If cDeploynote.WetDryLogged Then
                    .WriteLine("Wet Dry Logging: Enabled")
                Else
                    .WriteLine("Wet Dry Logging: Disabled")
                End If
                If cDeploynote.FastInhibit Then
                    .WriteLine("Dive data logging: Enabled")
                Else
                    .WriteLine("Dive data logging: Disabled")
                End If

                ' Colons would break the loader's split at ":", so they are stored as underscores
                ' and swapped back on load.
                Dim RelStr As String = Replace(ReleaseDateAndTime.ToString, ":", "_", 1, -1)
                .WriteLine("PDST Release time: " & RelStr)

                ' Each block writes 31 lines, matching the loader's stride of 31 rows from row 10.
                For i = 0 To UBound(DataBlocks)

                    .WriteLine("Version: " & CStr(DataBlocks(i).Version))
                    .WriteLine("Start Date: " & CStr(DataBlocks(i).StartDate))
                    .WriteLine("Stop Date: " & CStr(DataBlocks(i).StopDate))
                    .WriteLine("Block Period: " & CStr(DataBlocks(i).BlockPeriod))
                    .WriteLine("Line Start: " & CStr(DataBlocks(i).LineStart))
                    .WriteLine("Line Step:" & CStr(DataBlocks(i).LineStep))
                    .WriteLine("Start Day of Century: " & CStr(DataBlocks(i).StartDOC))
                    .WriteLine("Stop Day of Century: " & CStr(DataBlocks(i).StopDOC))
                    .WriteLine("Start Time: " & CStr(DataBlocks(i).StartTime))
                    .WriteLine("Stop Time: " & CStr(DataBlocks(i).StopTime))
                    .WriteLine("Rate: " & CStr(DataBlocks(i).Rate))
                    .WriteLine("Fast Rate :" & CStr(DataBlocks(i).Frate))
                    .WriteLine("Pointer: " & CStr(DataBlocks(i).Pointer))
                    .WriteLine("Colour: " & CStr(DataBlocks(i).Colour))
                    .WriteLine("Samples: " & CStr(DataBlocks(i).Samples))
                    .WriteLine("Packets: " & CStr(DataBlocks(i).packets))
                    .WriteLine("Size: " & CStr(DataBlocks(i).Size))
                    .WriteLine("Fast Size: " & CStr(DataBlocks(i).FastSize))
                    .WriteLine("Sensors: " & CStr(DataBlocks(i).Sensors))
                    .WriteLine("Pa inc: " & CStr(DataBlocks(i).PaInc))
                    For x As Integer = 0 To 7
                        .WriteLine("Resolution: " & CStr(DataBlocks(i).Resolution(x)))
                    Next
                    .WriteLine("Flags: " & CStr(DataBlocks(i).Flags))
                    .WriteLine("Repeat Rate: " & CStr(DataBlocks(i).RptRate))
                    .WriteLine("Repeat Count: " & CStr(DataBlocks(i).RptCount))

                Next
                ' This must stay the last line. The loader reads it at index LineCount - 1.
                .WriteLine("G Corrected: " & CStr(cDeploynote.AccelCorrection))


                .Close()
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Builds a tag description without hardware. All three entries from the modal dialog are
    ''' required; otherwise the option falls back to deploying a real tag.
    ''' </summary>
    Private Sub RadDummyDeployTag_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadDummyDeployTag.CheckedChanged
        If RadDummyDeployTag.Checked Then
            Dim NoTag As New FrmNoTagdeployment
            NoTag.ShowDialog()
            If NoTag.TagSetup(0) = Nothing Or NoTag.TagSetup(1) = Nothing Or NoTag.TagSetup(2) = Nothing Then
                RadDeployTag.Checked = True
                Exit Sub
            End If
            ' The tag type picks the life note and ID block to create. Only G5 types use the
            ' memory entry; a G5 memory value other than 2MB, 8MB or 24MB creates no ID block
            ' here.
            Select Case NoTag.TagSetup(0) 'Create a custom ID block data.
                Case "G5 Std", "G5 L/L"
                    cLifeNote.CreateLifeNote("G5")
                    Select Case NoTag.TagSetup(1)
                        Case "2MB"
                            cIDBlock.CreateIDBlock("G5-2MB")
                        Case "8MB"
                            cIDBlock.CreateIDBlock("G5-8MB")
                        Case "24MB"
                            cIDBlock.CreateIDBlock("G5-24MB")
                    End Select
                Case "G6A+"
                    cLifeNote.CreateLifeNote("G6A+")
                    cIDBlock.CreateIDBlock("G6A+-56MB")
                Case "pDST"
                    cLifeNote.CreateLifeNote("pDST")
                    cIDBlock.CreateIDBlock("PDST-64MB")
                Case "G7"
                    cLifeNote.CreateLifeNote("G7")
                    cIDBlock.CreateIDBlock("G7-128MB")
                Case "G7 pDST"
                    cLifeNote.CreateLifeNote("G7 pDST")
                    cIDBlock.CreateIDBlock("G7 PDST 56MB")
                Case "G7+Gyro"
                    cLifeNote.CreateLifeNote("G7+Gyro")
                    cIDBlock.CreateIDBlock("G7+Gyro")
            End Select
            ' Only "1" selects fast logging; any other value means standard mode.
            Select Case NoTag.TagSetup(2) 'logging mode.
                Case "1"
                    cLifeNote.TagMode = eTagMode.Fast_Logging
                Case Else
                    cLifeNote.TagMode = eTagMode.Standard
            End Select

        End If
        ' Runs whether the option was checked or unchecked, so the picture follows the current ID
        ' block.
        ShowImage()
    End Sub

    ''' <summary>
    ''' Shows the picture for cIDBlock.TagType after hiding all four. G7 pDST shares the pDST
    ''' picture; any other type leaves all four hidden.
    ''' </summary>
    Public Sub ShowImage()
        PicBoxG5.Visible = False
        PicBoxG6.Visible = False
        PicBoxPDST.Visible = False
        PicBoxG7.Visible = False
        If cIDBlock.TagType = eTagType.G5_LL Or cIDBlock.TagType = eTagType.G5_Std Then
            PicBoxG5.Visible = True
        ElseIf cIDBlock.TagType = eTagType.G6Aplus Then
            PicBoxG6.Visible = True
        ElseIf cIDBlock.TagType = eTagType.pDST Then
            PicBoxPDST.Visible = True
        ElseIf cIDBlock.TagType = eTagType.G7 Then
            PicBoxG7.Visible = True
        ElseIf cIDBlock.TagType = eTagType.G7_pDST Then
            PicBoxPDST.Visible = True
        End If
    End Sub
End Class
