<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UtilPortSettingDialog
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
        Me.lblRxTimeOut = New System.Windows.Forms.Label()
        Me.txtRxTimeOut = New System.Windows.Forms.TextBox()
        Me.lblUtiDevAddress = New System.Windows.Forms.Label()
        Me.txtUtiDevAddress = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        CType(Me.numErrEventLimit, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.numErrEventLimit.Value = New Decimal(New Integer() {1, 0, 0, 0})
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
        'lblRxTimeOut
        '
        Me.lblRxTimeOut.AutoSize = True
        Me.lblRxTimeOut.Location = New System.Drawing.Point(12, 260)
        Me.lblRxTimeOut.Text = "Reply time-out (ms):"
        Me.lblRxTimeOut.Name = "lblRxTimeOut"
        '
        'txtRxTimeOut
        '
        Me.txtRxTimeOut.Location = New System.Drawing.Point(160, 257)
        Me.txtRxTimeOut.Size = New System.Drawing.Size(80, 20)
        Me.txtRxTimeOut.Text = "2000"
        Me.txtRxTimeOut.Name = "txtRxTimeOut"
        '
        'lblUtiDevAddress
        '
        Me.lblUtiDevAddress.AutoSize = True
        Me.lblUtiDevAddress.Location = New System.Drawing.Point(12, 288)
        Me.lblUtiDevAddress.Text = "Device address:"
        Me.lblUtiDevAddress.Name = "lblUtiDevAddress"
        '
        'txtUtiDevAddress
        '
        Me.txtUtiDevAddress.Location = New System.Drawing.Point(160, 285)
        Me.txtUtiDevAddress.Size = New System.Drawing.Size(80, 20)
        Me.txtUtiDevAddress.Text = "1"
        Me.txtUtiDevAddress.Name = "txtUtiDevAddress"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(130, 321)
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        Me.btnOK.Name = "btnOK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(213, 321)
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        Me.btnCancel.Name = "btnCancel"
        '
        'UtilPortSettingDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(300, 356)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Utility Port Settings"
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
        Me.Controls.Add(Me.lblRxTimeOut)
        Me.Controls.Add(Me.txtRxTimeOut)
        Me.Controls.Add(Me.lblUtiDevAddress)
        Me.Controls.Add(Me.txtUtiDevAddress)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Name = "UtilPortSettingDialog"
        CType(Me.numErrEventLimit, System.ComponentModel.ISupportInitialize).EndInit()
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
    Friend WithEvents lblRxTimeOut As System.Windows.Forms.Label
    Friend WithEvents txtRxTimeOut As System.Windows.Forms.TextBox
    Friend WithEvents lblUtiDevAddress As System.Windows.Forms.Label
    Friend WithEvents txtUtiDevAddress As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
