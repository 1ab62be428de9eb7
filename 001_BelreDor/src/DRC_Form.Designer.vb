<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DRC_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea
        Dim DataPoint1 As System.Windows.Forms.DataVisualization.Charting.DataPoint
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend
        Dim resources As System.ComponentModel.ComponentResourceManager
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        DataPoint1 = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 0.0R)
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim Series3 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series
        Dim Title1 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title
        resources = New System.ComponentModel.ComponentResourceManager(GetType(DRC_Form))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Button6F = New System.Windows.Forms.Button
        Me.Button5F = New System.Windows.Forms.Button
        Me.txtG2F = New System.Windows.Forms.TextBox
        Me.txtK2F = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.txtG2 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtK2 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Button4F = New System.Windows.Forms.Button
        Me.Button3F = New System.Windows.Forms.Button
        Me.Label30 = New System.Windows.Forms.Label
        Me.txtG1F = New System.Windows.Forms.TextBox
        Me.txtK1F = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.txtG1 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtK1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button2F = New System.Windows.Forms.Button
        Me.Button1F = New System.Windows.Forms.Button
        Me.Label26 = New System.Windows.Forms.Label
        Me.txtG0F = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.txtK0F = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.txtG0 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtK0 = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.txtPI_Data = New System.Windows.Forms.RichTextBox
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel
        Me.lblTimeMax = New System.Windows.Forms.Label
        Me.lblTimeMin = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.cmdRunStopDRC = New System.Windows.Forms.Button
        Me.lblSensAver = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.RadioButton5 = New System.Windows.Forms.RadioButton
        Me.RadioButton4 = New System.Windows.Forms.RadioButton
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.txtTarget = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnPrintForm = New System.Windows.Forms.Button
        Me.PrintForm1 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.GrpBoxAT = New System.Windows.Forms.GroupBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.lbNumberOverLimitPrev = New System.Windows.Forms.Label
        Me.lbNumberOverLimit = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.lbMinOverPrior = New System.Windows.Forms.Label
        Me.lbMaxOverPrior = New System.Windows.Forms.Label
        Me.lbMinOver = New System.Windows.Forms.Label
        Me.lbMaxOver = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.NumericUpDown2 = New System.Windows.Forms.NumericUpDown
        Me.Label10 = New System.Windows.Forms.Label
        Me.rtbATParameters = New System.Windows.Forms.RichTextBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.numZLimit = New System.Windows.Forms.NumericUpDown
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.numZFC = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.lbTimerCnt = New System.Windows.Forms.Label
        Me.lbZeroAccum = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lbAutoTuneStatus = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label35 = New System.Windows.Forms.Label
        Me.lblFlowRatePFS = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GrpBoxAT.SuspendLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        CType(Me.numZLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numZFC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button8)
        Me.GroupBox1.Controls.Add(Me.Button7)
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(2, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(225, 464)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "DRC Settings"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(113, 435)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(75, 23)
        Me.Button8.TabIndex = 9
        Me.Button8.Text = "Restore All"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(19, 435)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(75, 23)
        Me.Button7.TabIndex = 8
        Me.Button7.Text = "Clear All"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button6F)
        Me.GroupBox4.Controls.Add(Me.Button5F)
        Me.GroupBox4.Controls.Add(Me.txtG2F)
        Me.GroupBox4.Controls.Add(Me.txtK2F)
        Me.GroupBox4.Controls.Add(Me.Label33)
        Me.GroupBox4.Controls.Add(Me.Label34)
        Me.GroupBox4.Controls.Add(Me.Label31)
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Controls.Add(Me.Button6)
        Me.GroupBox4.Controls.Add(Me.Button5)
        Me.GroupBox4.Controls.Add(Me.txtG2)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.txtK2)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Location = New System.Drawing.Point(10, 291)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(209, 130)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Long Lag"
        '
        'Button6F
        '
        Me.Button6F.Location = New System.Drawing.Point(148, 104)
        Me.Button6F.Name = "Button6F"
        Me.Button6F.Size = New System.Drawing.Size(55, 20)
        Me.Button6F.TabIndex = 20
        Me.Button6F.Text = "Restore"
        Me.Button6F.UseVisualStyleBackColor = True
        '
        'Button5F
        '
        Me.Button5F.Location = New System.Drawing.Point(148, 76)
        Me.Button5F.Name = "Button5F"
        Me.Button5F.Size = New System.Drawing.Size(55, 20)
        Me.Button5F.TabIndex = 19
        Me.Button5F.Text = "Clear"
        Me.Button5F.UseVisualStyleBackColor = True
        '
        'txtG2F
        '
        Me.txtG2F.BackColor = System.Drawing.Color.White
        Me.txtG2F.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtG2F.Location = New System.Drawing.Point(153, 50)
        Me.txtG2F.MaxLength = 12
        Me.txtG2F.Name = "txtG2F"
        Me.txtG2F.Size = New System.Drawing.Size(50, 20)
        Me.txtG2F.TabIndex = 18
        '
        'txtK2F
        '
        Me.txtK2F.BackColor = System.Drawing.Color.White
        Me.txtK2F.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtK2F.Location = New System.Drawing.Point(153, 25)
        Me.txtK2F.MaxLength = 12
        Me.txtK2F.Name = "txtK2F"
        Me.txtK2F.Size = New System.Drawing.Size(50, 20)
        Me.txtK2F.TabIndex = 17
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(119, 54)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(31, 13)
        Me.Label33.TabIndex = 16
        Me.Label33.Text = "(233)"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(119, 27)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(31, 13)
        Me.Label34.TabIndex = 15
        Me.Label34.Text = "(230)"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(160, 8)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(37, 13)
        Me.Label31.TabIndex = 14
        Me.Label31.Text = "Folling"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(67, 8)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(36, 13)
        Me.Label32.TabIndex = 13
        Me.Label32.Text = "Rising"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(54, 104)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(55, 20)
        Me.Button6.TabIndex = 8
        Me.Button6.Text = "Restore"
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(54, 76)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(55, 20)
        Me.Button5.TabIndex = 7
        Me.Button5.Text = "Clear"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'txtG2
        '
        Me.txtG2.BackColor = System.Drawing.Color.White
        Me.txtG2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtG2.Location = New System.Drawing.Point(59, 50)
        Me.txtG2.MaxLength = 12
        Me.txtG2.Name = "txtG2"
        Me.txtG2.Size = New System.Drawing.Size(50, 20)
        Me.txtG2.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 54)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "G[2] (227)"
        '
        'txtK2
        '
        Me.txtK2.BackColor = System.Drawing.Color.White
        Me.txtK2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtK2.Location = New System.Drawing.Point(59, 24)
        Me.txtK2.MaxLength = 12
        Me.txtK2.Name = "txtK2"
        Me.txtK2.Size = New System.Drawing.Size(50, 20)
        Me.txtK2.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(6, 27)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 13)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "K[2] (224)"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button4F)
        Me.GroupBox3.Controls.Add(Me.Button3F)
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.txtG1F)
        Me.GroupBox3.Controls.Add(Me.txtK1F)
        Me.GroupBox3.Controls.Add(Me.Label28)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Controls.Add(Me.Button4)
        Me.GroupBox3.Controls.Add(Me.Button3)
        Me.GroupBox3.Controls.Add(Me.txtG1)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.txtK1)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Location = New System.Drawing.Point(10, 155)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(209, 130)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Intermediate"
        '
        'Button4F
        '
        Me.Button4F.Location = New System.Drawing.Point(148, 103)
        Me.Button4F.Name = "Button4F"
        Me.Button4F.Size = New System.Drawing.Size(55, 20)
        Me.Button4F.TabIndex = 21
        Me.Button4F.Text = "Restore"
        Me.Button4F.UseVisualStyleBackColor = True
        '
        'Button3F
        '
        Me.Button3F.Location = New System.Drawing.Point(148, 77)
        Me.Button3F.Name = "Button3F"
        Me.Button3F.Size = New System.Drawing.Size(55, 20)
        Me.Button3F.TabIndex = 20
        Me.Button3F.Text = "Clear"
        Me.Button3F.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(160, 9)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(37, 13)
        Me.Label30.TabIndex = 19
        Me.Label30.Text = "Folling"
        '
        'txtG1F
        '
        Me.txtG1F.BackColor = System.Drawing.Color.White
        Me.txtG1F.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtG1F.Location = New System.Drawing.Point(153, 50)
        Me.txtG1F.MaxLength = 12
        Me.txtG1F.Name = "txtG1F"
        Me.txtG1F.Size = New System.Drawing.Size(50, 20)
        Me.txtG1F.TabIndex = 18
        '
        'txtK1F
        '
        Me.txtK1F.BackColor = System.Drawing.Color.White
        Me.txtK1F.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtK1F.Location = New System.Drawing.Point(153, 25)
        Me.txtK1F.MaxLength = 12
        Me.txtK1F.Name = "txtK1F"
        Me.txtK1F.Size = New System.Drawing.Size(50, 20)
        Me.txtK1F.TabIndex = 17
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(119, 54)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(31, 13)
        Me.Label28.TabIndex = 16
        Me.Label28.Text = "(232)"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(119, 27)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(31, 13)
        Me.Label29.TabIndex = 15
        Me.Label29.Text = "(229)"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(67, 8)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(36, 13)
        Me.Label27.TabIndex = 10
        Me.Label27.Text = "Rising"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(54, 103)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(55, 20)
        Me.Button4.TabIndex = 7
        Me.Button4.Text = "Restore"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(54, 77)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(55, 20)
        Me.Button3.TabIndex = 6
        Me.Button3.Text = "Clear"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'txtG1
        '
        Me.txtG1.BackColor = System.Drawing.Color.White
        Me.txtG1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtG1.Location = New System.Drawing.Point(59, 51)
        Me.txtG1.MaxLength = 12
        Me.txtG1.Name = "txtG1"
        Me.txtG1.Size = New System.Drawing.Size(50, 20)
        Me.txtG1.TabIndex = 5
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 54)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "G[1] (226)"
        '
        'txtK1
        '
        Me.txtK1.BackColor = System.Drawing.Color.White
        Me.txtK1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtK1.Location = New System.Drawing.Point(59, 24)
        Me.txtK1.MaxLength = 12
        Me.txtK1.Name = "txtK1"
        Me.txtK1.Size = New System.Drawing.Size(50, 20)
        Me.txtK1.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 27)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "K[1] (223)"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Button2F)
        Me.GroupBox2.Controls.Add(Me.Button1F)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.txtG0F)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.txtK0F)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.txtG0)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txtK0)
        Me.GroupBox2.Controls.Add(Me.Button2)
        Me.GroupBox2.Controls.Add(Me.Button1)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 19)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(209, 130)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Short Lag"
        '
        'Button2F
        '
        Me.Button2F.Location = New System.Drawing.Point(148, 103)
        Me.Button2F.Name = "Button2F"
        Me.Button2F.Size = New System.Drawing.Size(55, 20)
        Me.Button2F.TabIndex = 16
        Me.Button2F.Text = "Restore"
        Me.Button2F.UseVisualStyleBackColor = True
        '
        'Button1F
        '
        Me.Button1F.Location = New System.Drawing.Point(148, 77)
        Me.Button1F.Name = "Button1F"
        Me.Button1F.Size = New System.Drawing.Size(55, 20)
        Me.Button1F.TabIndex = 15
        Me.Button1F.Text = "Clear"
        Me.Button1F.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(119, 53)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(31, 13)
        Me.Label26.TabIndex = 14
        Me.Label26.Text = "(231)"
        '
        'txtG0F
        '
        Me.txtG0F.BackColor = System.Drawing.Color.White
        Me.txtG0F.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtG0F.Location = New System.Drawing.Point(153, 51)
        Me.txtG0F.MaxLength = 12
        Me.txtG0F.Name = "txtG0F"
        Me.txtG0F.Size = New System.Drawing.Size(50, 20)
        Me.txtG0F.TabIndex = 13
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(160, 8)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(37, 13)
        Me.Label25.TabIndex = 12
        Me.Label25.Text = "Folling"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(119, 26)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(31, 13)
        Me.Label24.TabIndex = 11
        Me.Label24.Text = "(228)"
        '
        'txtK0F
        '
        Me.txtK0F.BackColor = System.Drawing.Color.White
        Me.txtK0F.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtK0F.Location = New System.Drawing.Point(153, 24)
        Me.txtK0F.MaxLength = 12
        Me.txtK0F.Name = "txtK0F"
        Me.txtK0F.Size = New System.Drawing.Size(50, 20)
        Me.txtK0F.TabIndex = 10
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(67, 8)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(36, 13)
        Me.Label23.TabIndex = 9
        Me.Label23.Text = "Rising"
        '
        'txtG0
        '
        Me.txtG0.BackColor = System.Drawing.Color.White
        Me.txtG0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtG0.Location = New System.Drawing.Point(59, 51)
        Me.txtG0.MaxLength = 12
        Me.txtG0.Name = "txtG0"
        Me.txtG0.Size = New System.Drawing.Size(50, 20)
        Me.txtG0.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(54, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "G[0] (225)"
        '
        'txtK0
        '
        Me.txtK0.BackColor = System.Drawing.Color.White
        Me.txtK0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtK0.Location = New System.Drawing.Point(59, 24)
        Me.txtK0.MaxLength = 12
        Me.txtK0.Name = "txtK0"
        Me.txtK0.Size = New System.Drawing.Size(50, 20)
        Me.txtK0.TabIndex = 6
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(54, 103)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(55, 20)
        Me.Button2.TabIndex = 5
        Me.Button2.Text = "Restore"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(54, 77)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(55, 20)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Clear"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "K[0] (222)"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Chart1)
        Me.GroupBox5.Controls.Add(Me.txtPI_Data)
        Me.GroupBox5.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox5.Controls.Add(Me.lblTimeMax)
        Me.GroupBox5.Controls.Add(Me.lblTimeMin)
        Me.GroupBox5.Location = New System.Drawing.Point(233, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(791, 474)
        Me.GroupBox5.TabIndex = 1
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Process Data"
        '
        'Chart1
        '
        ChartArea1.Name = "ChartArea1"
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Legend1.Name = "Legend1"
        Me.Chart1.Legends.Add(Legend1)
        Me.Chart1.Location = New System.Drawing.Point(230, 98)
        Me.Chart1.Name = "Chart1"
        Series1.ChartArea = "ChartArea1"
        Series1.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series1.IsVisibleInLegend = False
        Series1.Legend = "Legend1"
        Series1.MarkerColor = System.Drawing.Color.White
        Series1.Name = "Series1"
        Series1.Points.Add(DataPoint1)
        Series1.XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Int32
        Series1.YValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Double
        Series2.ChartArea = "ChartArea1"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series2.IsVisibleInLegend = False
        Series2.Legend = "Legend1"
        Series2.Name = "Series2"
        Series3.ChartArea = "ChartArea1"
        Series3.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Line
        Series3.IsVisibleInLegend = False
        Series3.Legend = "Legend1"
        Series3.Name = "Series3"
        Me.Chart1.Series.Add(Series1)
        Me.Chart1.Series.Add(Series2)
        Me.Chart1.Series.Add(Series3)
        Me.Chart1.Size = New System.Drawing.Size(555, 357)
        Me.Chart1.TabIndex = 11
        Me.Chart1.Text = "Chart1"
        Title1.Name = "Title1"
        Title1.Text = "Flow vs Time"
        Me.Chart1.Titles.Add(Title1)
        '
        'txtPI_Data
        '
        Me.txtPI_Data.BackColor = System.Drawing.Color.White
        Me.txtPI_Data.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtPI_Data.Location = New System.Drawing.Point(6, 16)
        Me.txtPI_Data.Name = "txtPI_Data"
        Me.txtPI_Data.ReadOnly = True
        Me.txtPI_Data.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.txtPI_Data.Size = New System.Drawing.Size(218, 439)
        Me.txtPI_Data.TabIndex = 10
        Me.txtPI_Data.Text = ""
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel1.ColumnCount = 7
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 13.32528!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.47389!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.31335!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 15.28046!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 13.73308!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 13.9265!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 14.89362!))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(252, 21)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 2
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.63291!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 49.36709!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(518, 52)
        Me.TableLayoutPanel1.TabIndex = 8
        '
        'lblTimeMax
        '
        Me.lblTimeMax.AutoSize = True
        Me.lblTimeMax.Location = New System.Drawing.Point(557, 74)
        Me.lblTimeMax.Name = "lblTimeMax"
        Me.lblTimeMax.Size = New System.Drawing.Size(53, 13)
        Me.lblTimeMax.TabIndex = 6
        Me.lblTimeMax.Text = "Time Max"
        '
        'lblTimeMin
        '
        Me.lblTimeMin.AutoSize = True
        Me.lblTimeMin.Location = New System.Drawing.Point(474, 74)
        Me.lblTimeMin.Name = "lblTimeMin"
        Me.lblTimeMin.Size = New System.Drawing.Size(50, 13)
        Me.lblTimeMin.TabIndex = 5
        Me.lblTimeMin.Text = "Time Min"
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(311, 572)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 10
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.RadioButton2)
        Me.GroupBox6.Controls.Add(Me.RadioButton1)
        Me.GroupBox6.Location = New System.Drawing.Point(2, 473)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(94, 74)
        Me.GroupBox6.TabIndex = 11
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "DRC Mode"
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(6, 42)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(47, 17)
        Me.RadioButton2.TabIndex = 13
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Auto"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(6, 19)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(60, 17)
        Me.RadioButton1.TabIndex = 12
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Manual"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'cmdRunStopDRC
        '
        Me.cmdRunStopDRC.Location = New System.Drawing.Point(111, 572)
        Me.cmdRunStopDRC.Name = "cmdRunStopDRC"
        Me.cmdRunStopDRC.Size = New System.Drawing.Size(77, 23)
        Me.cmdRunStopDRC.TabIndex = 12
        Me.cmdRunStopDRC.Text = "Run DRC"
        Me.cmdRunStopDRC.UseVisualStyleBackColor = True
        '
        'lblSensAver
        '
        Me.lblSensAver.BackColor = System.Drawing.Color.White
        Me.lblSensAver.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSensAver.Location = New System.Drawing.Point(111, 489)
        Me.lblSensAver.Name = "lblSensAver"
        Me.lblSensAver.Size = New System.Drawing.Size(77, 20)
        Me.lblSensAver.TabIndex = 13
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(102, 473)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(98, 13)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "SensorAvg(Counts)"
        '
        'Timer1
        '
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.RadioButton5)
        Me.GroupBox7.Controls.Add(Me.RadioButton4)
        Me.GroupBox7.Controls.Add(Me.RadioButton3)
        Me.GroupBox7.Location = New System.Drawing.Point(206, 481)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(99, 90)
        Me.GroupBox7.TabIndex = 15
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "DRC Span (sec)"
        '
        'RadioButton5
        '
        Me.RadioButton5.AutoSize = True
        Me.RadioButton5.Location = New System.Drawing.Point(12, 65)
        Me.RadioButton5.Name = "RadioButton5"
        Me.RadioButton5.Size = New System.Drawing.Size(43, 17)
        Me.RadioButton5.TabIndex = 2
        Me.RadioButton5.TabStop = True
        Me.RadioButton5.Text = "180"
        Me.RadioButton5.UseVisualStyleBackColor = True
        '
        'RadioButton4
        '
        Me.RadioButton4.AutoSize = True
        Me.RadioButton4.Location = New System.Drawing.Point(12, 42)
        Me.RadioButton4.Name = "RadioButton4"
        Me.RadioButton4.Size = New System.Drawing.Size(43, 17)
        Me.RadioButton4.TabIndex = 1
        Me.RadioButton4.TabStop = True
        Me.RadioButton4.Text = "120"
        Me.RadioButton4.UseVisualStyleBackColor = True
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(12, 19)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(37, 17)
        Me.RadioButton3.TabIndex = 0
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "60"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'txtTarget
        '
        Me.txtTarget.BackColor = System.Drawing.Color.White
        Me.txtTarget.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtTarget.Location = New System.Drawing.Point(19, 566)
        Me.txtTarget.MaxLength = 12
        Me.txtTarget.Name = "txtTarget"
        Me.txtTarget.Size = New System.Drawing.Size(62, 20)
        Me.txtTarget.TabIndex = 16
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(7, 550)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(93, 13)
        Me.Label14.TabIndex = 17
        Me.Label14.Text = "Target Flow (%FS)"
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(311, 491)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(73, 23)
        Me.btnPrint.TabIndex = 18
        Me.btnPrint.Text = "Print Chart"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnPrintForm
        '
        Me.btnPrintForm.Location = New System.Drawing.Point(311, 535)
        Me.btnPrintForm.Name = "btnPrintForm"
        Me.btnPrintForm.Size = New System.Drawing.Size(72, 23)
        Me.btnPrintForm.TabIndex = 19
        Me.btnPrintForm.Text = "Print Form"
        Me.btnPrintForm.UseVisualStyleBackColor = True
        '
        'PrintForm1
        '
        Me.PrintForm1.DocumentName = "document"
        Me.PrintForm1.Form = Me
        Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPrinter
        Me.PrintForm1.PrinterSettings = CType(resources.GetObject("PrintForm1.PrinterSettings"), System.Drawing.Printing.PrinterSettings)
        Me.PrintForm1.PrintFileName = Nothing
        '
        'Timer2
        '
        Me.Timer2.Interval = 500
        '
        'GrpBoxAT
        '
        Me.GrpBoxAT.Controls.Add(Me.Label22)
        Me.GrpBoxAT.Controls.Add(Me.Label21)
        Me.GrpBoxAT.Controls.Add(Me.lbNumberOverLimitPrev)
        Me.GrpBoxAT.Controls.Add(Me.lbNumberOverLimit)
        Me.GrpBoxAT.Controls.Add(Me.Label20)
        Me.GrpBoxAT.Controls.Add(Me.lbMinOverPrior)
        Me.GrpBoxAT.Controls.Add(Me.lbMaxOverPrior)
        Me.GrpBoxAT.Controls.Add(Me.lbMinOver)
        Me.GrpBoxAT.Controls.Add(Me.lbMaxOver)
        Me.GrpBoxAT.Controls.Add(Me.Label19)
        Me.GrpBoxAT.Controls.Add(Me.Label18)
        Me.GrpBoxAT.Controls.Add(Me.Label17)
        Me.GrpBoxAT.Controls.Add(Me.NumericUpDown2)
        Me.GrpBoxAT.Controls.Add(Me.Label10)
        Me.GrpBoxAT.Controls.Add(Me.rtbATParameters)
        Me.GrpBoxAT.Controls.Add(Me.GroupBox8)
        Me.GrpBoxAT.Controls.Add(Me.ProgressBar1)
        Me.GrpBoxAT.Controls.Add(Me.lbAutoTuneStatus)
        Me.GrpBoxAT.Controls.Add(Me.Label7)
        Me.GrpBoxAT.Location = New System.Drawing.Point(394, 473)
        Me.GrpBoxAT.Name = "GrpBoxAT"
        Me.GrpBoxAT.Size = New System.Drawing.Size(554, 119)
        Me.GrpBoxAT.TabIndex = 20
        Me.GrpBoxAT.TabStop = False
        Me.GrpBoxAT.Text = "DRC Auto Tuning"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(507, 34)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(28, 13)
        Me.Label22.TabIndex = 44
        Me.Label22.Text = "Prior"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(455, 34)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(41, 13)
        Me.Label21.TabIndex = 43
        Me.Label21.Text = "Current"
        '
        'lbNumberOverLimitPrev
        '
        Me.lbNumberOverLimitPrev.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbNumberOverLimitPrev.ForeColor = System.Drawing.Color.Blue
        Me.lbNumberOverLimitPrev.Location = New System.Drawing.Point(505, 50)
        Me.lbNumberOverLimitPrev.Name = "lbNumberOverLimitPrev"
        Me.lbNumberOverLimitPrev.Size = New System.Drawing.Size(45, 16)
        Me.lbNumberOverLimitPrev.TabIndex = 42
        '
        'lbNumberOverLimit
        '
        Me.lbNumberOverLimit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbNumberOverLimit.Location = New System.Drawing.Point(455, 50)
        Me.lbNumberOverLimit.Name = "lbNumberOverLimit"
        Me.lbNumberOverLimit.Size = New System.Drawing.Size(45, 16)
        Me.lbNumberOverLimit.TabIndex = 41
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(268, 53)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(0, 13)
        Me.Label20.TabIndex = 40
        '
        'lbMinOverPrior
        '
        Me.lbMinOverPrior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbMinOverPrior.ForeColor = System.Drawing.Color.Blue
        Me.lbMinOverPrior.Location = New System.Drawing.Point(505, 96)
        Me.lbMinOverPrior.Name = "lbMinOverPrior"
        Me.lbMinOverPrior.Size = New System.Drawing.Size(45, 16)
        Me.lbMinOverPrior.TabIndex = 39
        '
        'lbMaxOverPrior
        '
        Me.lbMaxOverPrior.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbMaxOverPrior.ForeColor = System.Drawing.Color.Blue
        Me.lbMaxOverPrior.Location = New System.Drawing.Point(505, 74)
        Me.lbMaxOverPrior.Name = "lbMaxOverPrior"
        Me.lbMaxOverPrior.Size = New System.Drawing.Size(45, 16)
        Me.lbMaxOverPrior.TabIndex = 38
        '
        'lbMinOver
        '
        Me.lbMinOver.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbMinOver.ForeColor = System.Drawing.Color.Red
        Me.lbMinOver.Location = New System.Drawing.Point(455, 97)
        Me.lbMinOver.Name = "lbMinOver"
        Me.lbMinOver.Size = New System.Drawing.Size(45, 16)
        Me.lbMinOver.TabIndex = 37
        '
        'lbMaxOver
        '
        Me.lbMaxOver.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbMaxOver.ForeColor = System.Drawing.Color.Red
        Me.lbMaxOver.Location = New System.Drawing.Point(455, 74)
        Me.lbMaxOver.Name = "lbMaxOver"
        Me.lbMaxOver.Size = New System.Drawing.Size(45, 16)
        Me.lbMaxOver.TabIndex = 36
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(426, 51)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(31, 13)
        Me.Label19.TabIndex = 35
        Me.Label19.Text = "OL#:"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(426, 99)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(27, 13)
        Me.Label18.TabIndex = 34
        Me.Label18.Text = "Min:"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(426, 75)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(30, 13)
        Me.Label17.TabIndex = 33
        Me.Label17.Text = "Max:"
        '
        'NumericUpDown2
        '
        Me.NumericUpDown2.Location = New System.Drawing.Point(486, 13)
        Me.NumericUpDown2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown2.Name = "NumericUpDown2"
        Me.NumericUpDown2.Size = New System.Drawing.Size(44, 20)
        Me.NumericUpDown2.TabIndex = 26
        Me.NumericUpDown2.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(432, 16)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(54, 13)
        Me.Label10.TabIndex = 25
        Me.Label10.Text = "Run Limit:"
        '
        'rtbATParameters
        '
        Me.rtbATParameters.BackColor = System.Drawing.Color.White
        Me.rtbATParameters.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbATParameters.Location = New System.Drawing.Point(210, 38)
        Me.rtbATParameters.Name = "rtbATParameters"
        Me.rtbATParameters.ReadOnly = True
        Me.rtbATParameters.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.rtbATParameters.Size = New System.Drawing.Size(214, 75)
        Me.rtbATParameters.TabIndex = 24
        Me.rtbATParameters.Text = ""
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.Label16)
        Me.GroupBox8.Controls.Add(Me.Label15)
        Me.GroupBox8.Controls.Add(Me.numZLimit)
        Me.GroupBox8.Controls.Add(Me.Label12)
        Me.GroupBox8.Controls.Add(Me.Label11)
        Me.GroupBox8.Controls.Add(Me.numZFC)
        Me.GroupBox8.Controls.Add(Me.Label9)
        Me.GroupBox8.Controls.Add(Me.Label8)
        Me.GroupBox8.Controls.Add(Me.lbTimerCnt)
        Me.GroupBox8.Controls.Add(Me.lbZeroAccum)
        Me.GroupBox8.Location = New System.Drawing.Point(9, 38)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(195, 76)
        Me.GroupBox8.TabIndex = 23
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Zero Status"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(91, 48)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(28, 13)
        Me.Label16.TabIndex = 32
        Me.Label16.Text = "Limit"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(167, 49)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(26, 13)
        Me.Label15.TabIndex = 31
        Me.Label15.Text = "Sec"
        '
        'numZLimit
        '
        Me.numZLimit.Location = New System.Drawing.Point(123, 46)
        Me.numZLimit.Maximum = New Decimal(New Integer() {180, 0, 0, 0})
        Me.numZLimit.Minimum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.numZLimit.Name = "numZLimit"
        Me.numZLimit.Size = New System.Drawing.Size(42, 20)
        Me.numZLimit.TabIndex = 30
        Me.numZLimit.Value = New Decimal(New Integer() {90, 0, 0, 0})
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(167, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(26, 13)
        Me.Label12.TabIndex = 29
        Me.Label12.Text = "Sec"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(92, 18)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(30, 13)
        Me.Label11.TabIndex = 28
        Me.Label11.Text = "ZFC:"
        '
        'numZFC
        '
        Me.numZFC.Location = New System.Drawing.Point(123, 16)
        Me.numZFC.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.numZFC.Name = "numZFC"
        Me.numZFC.Size = New System.Drawing.Size(42, 20)
        Me.numZFC.TabIndex = 27
        Me.numZFC.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(2, 47)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(33, 13)
        Me.Label9.TabIndex = 26
        Me.Label9.Text = "Time:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(2, 19)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 25
        Me.Label8.Text = "Counts"
        '
        'lbTimerCnt
        '
        Me.lbTimerCnt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbTimerCnt.Location = New System.Drawing.Point(42, 46)
        Me.lbTimerCnt.Name = "lbTimerCnt"
        Me.lbTimerCnt.Size = New System.Drawing.Size(40, 16)
        Me.lbTimerCnt.TabIndex = 23
        '
        'lbZeroAccum
        '
        Me.lbZeroAccum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbZeroAccum.Location = New System.Drawing.Point(42, 18)
        Me.lbZeroAccum.Name = "lbZeroAccum"
        Me.lbZeroAccum.Size = New System.Drawing.Size(40, 16)
        Me.lbZeroAccum.TabIndex = 21
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(251, 18)
        Me.ProgressBar1.Maximum = 21
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(173, 10)
        Me.ProgressBar1.TabIndex = 21
        '
        'lbAutoTuneStatus
        '
        Me.lbAutoTuneStatus.BackColor = System.Drawing.Color.White
        Me.lbAutoTuneStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lbAutoTuneStatus.Location = New System.Drawing.Point(44, 15)
        Me.lbAutoTuneStatus.Name = "lbAutoTuneStatus"
        Me.lbAutoTuneStatus.Size = New System.Drawing.Size(382, 16)
        Me.lbAutoTuneStatus.TabIndex = 19
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(6, 15)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(40, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "Status:"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(102, 517)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(91, 13)
        Me.Label35.TabIndex = 21
        Me.Label35.Text = "Flow Rate [%F.S.]"
        '
        'lblFlowRatePFS
        '
        Me.lblFlowRatePFS.BackColor = System.Drawing.Color.White
        Me.lblFlowRatePFS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFlowRatePFS.Location = New System.Drawing.Point(111, 535)
        Me.lblFlowRatePFS.Name = "lblFlowRatePFS"
        Me.lblFlowRatePFS.Size = New System.Drawing.Size(77, 20)
        Me.lblFlowRatePFS.TabIndex = 22
        Me.lblFlowRatePFS.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'DRC_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1030, 605)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblFlowRatePFS)
        Me.Controls.Add(Me.Label35)
        Me.Controls.Add(Me.GrpBoxAT)
        Me.Controls.Add(Me.btnPrintForm)
        Me.Controls.Add(Me.btnPrint)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtTarget)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblSensAver)
        Me.Controls.Add(Me.cmdRunStopDRC)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "DRC_Form"
        Me.Text = "Dynamic Response Compensation [DRC] Tuning"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GrpBoxAT.ResumeLayout(False)
        Me.GrpBoxAT.PerformLayout()
        CType(Me.NumericUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        CType(Me.numZLimit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numZFC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents txtG2 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtK2 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents txtPI_Data As System.Windows.Forms.RichTextBox
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblTimeMax As System.Windows.Forms.Label
    Friend WithEvents lblTimeMin As System.Windows.Forms.Label
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents cmdRunStopDRC As System.Windows.Forms.Button
    Friend WithEvents lblSensAver As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents txtTarget As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents btnPrintForm As System.Windows.Forms.Button
    Friend WithEvents PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents GrpBoxAT As System.Windows.Forms.GroupBox
    Friend WithEvents lbNumberOverLimit As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents lbMinOverPrior As System.Windows.Forms.Label
    Friend WithEvents lbMaxOverPrior As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents rtbATParameters As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents numZLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents numZFC As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents lbTimerCnt As System.Windows.Forms.Label
    Friend WithEvents lbZeroAccum As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lbAutoTuneStatus As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label

End Class
