<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UGT_Import
    Inherits System.Windows.Forms.Form

    'Форма переопределяет dispose для очистки списка компонентов.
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

    'Является обязательной для конструктора форм Windows Forms
    Private components As System.ComponentModel.IContainer

    'Примечание: следующая процедура является обязательной для конструктора форм Windows Forms
    'Для ее изменения используйте конструктор форм Windows Form.  
    'Не изменяйте ее в редакторе исходного кода.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.lblError = New System.Windows.Forms.Label()
        Me.lblSN = New System.Windows.Forms.Label()
        Me.lblModel = New System.Windows.Forms.Label()
        Me.lblNFS = New System.Windows.Forms.Label()
        Me.lblRFE = New System.Windows.Forms.Label()
        Me.lblRFEConfig = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(5, 5)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(389, 451)
        Me.TextBox1.TabIndex = 1
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(426, 276)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 37)
        Me.Button4.TabIndex = 14
        Me.Button4.Text = "Print"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(425, 215)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(75, 37)
        Me.Button3.TabIndex = 13
        Me.Button3.Text = "Open File"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(425, 413)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 38)
        Me.Button2.TabIndex = 12
        Me.Button2.Text = "Cancel"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(426, 339)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 38)
        Me.Button1.TabIndex = 11
        Me.Button1.Text = "Up Load"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(28, 488)
        Me.ProgressBar1.Maximum = 219
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(472, 10)
        Me.ProgressBar1.Step = 1
        Me.ProgressBar1.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(101, 469)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(330, 16)
        Me.Label2.TabIndex = 16
        Me.Label2.Text = "Uploading Parameters to EEPROM. Please Standby..."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(480, 465)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 17
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'lblError
        '
        Me.lblError.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblError.ForeColor = System.Drawing.Color.Red
        Me.lblError.Location = New System.Drawing.Point(400, 9)
        Me.lblError.Name = "lblError"
        Me.lblError.Size = New System.Drawing.Size(128, 19)
        Me.lblError.TabIndex = 18
        Me.lblError.Text = "Read Error Counter:"
        Me.lblError.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSN
        '
        Me.lblSN.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblSN.ForeColor = System.Drawing.Color.Black
        Me.lblSN.Location = New System.Drawing.Point(400, 61)
        Me.lblSN.Name = "lblSN"
        Me.lblSN.Size = New System.Drawing.Size(128, 19)
        Me.lblSN.TabIndex = 19
        Me.lblSN.Text = "S/N:"
        Me.lblSN.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblModel
        '
        Me.lblModel.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblModel.ForeColor = System.Drawing.Color.Black
        Me.lblModel.Location = New System.Drawing.Point(400, 90)
        Me.lblModel.Name = "lblModel"
        Me.lblModel.Size = New System.Drawing.Size(128, 19)
        Me.lblModel.TabIndex = 20
        Me.lblModel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNFS
        '
        Me.lblNFS.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblNFS.ForeColor = System.Drawing.Color.Black
        Me.lblNFS.Location = New System.Drawing.Point(400, 121)
        Me.lblNFS.Name = "lblNFS"
        Me.lblNFS.Size = New System.Drawing.Size(128, 19)
        Me.lblNFS.TabIndex = 21
        Me.lblNFS.Text = "Nominal FS:"
        Me.lblNFS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRFE
        '
        Me.lblRFE.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblRFE.ForeColor = System.Drawing.Color.Black
        Me.lblRFE.Location = New System.Drawing.Point(400, 149)
        Me.lblRFE.Name = "lblRFE"
        Me.lblRFE.Size = New System.Drawing.Size(128, 19)
        Me.lblRFE.TabIndex = 22
        Me.lblRFE.Text = "RFE Style:"
        Me.lblRFE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRFEConfig
        '
        Me.lblRFEConfig.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lblRFEConfig.ForeColor = System.Drawing.Color.Black
        Me.lblRFEConfig.Location = New System.Drawing.Point(400, 178)
        Me.lblRFEConfig.Name = "lblRFEConfig"
        Me.lblRFEConfig.Size = New System.Drawing.Size(128, 19)
        Me.lblRFEConfig.TabIndex = 23
        Me.lblRFEConfig.Text = "RFE Configuration:"
        Me.lblRFEConfig.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(400, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(126, 13)
        Me.Label3.TabIndex = 24
        Me.Label3.Text = "Actual Meter Parameters:"
        '
        'UGT_Import
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(532, 501)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblRFEConfig)
        Me.Controls.Add(Me.lblRFE)
        Me.Controls.Add(Me.lblNFS)
        Me.Controls.Add(Me.lblModel)
        Me.Controls.Add(Me.lblSN)
        Me.Controls.Add(Me.lblError)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "UGT_Import"
        Me.Text = "User Gas Table: Import"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblError As System.Windows.Forms.Label
    Friend WithEvents lblSN As System.Windows.Forms.Label
    Friend WithEvents lblModel As System.Windows.Forms.Label
    Friend WithEvents lblNFS As System.Windows.Forms.Label
    Friend WithEvents lblRFE As System.Windows.Forms.Label
    Friend WithEvents lblRFEConfig As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
