' A download progress window opens as a child of frmMDIMain, showing a logo picked by
' ConnectTag_Type, a prompt label and a progress bar added in code. Callers call SetProgressLimit
' to size the bar, then drive it with UpdateProgress and change the text with Prompt. Building the
' form calls Form_Disable(False) and closing it calls Form_Disable(True).
#Region " Imports "

Imports G5_Host.mdOperatingSystem
Imports Microsoft.Win32
Imports System.Windows.Forms
Imports Tools.Misc

#End Region

Public Class FrmWorkingForm

#Region " Declarations "

    ' MyProgressBar
    Dim pbar As New MyProgressBar

    Private count As Integer

#End Region

#Region " New "

    Sub New()
        MdiParent = frmMDIMain
        InitializeComponent()

        Me.Tag = "WORKING_FORM"

        Me.Text = "Downloading"

        'size and place icon

        PicBoxG6.BringToFront()
        PicBoxG6.Visible = True
        PicBoxG6.Left = 10
        PicBoxG6.Top = 10
        ' All three logos share one spot, so whichever is made visible below appears in the same
        ' place.
        PicBoxG5.Location = PicBoxG6.Location
        PicBoxPDST.Location = PicBoxG6.Location

        'add progress bar
        Me.Panel1.Controls.Add(pbar)


        pbar.Left = PicBoxG6.Right
        ' The bar fills the gap from the logo's right edge to PictureBox2's left edge.
        pbar.Width = PictureBox2.Left - pbar.Left
        pbar.Height = 20
        pbar.Top = 50
        pbar.ForeColor = Color.LightSkyBlue
        pbar.BackColor = Color.Beige
        pbar.Style = ProgressBarStyle.Continuous

        Me.Panel1.Visible = True

        Me.Panel1.Height = 170
        Me.Panel1.BackColor = Color.White

        Me.Panel1.SendToBack()
        ' The form is 30 pixels taller than the panel, so 200 with the 170 set above.
        Me.Height = Panel1.Height + 30

        Form_Disable(False)

        ' Any other type matches no case and keeps the visibility set above.
        Select Case ConnectTag_Type
            Case "G5"
                PicBoxG6.Visible = False
                PicBoxG5.Visible = True
                PicBoxPDST.Visible = False
            Case "G6"
                PicBoxG6.Visible = True
                PicBoxG5.Visible = False
                PicBoxPDST.Visible = False
            Case "PDST"
                PicBoxG6.Visible = False
                PicBoxG5.Visible = False
                PicBoxPDST.Visible = True
        End Select
    End Sub

#End Region

#Region " Class Functions & Methods "

    Private Sub SizeForm()
        ' The form sits a third of the spare height down: with a 900-high parent and a 200-high
        ' form, Top is 233.
        Top = (frmMDIMain.Height - Height) / 3
        If My.Settings.MenuBar Then
            Left = (frmMDIMain.ClientSize.Width - Width) / 2

        Else
            Left = CInt((frmMDIMain.ClientRectangle.Width - Width) / 2) - frmMDIMain.pnlMenuBar.Width
        End If

    End Sub

#End Region

#Region " FrmWorkingForm Event Handlers "

    Private Sub FrmWorkingForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Form_Disable(True)
    End Sub

    Private Sub FrmWorkingForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        SizeForm()
    End Sub

#End Region

    Private Sub btn_DownloadCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Public Sub Prompt(ByVal prompt As String)
        Me.lblPrompt.Text = prompt
        ' Refresh repaints at once, so the new text shows even while the caller keeps the UI
        ' thread busy.
        Refresh()
    End Sub

    ''' <summary>
    ''' With Maximum 10, p = 15 sets 10, p = 4 sets 4, and p = -1 moves 4 to 5.
    ''' </summary>
    Public Sub UpdateProgress(ByVal p As Integer)
        ' Fix for using 0 as initializer. (it now uses -1) 
        ' This prevents the first iteration from increasing count.
        If p < 0 Then
            ' A negative p steps the bar by one; at Maximum it stays there.
            If pbar.Value < pbar.Maximum Then pbar.Value += 1
            Return
        End If

        If p > pbar.Maximum Then
            pbar.Value = pbar.Maximum
            Return
        End If

        pbar.Value = p
    End Sub

    Public Sub SetProgressLimit(ByVal l As Integer)
        ' Value is zeroed first so each new run starts from an empty bar.
        pbar.Value = 0
        pbar.Maximum = l
    End Sub

    Private Sub btn_DownloadCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_DownloadCancel.Click
        MessageBox.Show("Cancel deployment", "Cancel", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
    End Sub

End Class
