''' <summary>
''' A user control that summarises a tag's deployment settings. The parameterless constructor
''' collects eight sensor labels and eight picture boxes into two parallel lists and sets every
''' picture to the cross image. SetSensor then shows or hides one slot, filling in the sensor name
''' and switching the picture to a tick when the sensor is active. On Load, SortMissionParms fills
''' the dive-data, termination-depth, accelerometer, gyro and wet/dry labels and tooltips from
''' cLifeNote, cDeploynote, cIDBlock and the flags InhibitDivedata, Default_Termination_Percentage
''' and LogWetDry. It also writes cDeploynote.DiveTerminationDepth when the default percentage
''' applies.
''' </summary>
Public Class UDeploySummary
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SensorLblPtr.Add(lblSen1)
        ' The list order must follow the lblSenN numbering, because SetSensor reaches each label by
        ' its index.
        SensorLblPtr.Add(lblSen2)
        SensorLblPtr.Add(lblSen3)
        SensorLblPtr.Add(lblSen4)
        SensorLblPtr.Add(lblSen5)
        SensorLblPtr.Add(lblSen6)
        SensorLblPtr.Add(lblSen7)
        SensorLblPtr.Add(lblSen8)
        SensorPicPtr.Add(PicActiveSen1)
        SensorPicPtr.Add(PicActiveSen2)
        SensorPicPtr.Add(PicActiveSen3)
        SensorPicPtr.Add(PicActiveSen4)
        SensorPicPtr.Add(PicActiveSen5)
        SensorPicPtr.Add(PicActiveSen6)
        SensorPicPtr.Add(PicActiveSen7)
        SensorPicPtr.Add(PicActiveSen8)
        ' this whole block resets the sensors dispaly. this holds the "X" (inactive state of the lifenote)
        For i As Integer = 0 To SensorPicPtr.Count - 1
            ' The cross is the starting image for every slot. Only SetSensor replaces it with the
            ' tick, so a slot that is never marked active keeps the cross.
            SensorPicPtr(i).Image = My.Resources.ApplicationResources.cross
        Next
    End Sub

    ''' <summary>
    ''' This overload leaves both lists empty, so SetSensor has no labels or pictures to index on an
    ''' instance built this way.
    ''' </summary>
    Public Sub New(ByVal x As Int16)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    'This funciton "Sets's the b/w tick or X images which indicates whether a sensor is active or not.
    Public Function SetSensor(ByVal LblIndex As Integer, ByVal SenIndex As Integer, ByVal SenActive As Boolean) As Boolean
        ' A disabled sensor only has its label and picture hidden; their text and image stay as
        ' they were. LblIndex must be 1 to 8, because any other value makes the list index throw
        ' ArgumentOutOfRangeException.
        If cLifeNote.SensorEnabled(SenIndex) Then
            If SenActive Then
                ' There is no branch that sets the cross when SenActive is False. The picture
                ' keeps whatever it already shows, which is the constructor's cross or a tick from
                ' an earlier call.
                SensorPicPtr(LblIndex - 1).Image = My.Resources.ApplicationResources.tick
            End If

            ' LblIndex is 1-based, so slot 1 maps to lblSen1 and PicActiveSen1.
            SensorLblPtr(LblIndex - 1).Text = cLifeNote.SensorName(SenIndex)
            SensorLblPtr(LblIndex - 1).Visible = True
            SensorPicPtr(LblIndex - 1).Visible = True
        Else
            SensorLblPtr(LblIndex - 1).Visible = False
            SensorPicPtr(LblIndex - 1).Visible = False
        End If
    End Function
    ''' <summary>
    ''' These two lists are filled only by the parameterless constructor, in lblSenN and
    ''' PicActiveSenN order, so index 0 is sensor slot 1.
    ''' </summary>
    Dim SensorLblPtr As New List(Of Label)
    Dim SensorPicPtr As New List(Of PictureBox)
    ''' <summary>
    ''' The summary is built once, when the control loads, from the values current at that moment.
    ''' </summary>
    Private Sub UDeploySummary_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SortMissionParms()
    End Sub

    Private Sub SortMissionParms()


        ' Only Fast_Logging tags report a dive-data logging state; every other mode gets the N/A
        ' text.
        If cLifeNote.TagMode() = eTagMode.Fast_Logging Then
            If InhibitDivedata Then
                lblDivedataLogging.Text = "Dive data logging is inhibited" & vbNewLine
                lblDivedataLogging.Font = New Font("Arial", 9, FontStyle.Bold)
                lblDivedataLogging.ForeColor = Color.Red
                ToolTip_lblDivedataLogging.SetToolTip(lblDivedataLogging, "WARNING! - No dive data will not be logged during this deployment.")
            Else
                lblDivedataLogging.Text = "Dive data logging is active" & vbNewLine
                lblDivedataLogging.Font = New Font("Arial", 9, FontStyle.Bold)
                lblDivedataLogging.ForeColor = Color.Black
                ToolTip_lblDivedataLogging.SetToolTip(lblDivedataLogging, "Dive data will be logged during this deployment.")
            End If
        Else
            lblDivedataLogging.Text = "Dive logging - N/A"
            ToolTip_lblDivedataLogging.SetToolTip(lblDivedataLogging, "This tag is not capable of logging dive data.")
        End If
        '
        ' ********************************************************************************************************************************
        '
        If cLifeNote.TagMode() = eTagMode.Fast_Logging Then
            If Default_Termination_Percentage Then
                DiveTerminationPercentage = DEFAULTTERMINATIONPERCENTAGE
                ' DiveTerminationPercentage is held at twice the shown percent, which is why it is
                ' divided by 200 here and by 2 in the label. With a value of 20 and a
                ' PressureRange of 100, the depth is 20/200 × 100 × 10 = 100, and the label reads
                ' "100m (10%)".
                cDeploynote.DiveTerminationDepth = (DiveTerminationPercentage / 200) * cLifeNote.PressureRange * 10
                lblDiveTerminationDetail.ForeColor = Color.Black
                lblDiveTerminationDetail.Font = New Font("Arial", 9, FontStyle.Regular)
                ToolTip_lblDiveTerminationDetail.SetToolTip(lblDiveTerminationDetail, "Dive termination depth is set to the default value.")
            Else
                ' With a non-default percentage, the depth is not recomputed. The label below
                ' shows whatever DiveTerminationDepth already holds, only highlighted in red.
                lblDiveTerminationDetail.ForeColor = Color.Red
                lblDiveTerminationDetail.Font = New Font("Arial", 9, FontStyle.Bold)
                ToolTip_lblDiveTerminationDetail.SetToolTip(lblDiveTerminationDetail, "WARNING! - Dive termination depth has been changed from the default value.")
            End If

            lblDiveTerminationDetail.Text = cDeploynote.DiveTerminationDepth & "m (" & (DiveTerminationPercentage / 2) & "%)"
        Else
            lblDiveTerminationDetail.Text = "N/A"
            ToolTip_lblDiveTerminationDetail.SetToolTip(lblDiveTerminationDetail, "This tag is not capable of logging dive data.")
        End If
        '
        ' ********************************************************************************************************************************
        '
        With lblGrange
            Select Case cLifeNote.AccelType
                Case eAccelType.NotEnabled
                    .Text = "N/A" & vbNewLine & vbNewLine
                    ToolTip_lblGrange.SetToolTip(lblGrange, "This tag is not capable of logging acceleration data.")
                Case eAccelType.OneBytePerAxisMode
                    .Text = "±2g" & vbNewLine & vbNewLine
                    ToolTip_lblGrange.SetToolTip(lblGrange, "This tags accelerometer is only capable of ±2g and 8 bit resolution.")
                Case eAccelType.TwoBytesPerAxisMode
                    ' GRange is divided by 16 to pick a power of two. GRange 0 gives ±2g, 16 gives
                    ' ±4g, 32 gives ±8g and 48 gives ±16g.
                    .Text = ("±" & (2.0 * (2 ^ (cDeploynote.GRange / 16)))) & "g" & vbNewLine & vbNewLine
                    ToolTip_lblGrange.SetToolTip(lblGrange, "This tags accelerometer is capable of ±2g, ±4g, ±8g, & ±16g at a maximum of 12 bit resolution.")
            End Select
        End With
        '
        With lblGyroRange
            ' Firmware older than GYRO_VERSION shows N/A, and it gets no tooltip.
            If cIDBlock.FirmwareVersionNo >= GYRO_VERSION Then
                ' GyroRange steps by 4 per doubling. 0 gives 250°/s, 4 gives 500, 8 gives 1000 and
                ' 12 gives 2000.
                .Text = (250 * (2 ^ (cDeploynote.GyroRange / 4))) & "°/s" & vbNewLine & vbNewLine
            Else
                .Text = "N/A" & vbNewLine & vbNewLine
            End If

        End With
        '
        ' ********************************************************************************************************************************
        '
        lblWetDryLogging.Text = "N/A"
        ToolTip_lblWetDryLogging.SetToolTip(lblWetDryLogging, "This tag is not capable of logging wet and dry times.")
        '
        ' ********************************************************************************************************************************
        '
        If cIDBlock.FirmwareVersionNo >= WETDRY_VERSION Then           ' Only show wet / dry if we can - could be edited to see if the logging rate = tag is in SM_SUB_TAGMODE_FAST_LOGGING_MODE
            If cLifeNote.TagMode = eTagMode.Fast_Logging Then
                ' The two texts are worded to follow a caption on another label, so they read as
                ' "are active" or "are inhibited".
                If LogWetDry Then               ' Only logs if the tag is capable
                    lblWetDryLogging.Text = "are active" & vbNewLine
                    ToolTip_lblWetDryLogging.SetToolTip(lblWetDryLogging, "Wet and dry times will be logged during this deployment.")
                Else
                    lblWetDryLogging.Text = "are inhibited" & vbNewLine
                    ToolTip_lblWetDryLogging.SetToolTip(lblWetDryLogging, "Wet and dry times will not be logged during this deployment.")
                End If
            End If
        End If
    End Sub


End Class
