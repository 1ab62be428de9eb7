Partial Class OptOutPanel
    Inherits BelreDor.TaskPanelBase

    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblAOutStatus As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OptOutPanel))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.cmbOptOut1 = New System.Windows.Forms.ComboBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmbOptOut2 = New System.Windows.Forms.ComboBox()
        Me.lblAOutStatus = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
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
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lblAOutStatus)
        Me.GroupBox2.Controls.Add(Me.GroupBox4)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox4, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblAOutStatus, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.cmbOptOut1)
        Me.GroupBox3.Location = New System.Drawing.Point(196, 60)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(171, 186)
        Me.GroupBox3.TabIndex = 4
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Relay Assignment"
        '
        'cmbOptOut1
        '
        Me.cmbOptOut1.DropDownHeight = 150
        Me.cmbOptOut1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOptOut1.FormattingEnabled = True
        Me.cmbOptOut1.IntegralHeight = False
        Me.cmbOptOut1.Location = New System.Drawing.Point(6, 19)
        Me.cmbOptOut1.Name = "cmbOptOut1"
        Me.cmbOptOut1.Size = New System.Drawing.Size(159, 21)
        Me.cmbOptOut1.TabIndex = 39
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cmbOptOut2)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 60)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(150, 99)
        Me.GroupBox4.TabIndex = 5
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Analog Output Mode"
        '
        'cmbOptOut2
        '
        Me.cmbOptOut2.DropDownHeight = 126
        Me.cmbOptOut2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOptOut2.DropDownWidth = 100
        Me.cmbOptOut2.FormattingEnabled = True
        Me.cmbOptOut2.IntegralHeight = False
        Me.cmbOptOut2.Location = New System.Drawing.Point(5, 19)
        Me.cmbOptOut2.Name = "cmbOptOut2"
        Me.cmbOptOut2.Size = New System.Drawing.Size(129, 21)
        Me.cmbOptOut2.TabIndex = 40
        '
        'lblAOutStatus
        '
        Me.lblAOutStatus.BackColor = System.Drawing.Color.White
        Me.lblAOutStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAOutStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAOutStatus.Location = New System.Drawing.Point(138, 194)
        Me.lblAOutStatus.Name = "lblAOutStatus"
        Me.lblAOutStatus.Padding = New System.Windows.Forms.Padding(0, 2, 0, 0)
        Me.lblAOutStatus.Size = New System.Drawing.Size(23, 23)
        Me.lblAOutStatus.TabIndex = 6
        Me.lblAOutStatus.Text = "N"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 197)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 13)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "Analog Output Alarm:"
        '
        'OptOutPanel
        '
        Me.Name = "OptOutPanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmbOptOut2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbOptOut1 As System.Windows.Forms.ComboBox

End Class
