<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmViewSensors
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
        Me.lvwSensors = New System.Windows.Forms.ListView
        Me.colSensor = New System.Windows.Forms.ColumnHeader
        Me.colValue = New System.Windows.Forms.ColumnHeader
        Me.colDimension = New System.Windows.Forms.ColumnHeader
        Me.SuspendLayout()
        '
        'lvwSensors
        '
        Me.lvwSensors.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colSensor, Me.colValue, Me.colDimension})
        Me.lvwSensors.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lvwSensors.FullRowSelect = True
        Me.lvwSensors.Name = "lvwSensors"
        Me.lvwSensors.TabIndex = 0
        Me.lvwSensors.UseCompatibleStateImageBehavior = False
        Me.lvwSensors.View = System.Windows.Forms.View.Details
        '
        'colSensor
        '
        Me.colSensor.Text = "Sensor"
        Me.colSensor.Width = 160
        '
        'colValue
        '
        Me.colValue.Text = "Value"
        Me.colValue.Width = 90
        '
        'colDimension
        '
        Me.colDimension.Text = "Unit"
        Me.colDimension.Width = 60
        '
        'frmViewSensors
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 200)
        Me.Controls.Add(Me.lvwSensors)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmViewSensors"
        Me.Text = "View Sensors"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lvwSensors As System.Windows.Forms.ListView
    Friend WithEvents colSensor As System.Windows.Forms.ColumnHeader
    Friend WithEvents colValue As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDimension As System.Windows.Forms.ColumnHeader
End Class
