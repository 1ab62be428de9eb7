<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Total2Panel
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
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.lblLFU = New System.Windows.Forms.Label()
        Me.lblHFU = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtAlarmLFL = New System.Windows.Forms.TextBox()
        Me.txtAlarmHFL = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblTVEU = New System.Windows.Forms.Label()
        Me.lblToalReading = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.txtPODelay = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtARDelay = New System.Windows.Forms.TextBox()
        Me.chbARMode = New System.Windows.Forms.CheckBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(11, 19)
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DescriptionTextBox.Size = New System.Drawing.Size(372, 67)
        Me.DescriptionTextBox.Text = "Sets totalizer #2: its mode, the flow at which it starts counting, the volume limit, the power-on and auto-reset delays; Reset Totalizer clears the current volume."
        '
        'ExececuteMethodButton
        '
        Me.ExececuteMethodButton.Location = New System.Drawing.Point(18, 257)
        Me.ExececuteMethodButton.Size = New System.Drawing.Size(108, 36)
        '
        'ResetValuesButton
        '
        Me.ResetValuesButton.Location = New System.Drawing.Point(232, 257)
        Me.ResetValuesButton.Size = New System.Drawing.Size(108, 36)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.txtPODelay)
        Me.GroupBox2.Controls.Add(Me.CheckBox1)
        Me.GroupBox2.Controls.Add(Me.lblToalReading)
        Me.GroupBox2.Controls.Add(Me.lblTVEU)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.lblLFU)
        Me.GroupBox2.Controls.Add(Me.lblHFU)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtAlarmLFL)
        Me.GroupBox2.Controls.Add(Me.txtAlarmHFL)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtAlarmHFL, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtAlarmLFL, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblHFU, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblLFU, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label4, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Button1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblTVEU, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblToalReading, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.CheckBox1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtPODelay, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label6, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label5, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox4, 0)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.RadioButton2)
        Me.GroupBox3.Controls.Add(Me.RadioButton1)
        Me.GroupBox3.Location = New System.Drawing.Point(11, 19)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(96, 76)
        Me.GroupBox3.TabIndex = 19
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Mode"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Checked = True
        Me.RadioButton2.Location = New System.Drawing.Point(16, 43)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(66, 17)
        Me.RadioButton2.TabIndex = 1
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Disabled"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(16, 20)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(64, 17)
        Me.RadioButton1.TabIndex = 0
        Me.RadioButton1.Text = "Enabled"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'lblLFU
        '
        Me.lblLFU.AutoSize = True
        Me.lblLFU.Location = New System.Drawing.Point(352, 78)
        Me.lblLFU.Name = "lblLFU"
        Me.lblLFU.Size = New System.Drawing.Size(34, 13)
        Me.lblLFU.TabIndex = 27
        Me.lblLFU.Text = "L/min"
        '
        'lblHFU
        '
        Me.lblHFU.AutoSize = True
        Me.lblHFU.Location = New System.Drawing.Point(352, 31)
        Me.lblHFU.Name = "lblHFU"
        Me.lblHFU.Size = New System.Drawing.Size(34, 13)
        Me.lblHFU.TabIndex = 26
        Me.lblHFU.Text = "%F.S."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(153, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(69, 13)
        Me.Label3.TabIndex = 23
        Me.Label3.Text = "Limit Volume:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(150, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(114, 13)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "Start Totalizer @ Flow:"
        '
        'txtAlarmLFL
        '
        Me.txtAlarmLFL.BackColor = System.Drawing.Color.White
        Me.txtAlarmLFL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAlarmLFL.Location = New System.Drawing.Point(228, 75)
        Me.txtAlarmLFL.Name = "txtAlarmLFL"
        Me.txtAlarmLFL.Size = New System.Drawing.Size(118, 20)
        Me.txtAlarmLFL.TabIndex = 25
        Me.txtAlarmLFL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtAlarmHFL
        '
        Me.txtAlarmHFL.BackColor = System.Drawing.Color.White
        Me.txtAlarmHFL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAlarmHFL.Location = New System.Drawing.Point(267, 28)
        Me.txtAlarmHFL.Name = "txtAlarmHFL"
        Me.txtAlarmHFL.Size = New System.Drawing.Size(79, 20)
        Me.txtAlarmHFL.TabIndex = 24
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(140, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 13)
        Me.Label4.TabIndex = 29
        Me.Label4.Text = "Current Volume:"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(18, 210)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(108, 23)
        Me.Button1.TabIndex = 30
        Me.Button1.Text = "Reset Totalizer"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'lblTVEU
        '
        Me.lblTVEU.AutoSize = True
        Me.lblTVEU.Location = New System.Drawing.Point(355, 125)
        Me.lblTVEU.Name = "lblTVEU"
        Me.lblTVEU.Size = New System.Drawing.Size(34, 13)
        Me.lblTVEU.TabIndex = 31
        Me.lblTVEU.Text = "L/min"
        '
        'lblToalReading
        '
        Me.lblToalReading.BackColor = System.Drawing.Color.White
        Me.lblToalReading.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblToalReading.Location = New System.Drawing.Point(228, 124)
        Me.lblToalReading.Name = "lblToalReading"
        Me.lblToalReading.Size = New System.Drawing.Size(118, 20)
        Me.lblToalReading.TabIndex = 32
        Me.lblToalReading.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Enabled = False
        Me.CheckBox1.Location = New System.Drawing.Point(228, 216)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(125, 17)
        Me.CheckBox1.TabIndex = 37
        Me.CheckBox1.Text = "Lock Reset Function"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'txtPODelay
        '
        Me.txtPODelay.BackColor = System.Drawing.Color.White
        Me.txtPODelay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPODelay.Location = New System.Drawing.Point(267, 162)
        Me.txtPODelay.Name = "txtPODelay"
        Me.txtPODelay.Size = New System.Drawing.Size(79, 20)
        Me.txtPODelay.TabIndex = 49
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(140, 164)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 13)
        Me.Label6.TabIndex = 51
        Me.Label6.Text = "Power On Delay:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(355, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(29, 13)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "Sec."
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.txtARDelay)
        Me.GroupBox4.Controls.Add(Me.chbARMode)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 101)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(117, 91)
        Me.GroupBox4.TabIndex = 53
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Auto Reset/Reload"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(15, 39)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(93, 13)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Auto Reset Delay:"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(86, 62)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(29, 13)
        Me.Label7.TabIndex = 36
        Me.Label7.Text = "Sec."
        '
        'txtARDelay
        '
        Me.txtARDelay.BackColor = System.Drawing.Color.White
        Me.txtARDelay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtARDelay.Location = New System.Drawing.Point(17, 59)
        Me.txtARDelay.Name = "txtARDelay"
        Me.txtARDelay.Size = New System.Drawing.Size(63, 20)
        Me.txtARDelay.TabIndex = 35
        '
        'chbARMode
        '
        Me.chbARMode.AutoSize = True
        Me.chbARMode.Location = New System.Drawing.Point(15, 19)
        Me.chbARMode.Name = "chbARMode"
        Me.chbARMode.Size = New System.Drawing.Size(65, 17)
        Me.chbARMode.TabIndex = 0
        Me.chbARMode.Text = "Enabled"
        Me.chbARMode.UseVisualStyleBackColor = True
        '
        'Total2Panel
        '
        Me.Name = "Total2Panel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblToalReading As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents txtPODelay As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtARDelay As System.Windows.Forms.TextBox
    Friend WithEvents chbARMode As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents lblLFU As System.Windows.Forms.Label
    Friend WithEvents lblHFU As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtAlarmLFL As System.Windows.Forms.TextBox
    Friend WithEvents txtAlarmHFL As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblTVEU As System.Windows.Forms.Label
End Class
