<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OptOutPanel
    Inherits BelreDor.TaskPanelBase

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptOutPanel))
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmbOptOut2 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.AInputDeadBand = New System.Windows.Forms.Label()
        Me.txtAI_DeadBand = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 78)
        Me.DescriptionTextBox.Text = resources.GetString("DescriptionTextBox.Text")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtAI_DeadBand)
        Me.GroupBox2.Controls.Add(Me.AInputDeadBand)
        Me.GroupBox2.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox4, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.NumericUpDown1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.AInputDeadBand, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtAI_DeadBand, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cmbOptOut2)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 60)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(187, 131)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Analog Input Interface"
        '
        'cmbOptOut2
        '
        Me.cmbOptOut2.DropDownHeight = 126
        Me.cmbOptOut2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOptOut2.DropDownWidth = 100
        Me.cmbOptOut2.FormattingEnabled = True
        Me.cmbOptOut2.IntegralHeight = False
        Me.cmbOptOut2.Location = New System.Drawing.Point(8, 25)
        Me.cmbOptOut2.Name = "cmbOptOut2"
        Me.cmbOptOut2.Size = New System.Drawing.Size(158, 28)
        Me.cmbOptOut2.TabIndex = 40
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 198)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(172, 20)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Analog Input Damping:"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Location = New System.Drawing.Point(175, 196)
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(67, 26)
        Me.NumericUpDown1.TabIndex = 8
        '
        'AInputDeadBand
        '
        Me.AInputDeadBand.AutoSize = True
        Me.AInputDeadBand.Location = New System.Drawing.Point(12, 230)
        Me.AInputDeadBand.Name = "AInputDeadBand"
        Me.AInputDeadBand.Size = New System.Drawing.Size(189, 20)
        Me.AInputDeadBand.TabIndex = 9
        Me.AInputDeadBand.Text = "Analog Input Dead Band:"
        '
        'txtAI_DeadBand
        '
        Me.txtAI_DeadBand.Location = New System.Drawing.Point(175, 224)
        Me.txtAI_DeadBand.Name = "txtAI_DeadBand"
        Me.txtAI_DeadBand.Size = New System.Drawing.Size(67, 26)
        Me.txtAI_DeadBand.TabIndex = 10
        Me.txtAI_DeadBand.Text = "0.00"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(258, 202)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(75, 20)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "[0 to 100]"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(258, 230)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(118, 20)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "[0 to 2.00 %FS]"
        '
        'OptOutPanel
        '
        Me.Name = "OptOutPanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtAI_DeadBand As System.Windows.Forms.TextBox
    Friend WithEvents AInputDeadBand As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbOptOut2 As System.Windows.Forms.ComboBox
End Class
