''' <summary>
''' Collects a tag type, memory size and fast-log setting for a regime with no tag attached. Picking
''' a tag type refills the memory list and may lock fast log on. Apply copies the three choices into
''' TagSetup, sets cComms.NoTag_Setup and closes the form, so any caller reads TagSetup after the
''' form has closed.
''' </summary>
Public Class FrmNoTagdeployment
    ''' <summary>
    ''' Indices 0 to 2 hold the tag type text, the memory text and the fast-log check state as a
    ''' string. Only Apply writes them, and Cancel leaves them as they were.
    ''' </summary>
    Public TagSetup(2) As String

    Private Sub btncancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btncancel.Click
        Me.Close()
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        TagTypeComboBox.Text = "Select Tag Type"
        TagTypeComboBox.Items.Add("G5 Std")
        TagTypeComboBox.Items.Add("G5 L/L")
        TagTypeComboBox.Items.Add("G6A+")
        TagTypeComboBox.Items.Add("pDST")
        TagTypeComboBox.Items.Add("G7")
        TagTypeComboBox.Items.Add("G7 pDST")

        MemoryComboBox.Text = "Memory Size"
        MemoryComboBox.Enabled = False

    End Sub


    '------------------------------------------------------------------------------
    '   Name:   TagTypeComboBox_SelectedIndexChanged
    '******************************************************************************

    Private Sub TagTypeComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TagTypeComboBox.SelectedIndexChanged
        ' Clearing and resetting first keeps no sizes or locked fast-log state from the tag type
        ' chosen before.
        MemoryComboBox.Items.Clear()
        MemoryComboBox.Text = "Memory Size"
        chkboxFastlog.Checked = False
        chkboxFastlog.Enabled = True
        MemoryComboBox.Enabled = True

        Select Case TagTypeComboBox.SelectedIndex

            Case 0
                MemoryComboBox.Items.Add("2MB")
            Case 1
                MemoryComboBox.Items.Add("8MB")
                MemoryComboBox.Items.Add("24MB")
            Case 2
                MemoryComboBox.Items.Add("56MB")
                ' From index 2 upward, each listed type forces fast log on and stops the user from
                ' unchecking it.
                chkboxFastlog.Checked = True
                chkboxFastlog.Enabled = False
            Case 3
                MemoryComboBox.Items.Add("64MB")
                chkboxFastlog.Checked = True
                chkboxFastlog.Enabled = False
            Case 4
                MemoryComboBox.Items.Add("128MB")
                chkboxFastlog.Checked = True
                chkboxFastlog.Enabled = False
            Case 5
                MemoryComboBox.Items.Add("56MB")
                chkboxFastlog.Checked = True
                chkboxFastlog.Enabled = False
            Case 6
                MemoryComboBox.Items.Add("64MB")
                chkboxFastlog.Checked = True
                chkboxFastlog.Enabled = False
            Case Else
                '"Select Tag Type"
                MemoryComboBox.Enabled = False

        End Select
        ' Selecting the first size gives a default, so single-size types need no further choice
        ' before Apply.
        MemoryComboBox.SelectedIndex = 0

    End Sub


    '------------------------------------------------------------------------------
    '   Name:   btnApply_Click
    '******************************************************************************

    Private Sub btnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApply.Click

        ' If either list has no selection, Apply does nothing and the form stays open.
        If Not (TagTypeComboBox.SelectedIndex = -1 Or MemoryComboBox.SelectedIndex = -1) Then
            TagSetup(0) = TagTypeComboBox.Items(TagTypeComboBox.SelectedIndex).ToString
            TagSetup(1) = MemoryComboBox.Items(MemoryComboBox.SelectedIndex).ToString
            ' CStr of the enum gives its number, so Checked is stored as "1" and Unchecked as "0".
            TagSetup(2) = CStr(chkboxFastlog.CheckState)
            cComms.NoTag_Setup = True
            Me.Close()
        End If

    End Sub

    Private Sub FrmNoTagdeployment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' 290 is the width for the designer's font (6 x 13), scaled as the controls were.
        Me.Width = 290 * CurrentAutoScaleDimensions.Width / 6
        Me.Height = 400
        ' Places the form against the right edge of the wizard window.
        Me.Left = frmWizard.Left + frmWizard.Width
        Me.Top = 300
        Me.Text = "Create a regime without a tag"
    End Sub
End Class
