Partial Class GasTablePanel
#Region "Windows Form Designer generated code "
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblLTU As System.Windows.Forms.Label
    Friend WithEvents lbGasTableName As System.Windows.Forms.Label
    Friend WithEvents lbGasStdDensity As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtNewGasIndex As System.Windows.Forms.TextBox
    Friend WithEvents cmbGasList As System.Windows.Forms.ComboBox
    Friend WithEvents lblGasIndexRange As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblUDMnotification As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GasTablePanel))
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblLTU = New System.Windows.Forms.Label()
        Me.lbGasTableName = New System.Windows.Forms.Label()
        Me.lbGasStdDensity = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbGasList = New System.Windows.Forms.ComboBox()
        Me.txtNewGasIndex = New System.Windows.Forms.TextBox()
        Me.lblGasIndexRange = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblUDMnotification = New System.Windows.Forms.Label()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.Size = New System.Drawing.Size(361, 67)
        Me.DescriptionTextBox.Text = resources.GetString("DescriptionTextBox.Text")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblUDMnotification)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.lblGasIndexRange)
        Me.GroupBox2.Controls.Add(Me.txtNewGasIndex)
        Me.GroupBox2.Controls.Add(Me.cmbGasList)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.lbGasStdDensity)
        Me.GroupBox2.Controls.Add(Me.lbGasTableName)
        Me.GroupBox2.Controls.Add(Me.lblLTU)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label2, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label4, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblLTU, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lbGasTableName, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lbGasStdDensity, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label6, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.cmbGasList, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.txtNewGasIndex, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblGasIndexRange, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.lblUDMnotification, 0)
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 45)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(118, 13)
        Me.Label4.TabIndex = 16
        Me.Label4.Text = "Currently Selected Gas:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(16, 91)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "Select Gas:"
        '
        'lblLTU
        '
        Me.lblLTU.AutoSize = True
        Me.lblLTU.Location = New System.Drawing.Point(136, 10)
        Me.lblLTU.Name = "lblLTU"
        Me.lblLTU.Size = New System.Drawing.Size(55, 13)
        Me.lblLTU.TabIndex = 24
        Me.lblLTU.Text = "Gas Index"
        '
        'lbGasTableName
        '
        Me.lbGasTableName.AutoSize = True
        Me.lbGasTableName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbGasTableName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbGasTableName.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbGasTableName.ForeColor = System.Drawing.Color.Red
        Me.lbGasTableName.Location = New System.Drawing.Point(222, 39)
        Me.lbGasTableName.Name = "lbGasTableName"
        Me.lbGasTableName.Size = New System.Drawing.Size(39, 22)
        Me.lbGasTableName.TabIndex = 25
        Me.lbGasTableName.Text = "AIR"
        '
        'lbGasStdDensity
        '
        Me.lbGasStdDensity.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbGasStdDensity.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbGasStdDensity.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbGasStdDensity.ForeColor = System.Drawing.Color.Red
        Me.lbGasStdDensity.Location = New System.Drawing.Point(140, 41)
        Me.lbGasStdDensity.Name = "lbGasStdDensity"
        Me.lbGasStdDensity.Size = New System.Drawing.Size(46, 22)
        Me.lbGasStdDensity.TabIndex = 29
        Me.lbGasStdDensity.Text = "0"
        Me.lbGasStdDensity.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(219, 10)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(57, 13)
        Me.Label6.TabIndex = 34
        Me.Label6.Text = "Gas Name"
        '
        'cmbGasList
        '
        Me.cmbGasList.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbGasList.FormattingEnabled = True
        Me.cmbGasList.Location = New System.Drawing.Point(222, 83)
        Me.cmbGasList.Name = "cmbGasList"
        Me.cmbGasList.Size = New System.Drawing.Size(156, 28)
        Me.cmbGasList.TabIndex = 37
        '
        'txtNewGasIndex
        '
        Me.txtNewGasIndex.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNewGasIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNewGasIndex.Location = New System.Drawing.Point(139, 83)
        Me.txtNewGasIndex.Name = "txtNewGasIndex"
        Me.txtNewGasIndex.Size = New System.Drawing.Size(46, 26)
        Me.txtNewGasIndex.TabIndex = 38
        Me.txtNewGasIndex.Text = "0"
        Me.txtNewGasIndex.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblGasIndexRange
        '
        Me.lblGasIndexRange.AutoSize = True
        Me.lblGasIndexRange.Location = New System.Drawing.Point(136, 117)
        Me.lblGasIndexRange.Name = "lblGasIndexRange"
        Me.lblGasIndexRange.Size = New System.Drawing.Size(40, 13)
        Me.lblGasIndexRange.TabIndex = 39
        Me.lblGasIndexRange.Text = "[0-128]"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(16, 117)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(119, 13)
        Me.Label1.TabIndex = 40
        Me.Label1.Text = "Valid Gas Index Range:"
        '
        'lblUDMnotification
        '
        Me.lblUDMnotification.AutoSize = True
        Me.lblUDMnotification.BackColor = System.Drawing.Color.White
        Me.lblUDMnotification.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUDMnotification.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblUDMnotification.Location = New System.Drawing.Point(225, 84)
        Me.lblUDMnotification.Name = "lblUDMnotification"
        Me.lblUDMnotification.Size = New System.Drawing.Size(160, 22)
        Me.lblUDMnotification.TabIndex = 41
        Me.lblUDMnotification.Text = "User Defined Mixture"
        '
        'GasTablePanel
        '
        Me.Name = "GasTablePanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region

End Class
