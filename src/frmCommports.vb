' Lets the user choose the serial port the host connects on. The constructor lists only ports that
' cComms.Check_Port accepts and preselects the port saved in My.Settings.CommPort. The close
' button saves the chosen port and initialises comms, or, with no choice, disables the main form's
' connect controls.
Option Strict On
Option Explicit On
Option Compare Binary
Imports System
Public Class frmCommports
    Dim Ports As String

    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        ' With nothing selected, including when the list is empty, commPort is cleared so the
        ' block below disables connecting.
        If ComportsCombo.SelectedIndex >= 0 Then
            commPort = ComportsCombo.Items.Item(ComportsCombo.SelectedIndex).ToString
            My.Settings.CommPort = commPort
            cComms.Initialise_Comms()
            cComms.CommStatusMSG(True)
        Else
            commPort = ""
        End If
        If commPort = "" Then
            frmMDIMain.Btn_Connect.Enabled = False
            frmMDIMain.ToolStripButton1.Enabled = False
            frmMDIMain.Panel_Connect.Enabled = False
            frmMDIMain.lblConnect.Enabled = False
            frmMDIMain.MDICommPortStatus.Text = "Comm Port Status: No Comm port set"
        End If
        ' The result is Cancel whether or not a port was chosen, so callers can't tell the outcome
        ' from DialogResult.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub New()
        ' Sub form which allows a user selection of the desired COM port on which to
        ' connect the host software to the device

        ' This call is required by the Windows Form Designer.
        MyBase.New()
        InitializeComponent()

        ComportsCombo.Text = "Please select a Comm Port"

        Me.Text = "Comm Port Selection"

        ' add an identifying information to the form
        Me.Tag = "Comports"

        ' The saved port is shown even if it is not listed; the loop below selects it only if it
        ' matches an entry.
        commPort = My.Settings.CommPort
        lblCurrentCommPort1.Text = commPort

        For Each Ports As String In My.Computer.Ports.SerialPortNames
            If cComms.Check_Port(Ports) Then
                ComportsCombo.Items.Add(Ports)
            End If
        Next

        If ComportsCombo.Items.Count = 0 Then
            MsgBox("No Serial ports are avaialable")
        End If

        For j As Integer = 0 To ComportsCombo.Items.Count - 1

            If ComportsCombo.Items.Item(j).ToString = commPort Then
                ComportsCombo.SelectedIndex = j
            End If

        Next
        Me.Height = 210
        Me.Width = 230
        btn_close.Top = 114
        btn_close.Left = 75
    End Sub

    Private Sub frmCommports_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


    End Sub

End Class
