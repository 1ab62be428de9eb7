Partial Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents DisableToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ManualOnToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ZeroAdjustToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents EEMemoryAccessToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HWRS485AddressToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisableToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ReadFlowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem

    Friend WithEvents tmrUtilTxQueue As System.Windows.Forms.Timer
    Friend WithEvents tmrLookForUtilPortChanges As System.Windows.Forms.Timer
    Friend WithEvents tmrUtilRxTimeOut As System.Windows.Forms.Timer
    Friend WithEvents ModBusTimer As System.Windows.Forms.Timer
    Friend WithEvents tmrTempLog As System.Windows.Forms.Timer
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmdResetDER As System.Windows.Forms.Button
    Friend WithEvents txtDiagEventsReg As System.Windows.Forms.TextBox
    Friend WithEvents cmdResetDiagEventsReg As System.Windows.Forms.Button
    Friend WithEvents lblDERlist As System.Windows.Forms.Label
    Friend WithEvents ToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel16 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel18 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents GasFlowSensorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AbsolutePressureSensorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AnalogOutputToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TemperatureSensorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GasFlowSpanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LinearizationTableToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TempAlarmToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnableToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisableToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PresAlarmToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnableToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DisableToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GasMixtureCreatorToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents FormLoadTimer As System.Windows.Forms.Timer
    Friend WithEvents gpbOpening As System.Windows.Forms.GroupBox
    Friend WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtVP As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
End Class
