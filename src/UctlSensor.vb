''' <summary>
''' Lets a sensor be switched on or off and given an 8, 10 or 12 bit resolution. The check box
''' drives the on/off state, and its handler enables or disables the resolution buttons. Resolution
''' is read from whichever option button is checked.
''' </summary>
Public Class UctlSensor


    ''' <summary>
    ''' Runs on user clicks and also when SensorState is assigned.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = False Then
            OptResolution12bit.Enabled = False
            OptResolution10bit.Enabled = False
            OptResolution8bit.Enabled = False
            pSensorState = False
        Else
            OptResolution12bit.Enabled = True
            OptResolution10bit.Enabled = True
            OptResolution8bit.Enabled = True
            pSensorState = True
        End If
    End Sub

    Dim Test As Integer
    Public ReadOnly Property GetTest() As Integer
        Get

            ' Reads the check box directly, giving 1 when checked and 0 otherwise.
            If CheckBox1.Checked = True Then
                Test = 1
            Else
                Test = 0
            End If

            Return Test
        End Get
    End Property

    Dim pSensorState As Boolean
    Public Property SensorState() As Boolean
        Get
            Return pSensorState
        End Get

        Set(ByVal NewS As Boolean)
            pSensorState = NewS
            ' The check box follows, and its handler sets the resolution buttons to match.
            CheckBox1.Checked = NewS
        End Set
    End Property


    Dim pResolution As Integer
    Public Property Resolution() As Integer
        Get
            ' If no option is checked, the getter falls through and returns 12.
            If OptResolution8bit.Checked Then
                Return 8
            ElseIf OptResolution10bit.Checked Then
                Return 10
            Else
                Return 12
            End If

        End Get
        Set(v As Integer)
            ' Any value other than 12, 10 or 8 leaves the current selection unchanged, so setting
            ' 16 keeps the checked option.
            Select Case v
                Case 12
                    OptResolution12bit.Checked = True
                Case 10
                    OptResolution10bit.Checked = True
                Case 8
                    OptResolution8bit.Checked = True
            End Select
        End Set
    End Property
End Class
