''' <summary>
''' Shows a file in a rich text box that fills the form inside a three-pixel margin, with the file
''' path as the form's title.
''' </summary>
Public Class frmShowCsv
    Private Const BORDER_SIZE As UShort = 3

    Private Sub frmShowCsv_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Layout is skipped when either client dimension is under both margins, e.g. height 5 < 6,
        ' so the box never gets a negative size.
        If Me.ClientSize.Height < (2 * BORDER_SIZE) Then
        Else
            If Me.ClientSize.Width < (2 * BORDER_SIZE) Then
            Else
                rtbFileWindow.Height = Me.ClientSize.Height - (2 * BORDER_SIZE)
                rtbFileWindow.Width = Me.ClientSize.Width - (2 * BORDER_SIZE)
                rtbFileWindow.Left = BORDER_SIZE
                rtbFileWindow.Top = BORDER_SIZE
            End If
        End If

    End Sub

    Public Function ShowFile(ByVal fn As String, ByVal ft As System.Windows.Forms.RichTextBoxStreamType) As Boolean
        Me.Text = fn


        rtbFileWindow.LoadFile(fn, ft)

        ' FN_PASS is False; an exception from LoadFile reaches the caller instead.
        Return FN_PASS

    End Function

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
End Class
