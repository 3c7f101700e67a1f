''' <summary>
''' Summary of the connected tag and its deployment: ID, type, firmware, clock, logging mode,
''' deployment blocks (one UDeploySummary tab each) and the pop-off release date. It fills itself
''' from the shared objects each time it loads, so Close followed by Show shows fresh data.
''' </summary>
Public Class frmSummary

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        MdiParent = frmMDIMain
        Me.Left = 0
        Me.Top = 0
    End Sub

    Private Sub frmSummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FillSummary()
    End Sub

    ''' <summary>
    ''' Fills and shows the summary at the top left of the main window.
    ''' </summary>
    Public Sub ShowSummary()
        If Me.Visible Then FillSummary() Else Show()
        Me.Left = 0
        Me.Top = 0
    End Sub

    ''' <summary>
    ''' Fills the summary again, after a deployment; with no tag connected only the deployment
    ''' part is shown.
    ''' </summary>
    Public Sub UpdateSummary()
        FillSummary()
    End Sub

    Private Sub AddLine(ByVal Item As String, ByVal Value As String)
        lvwSummary.Items.Add(New ListViewItem(New String() {Item, Value}))
    End Sub

    Private Sub FillSummary()
        lvwSummary.Items.Clear()
        BlocksTabControl.TabPages.Clear()
        If cComms.TagConnected Then
            AddLine("Tag ID", cLifeNote.TagID)
            AddLine("Tag type", cIDBlock.TagType.ToString)
            AddLine("Firmware version", Format(cIDBlock.FirmwareVersionNo, "0.00"))
            AddLine("Tag clock", cRam.TagDateTime.ToString)
            AddLine("Logging mode", cLifeNote.GetTagMode)
            If cIDBlock.IntegratedPopoff Then AddLine("Pop-off release date", cReleaseTimer.ConnectedReleaseDate.ToString)
        Else
            AddLine("Tag", "No tag connected")
        End If

        If cDeploynote.VirginTag Or cDeploynote.GetNoOfBlocks = 0 Then
            AddLine("Deployment", "Virgin tag, no deployment")
            Exit Sub
        End If
        AddLine("Deployment start", cDeploynote.DeploymentStart.ToString)
        AddLine("Deployment end", cDeploynote.DeploymentEnd.ToString)
        AddLine("Deployment blocks", CStr(cDeploynote.GetNoOfBlocks))
        For BlockNo As Integer = 0 To cDeploynote.GetNoOfBlocks - 1
            LoadBlock(BlockNo, cDeploynote.DeploymentBlockData(BlockNo))
        Next
    End Sub

    ''' <summary>
    ''' Adds a tab for one deployment block and fills it the way frmdeploy.LoadValues does.
    ''' </summary>
    Private Sub LoadBlock(ByVal BlockNo As Integer, ByVal Block As clsDeployNote.DeploymentBlock)
        Dim DeployTab As New UDeploySummary
        BlocksTabControl.TabPages.Add("Block " & BlockNo + 1)
        BlocksTabControl.TabPages(BlockNo).Controls.Add(DeployTab)

        DeployTab.lblStartDate.Text = Block.StartDate.ToShortDateString
        DeployTab.lblStartTime.Text = Format(Block.StartDate, "HH:mm:ss")
        DeployTab.lblStopDate.Text = Block.StopDate.ToShortDateString
        DeployTab.lblStopTime.Text = Format(Block.StopDate, "HH:mm:ss")
        DeployTab.lblLoggingRate.Text = CStr(Block.Rate) & " seconds"
        If Block.FastRate <> 0 Then
            DeployTab.lblfastRate.Text = Format(Block.FastRate / 32768, "0.00") & " of a second"
            DeployTab.lblfastRateType.Text = IIf(Block.Flags And CByte(16), "Un-conditional", "Dive Log")
        Else
            DeployTab.lblfastRate.Text = "Fast Logging Disabled"
        End If
        DeployTab.lblfastRateType.Visible = Block.FastRate <> 0
        DeployTab.Label9.Visible = Block.FastRate <> 0
        DeployTab.lblRepeatCount.Text = Block.RepeatCount
        DeployTab.lblRepeatRate.Text = Block.RepeatRate
        DeployTab.GroupBoxSensors.Text = "Sensors (" & IIf(Block.Resolution = 0, "Special", Block.Resolution & " bits") & ")"

        For SensorCnt As Integer = 0 To cIDBlock.NoOfSensors - 1
            DeployTab.SetSensor(SensorCnt + 1, SensorCnt, CBool(Block.Sensors And CByte(2 ^ SensorCnt)))
        Next
    End Sub
End Class
