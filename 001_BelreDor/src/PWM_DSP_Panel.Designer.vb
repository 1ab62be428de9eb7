Partial Class PWM_DSP_Panel
  Inherits TaskPanelBase

  'This procedure is required by the Windows Form Designer.
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.


  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PWM_DSP_Panel))
    Me.GroupBox3 = New System.Windows.Forms.GroupBox()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.numFlowDamp = New System.Windows.Forms.NumericUpDown()
    Me.txtD0 = New System.Windows.Forms.TextBox()
    Me.txtD1 = New System.Windows.Forms.TextBox()
    Me.txtA1 = New System.Windows.Forms.TextBox()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.GroupBox6 = New System.Windows.Forms.GroupBox()
    Me.RadioButton7 = New System.Windows.Forms.RadioButton()
    Me.RadioButton6 = New System.Windows.Forms.RadioButton()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.txtA0 = New System.Windows.Forms.TextBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Button1 = New System.Windows.Forms.Button()
    Me.GroupBox5 = New System.Windows.Forms.GroupBox()
    Me.RadioButton5 = New System.Windows.Forms.RadioButton()
    Me.RadioButton4 = New System.Windows.Forms.RadioButton()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.GroupBox2.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    CType(Me.numFlowDamp, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox6.SuspendLayout()
    Me.GroupBox5.SuspendLayout()
    CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'DescriptionTextBox
    '
    Me.DescriptionTextBox.Multiline = True
    Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 70)
    Me.DescriptionTextBox.Text = resources.GetString("DescriptionTextBox.Text")
    '
    'ExececuteMethodButton
    '
    Me.ExececuteMethodButton.Location = New System.Drawing.Point(53, 274)
    '
    'ResetValuesButton
    '
    Me.ResetValuesButton.Location = New System.Drawing.Point(230, 274)
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.Label11)
    Me.GroupBox2.Controls.Add(Me.NumericUpDown2)
    Me.GroupBox2.Controls.Add(Me.Label8)
    Me.GroupBox2.Controls.Add(Me.Label7)
    Me.GroupBox2.Controls.Add(Me.Label2)
    Me.GroupBox2.Controls.Add(Me.NumericUpDown1)
    Me.GroupBox2.Controls.Add(Me.Label1)
    Me.GroupBox2.Controls.Add(Me.GroupBox5)
    Me.GroupBox2.Controls.Add(Me.Button1)
    Me.GroupBox2.Controls.Add(Me.GroupBox3)
    Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox3, 0)
    Me.GroupBox2.Controls.SetChildIndex(Me.Button1, 0)
    Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox5, 0)
    Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
    Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
    Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
    Me.GroupBox2.Controls.SetChildIndex(Me.NumericUpDown1, 0)
    Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
    Me.GroupBox2.Controls.SetChildIndex(Me.Label7, 0)
    Me.GroupBox2.Controls.SetChildIndex(Me.Label8, 0)
    Me.GroupBox2.Controls.SetChildIndex(Me.NumericUpDown2, 0)
    Me.GroupBox2.Controls.SetChildIndex(Me.Label11, 0)
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.Label10)
    Me.GroupBox3.Controls.Add(Me.Label9)
    Me.GroupBox3.Controls.Add(Me.numFlowDamp)
    Me.GroupBox3.Controls.Add(Me.txtD0)
    Me.GroupBox3.Controls.Add(Me.txtD1)
    Me.GroupBox3.Controls.Add(Me.txtA1)
    Me.GroupBox3.Controls.Add(Me.Label5)
    Me.GroupBox3.Controls.Add(Me.GroupBox6)
    Me.GroupBox3.Controls.Add(Me.Label6)
    Me.GroupBox3.Controls.Add(Me.txtA0)
    Me.GroupBox3.Controls.Add(Me.Label4)
    Me.GroupBox3.Controls.Add(Me.Label3)
    Me.GroupBox3.Enabled = False
    Me.GroupBox3.Location = New System.Drawing.Point(11, 19)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(241, 172)
    Me.GroupBox3.TabIndex = 39
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "Advanced Pressure (AP) NLES Filter Param."
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.Location = New System.Drawing.Point(190, 61)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(47, 13)
    Me.Label10.TabIndex = 50
    Me.Label10.Text = "Samples"
    '
    'Label9
    '
    Me.Label9.Location = New System.Drawing.Point(141, 23)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(98, 34)
    Me.Label9.TabIndex = 49
    Me.Label9.Text = "AP Running Average Damping:"
    '
    'numFlowDamp
    '
    Me.numFlowDamp.BackColor = System.Drawing.Color.White
    Me.numFlowDamp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.numFlowDamp.Location = New System.Drawing.Point(140, 57)
    Me.numFlowDamp.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
    Me.numFlowDamp.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.numFlowDamp.Name = "numFlowDamp"
    Me.numFlowDamp.Size = New System.Drawing.Size(47, 20)
    Me.numFlowDamp.TabIndex = 48
    Me.numFlowDamp.Value = New Decimal(New Integer() {1, 0, 0, 0})
    '
    'txtD0
    '
    Me.txtD0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtD0.Location = New System.Drawing.Point(43, 140)
    Me.txtD0.Name = "txtD0"
    Me.txtD0.Size = New System.Drawing.Size(49, 20)
    Me.txtD0.TabIndex = 12
    '
    'txtD1
    '
    Me.txtD1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtD1.Location = New System.Drawing.Point(173, 140)
    Me.txtD1.Name = "txtD1"
    Me.txtD1.Size = New System.Drawing.Size(49, 20)
    Me.txtD1.TabIndex = 11
    '
    'txtA1
    '
    Me.txtA1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtA1.Location = New System.Drawing.Point(173, 101)
    Me.txtA1.Name = "txtA1"
    Me.txtA1.Size = New System.Drawing.Size(49, 20)
    Me.txtA1.TabIndex = 10
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.Location = New System.Drawing.Point(138, 103)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(29, 13)
    Me.Label5.TabIndex = 9
    Me.Label5.Text = "A_1:"
    '
    'GroupBox6
    '
    Me.GroupBox6.Controls.Add(Me.RadioButton7)
    Me.GroupBox6.Controls.Add(Me.RadioButton6)
    Me.GroupBox6.Location = New System.Drawing.Point(8, 20)
    Me.GroupBox6.Name = "GroupBox6"
    Me.GroupBox6.Size = New System.Drawing.Size(127, 72)
    Me.GroupBox6.TabIndex = 8
    Me.GroupBox6.TabStop = False
    Me.GroupBox6.Text = "AP NLES Mode"
    '
    'RadioButton7
    '
    Me.RadioButton7.AutoSize = True
    Me.RadioButton7.Location = New System.Drawing.Point(12, 43)
    Me.RadioButton7.Name = "RadioButton7"
    Me.RadioButton7.Size = New System.Drawing.Size(64, 17)
    Me.RadioButton7.TabIndex = 3
    Me.RadioButton7.Text = "Enabled"
    Me.RadioButton7.UseVisualStyleBackColor = True
    '
    'RadioButton6
    '
    Me.RadioButton6.AutoSize = True
    Me.RadioButton6.Location = New System.Drawing.Point(12, 20)
    Me.RadioButton6.Name = "RadioButton6"
    Me.RadioButton6.Size = New System.Drawing.Size(114, 17)
    Me.RadioButton6.TabIndex = 2
    Me.RadioButton6.Text = "Disabled (No Filter)"
    Me.RadioButton6.UseVisualStyleBackColor = True
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.Location = New System.Drawing.Point(138, 142)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(30, 13)
    Me.Label6.TabIndex = 7
    Me.Label6.Text = "D_1:"
    '
    'txtA0
    '
    Me.txtA0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.txtA0.Location = New System.Drawing.Point(42, 101)
    Me.txtA0.Name = "txtA0"
    Me.txtA0.Size = New System.Drawing.Size(49, 20)
    Me.txtA0.TabIndex = 5
    '
    'Label4
    '
    Me.Label4.AutoSize = True
    Me.Label4.Location = New System.Drawing.Point(7, 142)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(30, 13)
    Me.Label4.TabIndex = 4
    Me.Label4.Text = "D_0:"
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(7, 103)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(29, 13)
    Me.Label3.TabIndex = 3
    Me.Label3.Text = "A_0:"
    '
    'Button1
    '
    Me.Button1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.Button1.Location = New System.Drawing.Point(315, 232)
    Me.Button1.Name = "Button1"
    Me.Button1.Size = New System.Drawing.Size(77, 23)
    Me.Button1.TabIndex = 48
    Me.Button1.Text = "Advanced"
    Me.Button1.UseVisualStyleBackColor = True
    '
    'GroupBox5
    '
    Me.GroupBox5.Controls.Add(Me.RadioButton5)
    Me.GroupBox5.Controls.Add(Me.RadioButton4)
    Me.GroupBox5.Location = New System.Drawing.Point(258, 25)
    Me.GroupBox5.Name = "GroupBox5"
    Me.GroupBox5.Size = New System.Drawing.Size(134, 71)
    Me.GroupBox5.TabIndex = 49
    Me.GroupBox5.TabStop = False
    Me.GroupBox5.Text = "Flow (DP) NLES Mode"
    '
    'RadioButton5
    '
    Me.RadioButton5.AutoSize = True
    Me.RadioButton5.Location = New System.Drawing.Point(16, 42)
    Me.RadioButton5.Name = "RadioButton5"
    Me.RadioButton5.Size = New System.Drawing.Size(64, 17)
    Me.RadioButton5.TabIndex = 2
    Me.RadioButton5.Text = "Enabled"
    Me.RadioButton5.UseVisualStyleBackColor = True
    '
    'RadioButton4
    '
    Me.RadioButton4.AutoSize = True
    Me.RadioButton4.Location = New System.Drawing.Point(16, 19)
    Me.RadioButton4.Name = "RadioButton4"
    Me.RadioButton4.Size = New System.Drawing.Size(114, 17)
    Me.RadioButton4.TabIndex = 1
    Me.RadioButton4.Text = "Disabled (No Filter)"
    Me.RadioButton4.UseVisualStyleBackColor = True
    '
    'Label1
    '
    Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.Label1.Location = New System.Drawing.Point(16, 220)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(293, 44)
    Me.Label1.TabIndex = 50
    Me.Label1.Text = "Advanced NLES parameters are for troubleshooting only! Do not change Signal Condi" &
  "tioner Advanced parameters unless instructed by factory technical support repres" &
  "entative! "
    '
    'NumericUpDown1
    '
    Me.NumericUpDown1.BackColor = System.Drawing.Color.White
    Me.NumericUpDown1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.NumericUpDown1.Location = New System.Drawing.Point(274, 134)
    Me.NumericUpDown1.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
    Me.NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.NumericUpDown1.Name = "NumericUpDown1"
    Me.NumericUpDown1.Size = New System.Drawing.Size(47, 20)
    Me.NumericUpDown1.TabIndex = 51
    Me.NumericUpDown1.Value = New Decimal(New Integer() {1, 0, 0, 0})
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(258, 101)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(104, 28)
    Me.Label2.TabIndex = 52
    Me.Label2.Text = "Flow (DP) Running Average Damping:"
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.Location = New System.Drawing.Point(327, 136)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(47, 13)
    Me.Label7.TabIndex = 53
    Me.Label7.Text = "Samples"
    '
    'Label8
    '
    Me.Label8.Location = New System.Drawing.Point(258, 163)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(104, 28)
    Me.Label8.TabIndex = 54
    Me.Label8.Text = "Temp. Running Average Damping:"
    '
    'NumericUpDown2
    '
    Me.NumericUpDown2.BackColor = System.Drawing.Color.White
    Me.NumericUpDown2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.NumericUpDown2.Location = New System.Drawing.Point(274, 194)
    Me.NumericUpDown2.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
    Me.NumericUpDown2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.NumericUpDown2.Name = "NumericUpDown2"
    Me.NumericUpDown2.Size = New System.Drawing.Size(47, 20)
    Me.NumericUpDown2.TabIndex = 55
    Me.NumericUpDown2.Value = New Decimal(New Integer() {1, 0, 0, 0})
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.Location = New System.Drawing.Point(327, 196)
    Me.Label11.Name = "Label11"
    Me.Label11.Size = New System.Drawing.Size(47, 13)
    Me.Label11.TabIndex = 56
    Me.Label11.Text = "Samples"
    '
    'PWM_DSP_Panel
    '
    Me.Name = "PWM_DSP_Panel"
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox3.PerformLayout()
    CType(Me.numFlowDamp, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox6.ResumeLayout(False)
    Me.GroupBox6.PerformLayout()
    Me.GroupBox5.ResumeLayout(False)
    Me.GroupBox5.PerformLayout()
    CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

  Friend WithEvents Button1 As Button
  Friend WithEvents GroupBox5 As GroupBox
  Friend WithEvents RadioButton5 As RadioButton
  Friend WithEvents RadioButton4 As RadioButton
  Friend WithEvents txtA1 As TextBox
  Friend WithEvents Label5 As Label
  Friend WithEvents GroupBox6 As GroupBox
  Friend WithEvents RadioButton7 As RadioButton
  Friend WithEvents RadioButton6 As RadioButton
  Friend WithEvents txtD0 As TextBox
  Friend WithEvents txtD1 As TextBox
  Friend WithEvents Label10 As Label
  Friend WithEvents Label9 As Label
  Friend WithEvents numFlowDamp As NumericUpDown
  Friend WithEvents Label1 As Label
  Friend WithEvents Label11 As Label
  Friend WithEvents NumericUpDown2 As NumericUpDown
  Friend WithEvents Label8 As Label
  Friend WithEvents Label7 As Label
  Friend WithEvents Label2 As Label
  Friend WithEvents NumericUpDown1 As NumericUpDown
  Friend WithEvents GroupBox3 As GroupBox
  Friend WithEvents Label6 As Label
  Friend WithEvents txtA0 As TextBox
  Friend WithEvents Label4 As Label
  Friend WithEvents Label3 As Label
End Class
