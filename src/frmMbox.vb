''' <summary>
''' Yes/No confirmation box. Mbox_Reply is "YES" or "NO"; closing the box any other way answers
''' "NO". The check box sets MBox_Check, after which callers no longer show the box, and the
''' reply of a box that is never shown stays "YES".
''' </summary>
Public Class frmMbox
    Public Mbox_Reply As String = "YES"

    Public Sub New(ByVal Prompt As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        lblPrompt.Text = Prompt
    End Sub

    Private Sub btnYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnYes.Click
        MBox_Check = chkDontAsk.Checked
    End Sub

    Private Sub frmMbox_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.DialogResult <> DialogResult.Yes Then Mbox_Reply = "NO"
    End Sub
End Class
