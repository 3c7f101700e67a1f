<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowCsv
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rtbFileWindow = New System.Windows.Forms.RichTextBox
        Me.SuspendLayout()
        '
        'rtbFileWindow
        '
        Me.rtbFileWindow.Location = New System.Drawing.Point(31, 12)
        Me.rtbFileWindow.Name = "rtbFileWindow"
        Me.rtbFileWindow.Size = New System.Drawing.Size(100, 96)
        Me.rtbFileWindow.TabIndex = 0
        Me.rtbFileWindow.Text = ""
        '
        'frmShowCsv
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(384, 321)
        Me.Controls.Add(Me.rtbFileWindow)
        Me.Name = "frmShowCsv"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents rtbFileWindow As System.Windows.Forms.RichTextBox
End Class
