<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ULTCalibration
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.cmbVolUnits = New System.Windows.Forms.ComboBox()
        Me.lblFlowEU = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 12)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.Size = New System.Drawing.Size(120, 20)
        Me.TextBox1.TabIndex = 0
        '
        'cmbVolUnits
        '
        Me.cmbVolUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVolUnits.Items.AddRange(New Object() {"%", "ml/sec", "ml/min", "ml/hr", "L/sec", "L/min", "L/hr", "m3/sec", "m3/min", "m3/hr", "ft3/sec", "ft3/min", "ft3/hr"})
        Me.cmbVolUnits.Location = New System.Drawing.Point(12, 40)
        Me.cmbVolUnits.Name = "cmbVolUnits"
        Me.cmbVolUnits.Size = New System.Drawing.Size(120, 21)
        Me.cmbVolUnits.TabIndex = 1
        '
        'lblFlowEU
        '
        Me.lblFlowEU.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFlowEU.Location = New System.Drawing.Point(140, 40)
        Me.lblFlowEU.Name = "lblFlowEU"
        Me.lblFlowEU.Size = New System.Drawing.Size(100, 21)
        Me.lblFlowEU.TabIndex = 2
        Me.lblFlowEU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ULTCalibration
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(260, 80)
        Me.Controls.Add(Me.lblFlowEU)
        Me.Controls.Add(Me.cmbVolUnits)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "ULTCalibration"
        Me.Text = "User Gas Table Linearization"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents cmbVolUnits As System.Windows.Forms.ComboBox
    Friend WithEvents lblFlowEU As System.Windows.Forms.Label
End Class
