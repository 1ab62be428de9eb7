<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HW_RS485Find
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
        Me.components = New System.ComponentModel.Container()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblProg = New System.Windows.Forms.Label()
        Me.lblNotify = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.btnStartSearch = New System.Windows.Forms.Button()
        Me.lblReply = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblAsqAddress = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblNotify1 = New System.Windows.Forms.Label()
        Me.btnChangeAddress = New System.Windows.Forms.Button()
        Me.txtCurrAddress = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.RadioButton2 = New System.Windows.Forms.RadioButton()
        Me.RadioButton1 = New System.Windows.Forms.RadioButton()
        Me.txtNewAddress = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        'btnCancel
        Me.btnCancel.Location = New System.Drawing.Point(546, 337)
        Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(112, 35)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.lblProg)
        Me.GroupBox1.Controls.Add(Me.lblNotify)
        Me.GroupBox1.Controls.Add(Me.ProgressBar1)
        Me.GroupBox1.Controls.Add(Me.btnStartSearch)
        Me.GroupBox1.Controls.Add(Me.lblReply)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblAsqAddress)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 18)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Size = New System.Drawing.Size(640, 157)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Searche RS-485 Address"
        'lblProg
        Me.lblProg.AutoSize = True
        Me.lblProg.Location = New System.Drawing.Point(555, 108)
        Me.lblProg.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblProg.Name = "lblProg"
        Me.lblProg.Size = New System.Drawing.Size(49, 20)
        Me.lblProg.TabIndex = 8
        Me.lblProg.Text = "0.0 %"
        'lblNotify
        Me.lblNotify.AutoSize = True
        Me.lblNotify.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotify.ForeColor = System.Drawing.Color.Red
        Me.lblNotify.Location = New System.Drawing.Point(110, 97)
        Me.lblNotify.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNotify.Name = "lblNotify"
        Me.lblNotify.Size = New System.Drawing.Size(398, 29)
        Me.lblNotify.TabIndex = 7
        Me.lblNotify.Text = "SMVI H/W Address is NOT FOUND!"
        'ProgressBar1
        Me.ProgressBar1.Location = New System.Drawing.Point(14, 132)
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ProgressBar1.Maximum = 255
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(604, 15)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 6
        'btnStartSearch
        Me.btnStartSearch.Location = New System.Drawing.Point(506, 45)
        Me.btnStartSearch.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnStartSearch.Name = "btnStartSearch"
        Me.btnStartSearch.Size = New System.Drawing.Size(112, 35)
        Me.btnStartSearch.TabIndex = 5
        Me.btnStartSearch.Text = "Start"
        Me.btnStartSearch.UseVisualStyleBackColor = True
        'lblReply
        Me.lblReply.BackColor = System.Drawing.Color.White
        Me.lblReply.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblReply.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblReply.Location = New System.Drawing.Point(366, 38)
        Me.lblReply.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblReply.Name = "lblReply"
        Me.lblReply.Size = New System.Drawing.Size(104, 34)
        Me.lblReply.TabIndex = 4
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(255, 46)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(105, 20)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Device Reply:"
        'lblAsqAddress
        Me.lblAsqAddress.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblAsqAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAsqAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAsqAddress.Location = New System.Drawing.Point(158, 38)
        Me.lblAsqAddress.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAsqAddress.Name = "lblAsqAddress"
        Me.lblAsqAddress.Size = New System.Drawing.Size(60, 34)
        Me.lblAsqAddress.TabIndex = 1
        Me.lblAsqAddress.Text = "00"
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 51)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(139, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Acquired Address:"
        'Timer1
        Me.Timer1.Interval = 250
        'GroupBox2
        Me.GroupBox2.Controls.Add(Me.lblNotify1)
        Me.GroupBox2.Controls.Add(Me.btnChangeAddress)
        Me.GroupBox2.Controls.Add(Me.txtCurrAddress)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.RadioButton2)
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Controls.Add(Me.txtNewAddress)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(18, 200)
        Me.GroupBox2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox2.Size = New System.Drawing.Size(519, 197)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Change H/W RS-485 Address"
        'lblNotify1
        Me.lblNotify1.AutoSize = True
        Me.lblNotify1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNotify1.ForeColor = System.Drawing.Color.Red
        Me.lblNotify1.Location = New System.Drawing.Point(9, 142)
        Me.lblNotify1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblNotify1.Name = "lblNotify1"
        Me.lblNotify1.Size = New System.Drawing.Size(317, 29)
        Me.lblNotify1.TabIndex = 8
        Me.lblNotify1.Text = "Success: New Address is 11"
        'btnChangeAddress
        Me.btnChangeAddress.Location = New System.Drawing.Point(342, 137)
        Me.btnChangeAddress.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnChangeAddress.Name = "btnChangeAddress"
        Me.btnChangeAddress.Size = New System.Drawing.Size(152, 35)
        Me.btnChangeAddress.TabIndex = 7
        Me.btnChangeAddress.Text = "Change Address"
        Me.btnChangeAddress.UseVisualStyleBackColor = True
        'txtCurrAddress
        Me.txtCurrAddress.BackColor = System.Drawing.Color.White
        Me.txtCurrAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCurrAddress.Location = New System.Drawing.Point(142, 100)
        Me.txtCurrAddress.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtCurrAddress.MaxLength = 2
        Me.txtCurrAddress.Name = "txtCurrAddress"
        Me.txtCurrAddress.Size = New System.Drawing.Size(60, 26)
        Me.txtCurrAddress.TabIndex = 6
        'Label4
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 105)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(129, 20)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "Current Address:"
        'RadioButton2
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(268, 78)
        Me.RadioButton2.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(183, 24)
        Me.RadioButton2.TabIndex = 4
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Use Current Address"
        Me.RadioButton2.UseVisualStyleBackColor = True
        'RadioButton1
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(268, 43)
        Me.RadioButton1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(197, 24)
        Me.RadioButton1.TabIndex = 3
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Use Global Addressing"
        Me.RadioButton1.UseVisualStyleBackColor = True
        'txtNewAddress
        Me.txtNewAddress.BackColor = System.Drawing.Color.White
        Me.txtNewAddress.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNewAddress.Location = New System.Drawing.Point(142, 42)
        Me.txtNewAddress.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtNewAddress.MaxLength = 2
        Me.txtNewAddress.Name = "txtNewAddress"
        Me.txtNewAddress.Size = New System.Drawing.Size(60, 26)
        Me.txtNewAddress.TabIndex = 2
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 46)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(107, 20)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "New Address:"
        'Timer2
        Me.Timer2.Interval = 500
        'HW_RS485Find
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(676, 418)
        Me.ControlBox = False
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.Name = "HW_RS485Find"
        Me.Text = "H/W RS-485 Address Search / Change"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblAsqAddress As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnStartSearch As System.Windows.Forms.Button
    Friend WithEvents lblReply As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents lblNotify As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnChangeAddress As System.Windows.Forms.Button
    Friend WithEvents txtCurrAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtNewAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
    Friend WithEvents lblNotify1 As System.Windows.Forms.Label
    Friend WithEvents lblProg As System.Windows.Forms.Label
End Class
