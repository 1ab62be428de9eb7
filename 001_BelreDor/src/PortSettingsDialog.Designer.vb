<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PortSettingsDialog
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
        Me.lblPort = New System.Windows.Forms.Label()
        Me.cmbPort = New System.Windows.Forms.ComboBox()
        Me.lblBitRate = New System.Windows.Forms.Label()
        Me.cmbBitRate = New System.Windows.Forms.ComboBox()
        Me.lblHandshaking = New System.Windows.Forms.Label()
        Me.cmbHandshaking = New System.Windows.Forms.ComboBox()
        Me.lblInterfaceType = New System.Windows.Forms.Label()
        Me.cmbInterfaceType = New System.Windows.Forms.ComboBox()
        Me.chkOpenComPortOnStartup = New System.Windows.Forms.CheckBox()
        Me.chkMonitor = New System.Windows.Forms.CheckBox()
        Me.chkErrorRep = New System.Windows.Forms.CheckBox()
        Me.lblErrEventLimit = New System.Windows.Forms.Label()
        Me.numErrEventLimit = New System.Windows.Forms.NumericUpDown()
        Me.lblSampleInterval = New System.Windows.Forms.Label()
        Me.txtSampleInterval = New System.Windows.Forms.TextBox()
        Me.lblLogSampleInterval = New System.Windows.Forms.Label()
        Me.txtLogSampleInterval = New System.Windows.Forms.TextBox()
        Me.lblRxTimeOut = New System.Windows.Forms.Label()
        Me.txtRxTimeOut = New System.Windows.Forms.TextBox()
        Me.grpPILog = New System.Windows.Forms.GroupBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.CheckBox4 = New System.Windows.Forms.CheckBox()
        Me.CheckBox5 = New System.Windows.Forms.CheckBox()
        Me.CheckBox6 = New System.Windows.Forms.CheckBox()
        Me.CheckBox7 = New System.Windows.Forms.CheckBox()
        Me.CheckBox8 = New System.Windows.Forms.CheckBox()
        Me.CheckBox9 = New System.Windows.Forms.CheckBox()
        Me.CheckBox10 = New System.Windows.Forms.CheckBox()
        Me.CheckBox11 = New System.Windows.Forms.CheckBox()
        Me.CheckBox12 = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.numErrEventLimit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpPILog.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblPort
        '
        Me.lblPort.AutoSize = True
        Me.lblPort.Location = New System.Drawing.Point(12, 18)
        Me.lblPort.Text = "Port:"
        Me.lblPort.Name = "lblPort"
        '
        'cmbPort
        '
        Me.cmbPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPort.FormattingEnabled = True
        Me.cmbPort.Location = New System.Drawing.Point(160, 15)
        Me.cmbPort.Size = New System.Drawing.Size(120, 21)
        Me.cmbPort.Name = "cmbPort"
        '
        'lblBitRate
        '
        Me.lblBitRate.AutoSize = True
        Me.lblBitRate.Location = New System.Drawing.Point(12, 46)
        Me.lblBitRate.Text = "Bit rate:"
        Me.lblBitRate.Name = "lblBitRate"
        '
        'cmbBitRate
        '
        Me.cmbBitRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBitRate.FormattingEnabled = True
        Me.cmbBitRate.Location = New System.Drawing.Point(160, 43)
        Me.cmbBitRate.Size = New System.Drawing.Size(120, 21)
        Me.cmbBitRate.Name = "cmbBitRate"
        '
        'lblHandshaking
        '
        Me.lblHandshaking.AutoSize = True
        Me.lblHandshaking.Location = New System.Drawing.Point(12, 74)
        Me.lblHandshaking.Text = "Handshaking:"
        Me.lblHandshaking.Name = "lblHandshaking"
        '
        'cmbHandshaking
        '
        Me.cmbHandshaking.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHandshaking.FormattingEnabled = True
        Me.cmbHandshaking.Location = New System.Drawing.Point(160, 71)
        Me.cmbHandshaking.Size = New System.Drawing.Size(120, 21)
        Me.cmbHandshaking.Name = "cmbHandshaking"
        '
        'lblInterfaceType
        '
        Me.lblInterfaceType.AutoSize = True
        Me.lblInterfaceType.Location = New System.Drawing.Point(12, 102)
        Me.lblInterfaceType.Text = "Interface:"
        Me.lblInterfaceType.Name = "lblInterfaceType"
        '
        'cmbInterfaceType
        '
        Me.cmbInterfaceType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInterfaceType.FormattingEnabled = True
        Me.cmbInterfaceType.Location = New System.Drawing.Point(160, 99)
        Me.cmbInterfaceType.Size = New System.Drawing.Size(120, 21)
        Me.cmbInterfaceType.Name = "cmbInterfaceType"
        '
        'chkOpenComPortOnStartup
        '
        Me.chkOpenComPortOnStartup.AutoSize = True
        Me.chkOpenComPortOnStartup.Location = New System.Drawing.Point(12, 127)
        Me.chkOpenComPortOnStartup.Text = "Open port on start-up"
        Me.chkOpenComPortOnStartup.UseVisualStyleBackColor = True
        Me.chkOpenComPortOnStartup.Name = "chkOpenComPortOnStartup"
        '
        'chkMonitor
        '
        Me.chkMonitor.AutoSize = True
        Me.chkMonitor.Location = New System.Drawing.Point(12, 151)
        Me.chkMonitor.Text = "Show TX/RX monitor"
        Me.chkMonitor.UseVisualStyleBackColor = True
        Me.chkMonitor.Name = "chkMonitor"
        '
        'chkErrorRep
        '
        Me.chkErrorRep.AutoSize = True
        Me.chkErrorRep.Location = New System.Drawing.Point(12, 175)
        Me.chkErrorRep.Text = "Report communication errors"
        Me.chkErrorRep.UseVisualStyleBackColor = True
        Me.chkErrorRep.Name = "chkErrorRep"
        '
        'lblErrEventLimit
        '
        Me.lblErrEventLimit.AutoSize = True
        Me.lblErrEventLimit.Location = New System.Drawing.Point(12, 204)
        Me.lblErrEventLimit.Text = "Errors before report:"
        Me.lblErrEventLimit.Name = "lblErrEventLimit"
        '
        'numErrEventLimit
        '
        Me.numErrEventLimit.Location = New System.Drawing.Point(160, 201)
        Me.numErrEventLimit.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numErrEventLimit.Maximum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numErrEventLimit.Size = New System.Drawing.Size(60, 20)
        Me.numErrEventLimit.Value = New Decimal(New Integer() {3, 0, 0, 0})
        Me.numErrEventLimit.Name = "numErrEventLimit"
        '
        'lblSampleInterval
        '
        Me.lblSampleInterval.AutoSize = True
        Me.lblSampleInterval.Location = New System.Drawing.Point(12, 232)
        Me.lblSampleInterval.Text = "PV sample interval (ms):"
        Me.lblSampleInterval.Name = "lblSampleInterval"
        '
        'txtSampleInterval
        '
        Me.txtSampleInterval.Location = New System.Drawing.Point(160, 229)
        Me.txtSampleInterval.Size = New System.Drawing.Size(80, 20)
        Me.txtSampleInterval.Text = "250"
        Me.txtSampleInterval.Name = "txtSampleInterval"
        '
        'lblLogSampleInterval
        '
        Me.lblLogSampleInterval.AutoSize = True
        Me.lblLogSampleInterval.Location = New System.Drawing.Point(12, 260)
        Me.lblLogSampleInterval.Text = "Log sample interval (s):"
        Me.lblLogSampleInterval.Name = "lblLogSampleInterval"
        '
        'txtLogSampleInterval
        '
        Me.txtLogSampleInterval.Location = New System.Drawing.Point(160, 257)
        Me.txtLogSampleInterval.Size = New System.Drawing.Size(80, 20)
        Me.txtLogSampleInterval.Text = "1"
        Me.txtLogSampleInterval.Name = "txtLogSampleInterval"
        '
        'lblRxTimeOut
        '
        Me.lblRxTimeOut.AutoSize = True
        Me.lblRxTimeOut.Location = New System.Drawing.Point(12, 288)
        Me.lblRxTimeOut.Text = "Reply time-out (ms):"
        Me.lblRxTimeOut.Name = "lblRxTimeOut"
        '
        'txtRxTimeOut
        '
        Me.txtRxTimeOut.Location = New System.Drawing.Point(160, 285)
        Me.txtRxTimeOut.Size = New System.Drawing.Size(80, 20)
        Me.txtRxTimeOut.Text = "2000"
        Me.txtRxTimeOut.Name = "txtRxTimeOut"
        '
        'grpPILog
        '
        Me.grpPILog.Controls.Add(Me.CheckBox1)
        Me.grpPILog.Controls.Add(Me.CheckBox2)
        Me.grpPILog.Controls.Add(Me.CheckBox3)
        Me.grpPILog.Controls.Add(Me.CheckBox4)
        Me.grpPILog.Controls.Add(Me.CheckBox5)
        Me.grpPILog.Controls.Add(Me.CheckBox6)
        Me.grpPILog.Controls.Add(Me.CheckBox7)
        Me.grpPILog.Controls.Add(Me.CheckBox8)
        Me.grpPILog.Controls.Add(Me.CheckBox9)
        Me.grpPILog.Controls.Add(Me.CheckBox10)
        Me.grpPILog.Controls.Add(Me.CheckBox11)
        Me.grpPILog.Controls.Add(Me.CheckBox12)
        Me.grpPILog.Location = New System.Drawing.Point(300, 12)
        Me.grpPILog.Size = New System.Drawing.Size(170, 330)
        Me.grpPILog.Text = "PI log"
        Me.grpPILog.Name = "grpPILog"
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Location = New System.Drawing.Point(12, 20)
        Me.CheckBox1.Text = "Write log header"
        Me.CheckBox1.UseVisualStyleBackColor = True
        Me.CheckBox1.Name = "CheckBox1"
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Location = New System.Drawing.Point(12, 45)
        Me.CheckBox2.Text = "Mass Flow Rate"
        Me.CheckBox2.UseVisualStyleBackColor = True
        Me.CheckBox2.Name = "CheckBox2"
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Location = New System.Drawing.Point(12, 70)
        Me.CheckBox3.Text = "Vol. Flow Rate"
        Me.CheckBox3.UseVisualStyleBackColor = True
        Me.CheckBox3.Name = "CheckBox3"
        '
        'CheckBox4
        '
        Me.CheckBox4.AutoSize = True
        Me.CheckBox4.Location = New System.Drawing.Point(12, 95)
        Me.CheckBox4.Text = "Totalizer #1"
        Me.CheckBox4.UseVisualStyleBackColor = True
        Me.CheckBox4.Name = "CheckBox4"
        '
        'CheckBox5
        '
        Me.CheckBox5.AutoSize = True
        Me.CheckBox5.Location = New System.Drawing.Point(12, 120)
        Me.CheckBox5.Text = "Totalizer #2"
        Me.CheckBox5.UseVisualStyleBackColor = True
        Me.CheckBox5.Name = "CheckBox5"
        '
        'CheckBox6
        '
        Me.CheckBox6.AutoSize = True
        Me.CheckBox6.Location = New System.Drawing.Point(12, 145)
        Me.CheckBox6.Text = "Temperature"
        Me.CheckBox6.UseVisualStyleBackColor = True
        Me.CheckBox6.Name = "CheckBox6"
        '
        'CheckBox7
        '
        Me.CheckBox7.AutoSize = True
        Me.CheckBox7.Location = New System.Drawing.Point(12, 170)
        Me.CheckBox7.Text = "Pressure"
        Me.CheckBox7.UseVisualStyleBackColor = True
        Me.CheckBox7.Name = "CheckBox7"
        '
        'CheckBox8
        '
        Me.CheckBox8.AutoSize = True
        Me.CheckBox8.Location = New System.Drawing.Point(12, 195)
        Me.CheckBox8.Text = "F Alarm"
        Me.CheckBox8.UseVisualStyleBackColor = True
        Me.CheckBox8.Name = "CheckBox8"
        '
        'CheckBox9
        '
        Me.CheckBox9.AutoSize = True
        Me.CheckBox9.Location = New System.Drawing.Point(12, 220)
        Me.CheckBox9.Text = "T Alarm"
        Me.CheckBox9.UseVisualStyleBackColor = True
        Me.CheckBox9.Name = "CheckBox9"
        '
        'CheckBox10
        '
        Me.CheckBox10.AutoSize = True
        Me.CheckBox10.Location = New System.Drawing.Point(12, 245)
        Me.CheckBox10.Text = "P Alarm"
        Me.CheckBox10.UseVisualStyleBackColor = True
        Me.CheckBox10.Name = "CheckBox10"
        '
        'CheckBox11
        '
        Me.CheckBox11.AutoSize = True
        Me.CheckBox11.Location = New System.Drawing.Point(12, 270)
        Me.CheckBox11.Text = "A Events"
        Me.CheckBox11.UseVisualStyleBackColor = True
        Me.CheckBox11.Name = "CheckBox11"
        '
        'CheckBox12
        '
        Me.CheckBox12.AutoSize = True
        Me.CheckBox12.Location = New System.Drawing.Point(12, 295)
        Me.CheckBox12.Text = "D Events"
        Me.CheckBox12.UseVisualStyleBackColor = True
        Me.CheckBox12.Name = "CheckBox12"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(315, 358)
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        Me.btnOK.Name = "btnOK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(398, 358)
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Name = "btnCancel"
        '
        'PortSettingsDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(485, 393)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Port Settings"
        Me.Controls.Add(Me.lblPort)
        Me.Controls.Add(Me.cmbPort)
        Me.Controls.Add(Me.lblBitRate)
        Me.Controls.Add(Me.cmbBitRate)
        Me.Controls.Add(Me.lblHandshaking)
        Me.Controls.Add(Me.cmbHandshaking)
        Me.Controls.Add(Me.lblInterfaceType)
        Me.Controls.Add(Me.cmbInterfaceType)
        Me.Controls.Add(Me.chkOpenComPortOnStartup)
        Me.Controls.Add(Me.chkMonitor)
        Me.Controls.Add(Me.chkErrorRep)
        Me.Controls.Add(Me.lblErrEventLimit)
        Me.Controls.Add(Me.numErrEventLimit)
        Me.Controls.Add(Me.lblSampleInterval)
        Me.Controls.Add(Me.txtSampleInterval)
        Me.Controls.Add(Me.lblLogSampleInterval)
        Me.Controls.Add(Me.txtLogSampleInterval)
        Me.Controls.Add(Me.lblRxTimeOut)
        Me.Controls.Add(Me.txtRxTimeOut)
        Me.Controls.Add(Me.grpPILog)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Name = "PortSettingsDialog"
        CType(Me.numErrEventLimit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpPILog.ResumeLayout(False)
        Me.grpPILog.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblPort As System.Windows.Forms.Label
    Friend WithEvents cmbPort As System.Windows.Forms.ComboBox
    Friend WithEvents lblBitRate As System.Windows.Forms.Label
    Friend WithEvents cmbBitRate As System.Windows.Forms.ComboBox
    Friend WithEvents lblHandshaking As System.Windows.Forms.Label
    Friend WithEvents cmbHandshaking As System.Windows.Forms.ComboBox
    Friend WithEvents lblInterfaceType As System.Windows.Forms.Label
    Friend WithEvents cmbInterfaceType As System.Windows.Forms.ComboBox
    Friend WithEvents chkOpenComPortOnStartup As System.Windows.Forms.CheckBox
    Friend WithEvents chkMonitor As System.Windows.Forms.CheckBox
    Friend WithEvents chkErrorRep As System.Windows.Forms.CheckBox
    Friend WithEvents lblErrEventLimit As System.Windows.Forms.Label
    Friend WithEvents numErrEventLimit As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblSampleInterval As System.Windows.Forms.Label
    Friend WithEvents txtSampleInterval As System.Windows.Forms.TextBox
    Friend WithEvents lblLogSampleInterval As System.Windows.Forms.Label
    Friend WithEvents txtLogSampleInterval As System.Windows.Forms.TextBox
    Friend WithEvents lblRxTimeOut As System.Windows.Forms.Label
    Friend WithEvents txtRxTimeOut As System.Windows.Forms.TextBox
    Friend WithEvents grpPILog As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox5 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox6 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox7 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox9 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox10 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox11 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
