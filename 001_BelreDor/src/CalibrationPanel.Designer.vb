<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class CalibrationPanel
    Inherits TaskPanelBase

    'UserControl overrides dispose to clean up the component list.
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtHFcutOff = New System.Windows.Forms.TextBox()
        Me.txtFSrange = New System.Windows.Forms.TextBox()
        Me.numPUDelay = New System.Windows.Forms.NumericUpDown()
        Me.txtLowFlowCO = New System.Windows.Forms.TextBox()
        Me.lblCalTimer = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        CType(Me.numPUDelay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Text = "Shows the calibration parameters: the cut-off frequency, full scale range, power-up delay, low flow cut-off and calibration timer."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblCalTimer)
        Me.GroupBox2.Controls.Add(Me.txtLowFlowCO)
        Me.GroupBox2.Controls.Add(Me.numPUDelay)
        Me.GroupBox2.Controls.Add(Me.txtFSrange)
        Me.GroupBox2.Controls.Add(Me.txtHFcutOff)
        '
        'txtHFcutOff
        '
        Me.txtHFcutOff.Location = New System.Drawing.Point(11, 22)
        Me.txtHFcutOff.Name = "txtHFcutOff"
        Me.txtHFcutOff.Size = New System.Drawing.Size(120, 20)
        Me.txtHFcutOff.TabIndex = 10
        '
        'txtFSrange
        '
        Me.txtFSrange.Location = New System.Drawing.Point(11, 52)
        Me.txtFSrange.Name = "txtFSrange"
        Me.txtFSrange.Size = New System.Drawing.Size(120, 20)
        Me.txtFSrange.TabIndex = 11
        '
        'numPUDelay
        '
        Me.numPUDelay.Location = New System.Drawing.Point(11, 82)
        Me.numPUDelay.Maximum = New Decimal(New Integer() {65535, 0, 0, 0})
        Me.numPUDelay.Name = "numPUDelay"
        Me.numPUDelay.Size = New System.Drawing.Size(120, 20)
        Me.numPUDelay.TabIndex = 12
        '
        'txtLowFlowCO
        '
        Me.txtLowFlowCO.Location = New System.Drawing.Point(11, 112)
        Me.txtLowFlowCO.Name = "txtLowFlowCO"
        Me.txtLowFlowCO.Size = New System.Drawing.Size(120, 20)
        Me.txtLowFlowCO.TabIndex = 13
        '
        'lblCalTimer
        '
        Me.lblCalTimer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCalTimer.Location = New System.Drawing.Point(11, 142)
        Me.lblCalTimer.Name = "lblCalTimer"
        Me.lblCalTimer.Size = New System.Drawing.Size(120, 20)
        Me.lblCalTimer.TabIndex = 14
        '
        'CalibrationPanel
        '
        Me.Name = "CalibrationPanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.numPUDelay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents txtHFcutOff As System.Windows.Forms.TextBox
    Friend WithEvents txtFSrange As System.Windows.Forms.TextBox
    Friend WithEvents numPUDelay As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtLowFlowCO As System.Windows.Forms.TextBox
    Friend WithEvents lblCalTimer As System.Windows.Forms.Label
End Class
