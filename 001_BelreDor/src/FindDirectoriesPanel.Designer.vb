<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FindDirectoriesPanel
    Inherits TaskPanelBase

    'UserControl1 overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Public WithEvents cmbMassUnits As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbTimeBase As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txtUDUfactor As System.Windows.Forms.TextBox
    Friend WithEvents chbUseDensity As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents cmbVolUnits As System.Windows.Forms.ComboBox
    Public WithEvents cmbVolumUnits As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents cmbTemperatureUnits As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents cmbPressureUnits As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FindDirectoriesPanel))
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbMassUnits = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cmbTimeBase = New System.Windows.Forms.ComboBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.chbUseDensity = New System.Windows.Forms.CheckBox()
        Me.txtUDUfactor = New System.Windows.Forms.TextBox()
        Me.cmbVolUnits = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbVolumUnits = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbPressureUnits = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbTemperatureUnits = New System.Windows.Forms.ComboBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'DescriptionTextBox
        '
        Me.DescriptionTextBox.Location = New System.Drawing.Point(11, 19)
        Me.DescriptionTextBox.Multiline = True
        Me.DescriptionTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DescriptionTextBox.Size = New System.Drawing.Size(384, 82)
        Me.DescriptionTextBox.Text = resources.GetString("DescriptionTextBox.Text")
        '
        'ExececuteMethodButton
        '
        Me.ExececuteMethodButton.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmbTemperatureUnits)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.cmbPressureUnits)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.cmbVolumUnits)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cmbMassUnits)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label1, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.GroupBox3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.cmbMassUnits, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ExececuteMethodButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.ResetValuesButton, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label3, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.cmbVolumUnits, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label6, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.cmbPressureUnits, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.Label7, 0)
        Me.GroupBox2.Controls.SetChildIndex(Me.cmbTemperatureUnits, 0)
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Mass Flow Units:"
        '
        'cmbMassUnits
        '
        Me.cmbMassUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMassUnits.FormattingEnabled = True
        Me.cmbMassUnits.Location = New System.Drawing.Point(11, 41)
        Me.cmbMassUnits.Name = "cmbMassUnits"
        Me.cmbMassUnits.Size = New System.Drawing.Size(73, 21)
        Me.cmbMassUnits.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "Volume K-Factor:"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(223, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(60, 13)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Time Base:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(164, 21)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 13)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "litr"
        '
        'cmbTimeBase
        '
        Me.cmbTimeBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeBase.FormattingEnabled = True
        Me.cmbTimeBase.Location = New System.Drawing.Point(289, 18)
        Me.cmbTimeBase.Name = "cmbTimeBase"
        Me.cmbTimeBase.Size = New System.Drawing.Size(73, 21)
        Me.cmbTimeBase.TabIndex = 13
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.chbUseDensity)
        Me.GroupBox3.Controls.Add(Me.txtUDUfactor)
        Me.GroupBox3.Controls.Add(Me.cmbTimeBase)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Location = New System.Drawing.Point(19, 179)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(376, 80)
        Me.GroupBox3.TabIndex = 16
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Mass Flow User Defined Unit"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(287, 50)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 16
        Me.Button1.Text = "Save"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'chbUseDensity
        '
        Me.chbUseDensity.AutoSize = True
        Me.chbUseDensity.Location = New System.Drawing.Point(97, 54)
        Me.chbUseDensity.Name = "chbUseDensity"
        Me.chbUseDensity.Size = New System.Drawing.Size(83, 17)
        Me.chbUseDensity.TabIndex = 15
        Me.chbUseDensity.Text = "Use Density"
        Me.chbUseDensity.UseVisualStyleBackColor = True
        '
        'txtUDUfactor
        '
        Me.txtUDUfactor.BackColor = System.Drawing.Color.White
        Me.txtUDUfactor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtUDUfactor.Location = New System.Drawing.Point(97, 18)
        Me.txtUDUfactor.Name = "txtUDUfactor"
        Me.txtUDUfactor.Size = New System.Drawing.Size(61, 20)
        Me.txtUDUfactor.TabIndex = 14
        '
        'cmbVolUnits
        '
        Me.cmbVolUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVolUnits.FormattingEnabled = True
        Me.cmbVolUnits.Location = New System.Drawing.Point(300, 25)
        Me.cmbVolUnits.Name = "cmbVolUnits"
        Me.cmbVolUnits.Size = New System.Drawing.Size(73, 21)
        Me.cmbVolUnits.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(115, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "Vol. Flow Units:"
        '
        'cmbVolumUnits
        '
        Me.cmbVolumUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVolumUnits.FormattingEnabled = True
        Me.cmbVolumUnits.Location = New System.Drawing.Point(116, 41)
        Me.cmbVolumUnits.Name = "cmbVolumUnits"
        Me.cmbVolumUnits.Size = New System.Drawing.Size(73, 21)
        Me.cmbVolumUnits.TabIndex = 18
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(214, 25)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(78, 13)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "Pressure Units:"
        '
        'cmbPressureUnits
        '
        Me.cmbPressureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPressureUnits.FormattingEnabled = True
        Me.cmbPressureUnits.Location = New System.Drawing.Point(214, 41)
        Me.cmbPressureUnits.Name = "cmbPressureUnits"
        Me.cmbPressureUnits.Size = New System.Drawing.Size(73, 21)
        Me.cmbPressureUnits.TabIndex = 20
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(303, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 13)
        Me.Label7.TabIndex = 21
        Me.Label7.Text = "Temperature Units:"
        '
        'cmbTemperatureUnits
        '
        Me.cmbTemperatureUnits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTemperatureUnits.FormattingEnabled = True
        Me.cmbTemperatureUnits.Location = New System.Drawing.Point(312, 41)
        Me.cmbTemperatureUnits.Name = "cmbTemperatureUnits"
        Me.cmbTemperatureUnits.Size = New System.Drawing.Size(73, 21)
        Me.cmbTemperatureUnits.TabIndex = 22
        '
        'FindDirectoriesPanel
        '
        Me.Name = "FindDirectoriesPanel"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
