<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSummary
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
        Me.lvwSummary = New System.Windows.Forms.ListView
        Me.colItem = New System.Windows.Forms.ColumnHeader
        Me.colValue = New System.Windows.Forms.ColumnHeader
        Me.BlocksTabControl = New System.Windows.Forms.TabControl
        Me.SuspendLayout()
        '
        'lvwSummary
        '
        Me.lvwSummary.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colItem, Me.colValue})
        Me.lvwSummary.FullRowSelect = True
        Me.lvwSummary.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwSummary.Location = New System.Drawing.Point(5, 5)
        Me.lvwSummary.Name = "lvwSummary"
        Me.lvwSummary.Size = New System.Drawing.Size(720, 150)
        Me.lvwSummary.TabIndex = 0
        Me.lvwSummary.UseCompatibleStateImageBehavior = False
        Me.lvwSummary.View = System.Windows.Forms.View.Details
        '
        'colItem
        '
        Me.colItem.Text = "Item"
        Me.colItem.Width = 200
        '
        'colValue
        '
        Me.colValue.Text = "Value"
        Me.colValue.Width = 500
        '
        'BlocksTabControl
        '
        Me.BlocksTabControl.Location = New System.Drawing.Point(5, 160)
        Me.BlocksTabControl.Name = "BlocksTabControl"
        Me.BlocksTabControl.SelectedIndex = 0
        Me.BlocksTabControl.Size = New System.Drawing.Size(720, 312)
        Me.BlocksTabControl.TabIndex = 1
        '
        'frmSummary
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(730, 477)
        Me.Controls.Add(Me.BlocksTabControl)
        Me.Controls.Add(Me.lvwSummary)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmSummary"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Tag Summary"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvwSummary As System.Windows.Forms.ListView
    Friend WithEvents colItem As System.Windows.Forms.ColumnHeader
    Friend WithEvents colValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents BlocksTabControl As System.Windows.Forms.TabControl
End Class
