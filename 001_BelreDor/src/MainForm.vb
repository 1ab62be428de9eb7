Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.rtbMonitor = New System.Windows.Forms.RichTextBox()
        Me.rtbStatus = New System.Windows.Forms.RichTextBox()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tmrLookForPortChanges = New System.Windows.Forms.Timer(Me.components)
        Me.lblRs = New System.Windows.Forms.Label()
        Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.grbTRmonitor = New System.Windows.Forms.GroupBox()
        Me.lblTr = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_Create = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile_Read = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommandsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReadFlowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommands_OpenOrClosePort1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Commands_OpenTerminal = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommands_OpenOrClosePort2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnu_Commands_OpenUtilTerminal = New System.Windows.Forms.ToolStripMenuItem()
        Me.SynchroniseCurrentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SynchroniseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunPIUpdateCurrentToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunPIUpdateAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GlobalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetPointToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TempAlarmToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnableToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PresAlarmToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnableToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PSPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RunToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DigitalOutput1ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualOnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DigitalOutput2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisableToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ManualOnToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PropertiesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RS485BusConfigurationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HWRS485AddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProperties_PortSettings1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.UtilityPortSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MeterSettingsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ZeroAdjustToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GasFlowSensorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbsolutePressureSensorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnalogOutputToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TemperatureSensorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GasFlowSpanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LinearizationTableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DRCTuningToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ADCReferenceCalibrationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolsMenuItemMGTRescaling = New System.Windows.Forms.ToolStripMenuItem()
        Me.ReconfigurationUsingKFactorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EditPrimaryGTMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetSpanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SetPGTSpanInitializeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ConfigurationFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.EventLogToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiagnosticToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GasMixtureCreatorToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.EEMemoryAccessToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewHelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommands = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCommands_OpenOrClosePort = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProperties_PortSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tmrRxTimeOut = New System.Windows.Forms.Timer(Me.components)
        Me.StatusStrip2 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel10 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel12 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel13 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel14 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel16 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel18 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel15 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatus_TQ = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel8 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel9 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.tmrRealTime = New System.Windows.Forms.Timer(Me.components)
        Me.tmrTxQueue = New System.Windows.Forms.Timer(Me.components)
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.ToolStripComboBox1 = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.HelpToolStripButton = New System.Windows.Forms.ToolStripButton()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.tmrPIRead = New System.Windows.Forms.Timer(Me.components)
        Me.lblDEventsList = New System.Windows.Forms.Label()
        Me.lblPIData = New System.Windows.Forms.Label()
        Me.tmrPIRecord = New System.Windows.Forms.Timer(Me.components)
        Me.tmrSincAll = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAllPIRead = New System.Windows.Forms.Timer(Me.components)
        Me.tmrAllPIRecord = New System.Windows.Forms.Timer(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblDERlist = New System.Windows.Forms.Label()
        Me.cmdResetDiagEventsReg = New System.Windows.Forms.Button()
        Me.txtDiagEventsReg = New System.Windows.Forms.TextBox()
        Me.cmdResetDER = New System.Windows.Forms.Button()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtEvRegister = New System.Windows.Forms.TextBox()
        Me.btnPILogControl = New System.Windows.Forms.Button()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblStanby = New System.Windows.Forms.Label()
        Me.tmrUtilTxQueue = New System.Windows.Forms.Timer(Me.components)
        Me.tmrLookForUtilPortChanges = New System.Windows.Forms.Timer(Me.components)
        Me.tmrUtilRxTimeOut = New System.Windows.Forms.Timer(Me.components)
        Me.ModBusTimer = New System.Windows.Forms.Timer(Me.components)
        Me.tmrTempLog = New System.Windows.Forms.Timer(Me.components)
        Me.StatusGroupBox = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.FormLoadTimer = New System.Windows.Forms.Timer(Me.components)
        Me.gpbOpening = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.txtVP = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.grbTRmonitor.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.StatusStrip2.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.StatusGroupBox.SuspendLayout()
        Me.gpbOpening.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rtbMonitor
        '
        Me.rtbMonitor.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbMonitor.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbMonitor.Location = New System.Drawing.Point(10, 90)
        Me.rtbMonitor.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.rtbMonitor.Name = "rtbMonitor"
        Me.rtbMonitor.Size = New System.Drawing.Size(531, 560)
        Me.rtbMonitor.TabIndex = 7
        Me.rtbMonitor.Text = ""
        '
        'rtbStatus
        '
        Me.rtbStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbStatus.BackColor = System.Drawing.SystemColors.Control
        Me.rtbStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtbStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rtbStatus.Location = New System.Drawing.Point(21, 805)
        Me.rtbStatus.Margin = New System.Windows.Forms.Padding(8)
        Me.rtbStatus.Name = "rtbStatus"
        Me.rtbStatus.ReadOnly = True
        Me.rtbStatus.Size = New System.Drawing.Size(849, 66)
        Me.rtbStatus.TabIndex = 8
        Me.rtbStatus.Text = ""
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.AutoSize = False
        Me.ToolStripStatusLabel1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.ToolStripStatusLabel1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolStripStatusLabel1.Margin = New System.Windows.Forms.Padding(5)
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Padding = New System.Windows.Forms.Padding(5)
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(607, 27)
        Me.ToolStripStatusLabel1.Spring = True
        Me.ToolStripStatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tmrLookForPortChanges
        '
        Me.tmrLookForPortChanges.Interval = 1000
        '
        'lblRs
        '
        Me.lblRs.BackColor = System.Drawing.Color.White
        Me.lblRs.Location = New System.Drawing.Point(110, 72)
        Me.lblRs.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblRs.Name = "lblRs"
        Me.lblRs.Size = New System.Drawing.Size(407, 23)
        Me.lblRs.TabIndex = 13
        '
        'ToolStripStatusLabel2
        '
        Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
        Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(111, 17)
        Me.ToolStripStatusLabel2.Text = "ToolStripStatusLabel2"
        '
        'ToolStripStatusLabel3
        '
        Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
        Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(111, 17)
        Me.ToolStripStatusLabel3.Text = "ToolStripStatusLabel3"
        '
        'grbTRmonitor
        '
        Me.grbTRmonitor.Controls.Add(Me.lblTr)
        Me.grbTRmonitor.Controls.Add(Me.Label2)
        Me.grbTRmonitor.Controls.Add(Me.Label1)
        Me.grbTRmonitor.Controls.Add(Me.lblRs)
        Me.grbTRmonitor.Location = New System.Drawing.Point(18, 675)
        Me.grbTRmonitor.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grbTRmonitor.Name = "grbTRmonitor"
        Me.grbTRmonitor.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.grbTRmonitor.Size = New System.Drawing.Size(539, 117)
        Me.grbTRmonitor.TabIndex = 15
        Me.grbTRmonitor.TabStop = False
        Me.grbTRmonitor.Text = "Communication Monitor"
        '
        'lblTr
        '
        Me.lblTr.BackColor = System.Drawing.Color.White
        Me.lblTr.Location = New System.Drawing.Point(110, 31)
        Me.lblTr.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblTr.Name = "lblTr"
        Me.lblTr.Size = New System.Drawing.Size(407, 23)
        Me.lblTr.TabIndex = 16
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 31)
        Me.Label2.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(97, 20)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Transmitted:"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 72)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(79, 20)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "Received:"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileToolStripMenuItem, Me.CommandsToolStripMenuItem, Me.PropertiesToolStripMenuItem, Me.ToolsToolStripMenuItem1, Me.HelpToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Padding = New System.Windows.Forms.Padding(9, 3, 0, 3)
        Me.MenuStrip1.Size = New System.Drawing.Size(1228, 35)
        Me.MenuStrip1.TabIndex = 0
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile_Create, Me.ToolStripMenuItem3, Me.mnuFile_Read, Me.ToolStripMenuItem1, Me.ExitToolStripMenuItem1})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.ShortcutKeyDisplayString = """F1"""
        Me.FileToolStripMenuItem.Size = New System.Drawing.Size(50, 29)
        Me.FileToolStripMenuItem.Text = "&File"
        '
        'mnuFile_Create
        '
        Me.mnuFile_Create.Name = "mnuFile_Create"
        Me.mnuFile_Create.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D4), System.Windows.Forms.Keys)
        Me.mnuFile_Create.Size = New System.Drawing.Size(309, 30)
        Me.mnuFile_Create.Text = " Create RS-485 DB"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(309, 30)
        Me.ToolStripMenuItem3.Text = "Open Data Log"
        '
        'mnuFile_Read
        '
        Me.mnuFile_Read.Name = "mnuFile_Read"
        Me.mnuFile_Read.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.mnuFile_Read.Size = New System.Drawing.Size(309, 30)
        Me.mnuFile_Read.Text = "Open &Alarm Log File"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(309, 30)
        Me.ToolStripMenuItem1.Text = "Open PI Log File"
        '
        'ExitToolStripMenuItem1
        '
        Me.ExitToolStripMenuItem1.Name = "ExitToolStripMenuItem1"
        Me.ExitToolStripMenuItem1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.ExitToolStripMenuItem1.Size = New System.Drawing.Size(309, 30)
        Me.ExitToolStripMenuItem1.Text = "Exit"
        '
        'CommandsToolStripMenuItem
        '
        Me.CommandsToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ReadFlowToolStripMenuItem, Me.mnuCommands_OpenOrClosePort1, Me.mnuCommands_OpenOrClosePort2, Me.mnu_Commands_OpenTerminal, Me.mnu_Commands_OpenUtilTerminal, Me.SynchroniseCurrentToolStripMenuItem, Me.SynchroniseAllToolStripMenuItem, Me.RunPIUpdateCurrentToolStripMenuItem, Me.RunPIUpdateAllToolStripMenuItem, Me.GlobalToolStripMenuItem})
        Me.CommandsToolStripMenuItem.Name = "CommandsToolStripMenuItem"
        Me.CommandsToolStripMenuItem.Size = New System.Drawing.Size(116, 29)
        Me.CommandsToolStripMenuItem.Text = "&Commands"
        '
        'ReadFlowToolStripMenuItem
        '
        Me.ReadFlowToolStripMenuItem.Name = "ReadFlowToolStripMenuItem"
        Me.ReadFlowToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.ReadFlowToolStripMenuItem.Size = New System.Drawing.Size(302, 30)
        Me.ReadFlowToolStripMenuItem.Text = "Read M && V Flow"
        '
        'mnuCommands_OpenOrClosePort1
        '
        Me.mnuCommands_OpenOrClosePort1.Name = "mnuCommands_OpenOrClosePort1"
        Me.mnuCommands_OpenOrClosePort1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.mnuCommands_OpenOrClosePort1.Size = New System.Drawing.Size(302, 30)
        Me.mnuCommands_OpenOrClosePort1.Text = ButtonTextOpenPort
        '
        'mnu_Commands_OpenTerminal
        '
        Me.mnu_Commands_OpenTerminal.Name = "mnu_Commands_OpenTerminal"
        Me.mnu_Commands_OpenTerminal.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.mnu_Commands_OpenTerminal.Size = New System.Drawing.Size(302, 30)
        Me.mnu_Commands_OpenTerminal.Text = "Open Terminal"
        '
        'mnuCommands_OpenOrClosePort2
        '
        Me.mnuCommands_OpenOrClosePort2.Name = "mnuCommands_OpenOrClosePort2"
        Me.mnuCommands_OpenOrClosePort2.Size = New System.Drawing.Size(302, 30)
        Me.mnuCommands_OpenOrClosePort2.Text = "Open Utility Port"
        '
        'mnu_Commands_OpenUtilTerminal
        '
        Me.mnu_Commands_OpenUtilTerminal.Name = "mnu_Commands_OpenUtilTerminal"
        Me.mnu_Commands_OpenUtilTerminal.Size = New System.Drawing.Size(302, 30)
        Me.mnu_Commands_OpenUtilTerminal.Text = "Open Utility Terminal"
        '
        'SynchroniseCurrentToolStripMenuItem
        '
        Me.SynchroniseCurrentToolStripMenuItem.Name = "SynchroniseCurrentToolStripMenuItem"
        Me.SynchroniseCurrentToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SynchroniseCurrentToolStripMenuItem.Size = New System.Drawing.Size(302, 30)
        Me.SynchroniseCurrentToolStripMenuItem.Text = "Synchronize Current"
        '
        'SynchroniseAllToolStripMenuItem
        '
        Me.SynchroniseAllToolStripMenuItem.Name = "SynchroniseAllToolStripMenuItem"
        Me.SynchroniseAllToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.SynchroniseAllToolStripMenuItem.Size = New System.Drawing.Size(302, 30)
        Me.SynchroniseAllToolStripMenuItem.Text = "Synchronize All"
        '
        'RunPIUpdateCurrentToolStripMenuItem
        '
        Me.RunPIUpdateCurrentToolStripMenuItem.Name = "RunPIUpdateCurrentToolStripMenuItem"
        Me.RunPIUpdateCurrentToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F2
        Me.RunPIUpdateCurrentToolStripMenuItem.Size = New System.Drawing.Size(302, 30)
        Me.RunPIUpdateCurrentToolStripMenuItem.Text = "Run Update (Current)"
        '
        'RunPIUpdateAllToolStripMenuItem
        '
        Me.RunPIUpdateAllToolStripMenuItem.Name = "RunPIUpdateAllToolStripMenuItem"
        Me.RunPIUpdateAllToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.RunPIUpdateAllToolStripMenuItem.Size = New System.Drawing.Size(302, 30)
        Me.RunPIUpdateAllToolStripMenuItem.Text = "Run PI Update (All)"
        '
        'GlobalToolStripMenuItem
        '
        Me.GlobalToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SetPointToolStripMenuItem, Me.TempAlarmToolStripMenuItem, Me.PresAlarmToolStripMenuItem, Me.PSPToolStripMenuItem, Me.DigitalOutput1ToolStripMenuItem, Me.DigitalOutput2ToolStripMenuItem})
        Me.GlobalToolStripMenuItem.Name = "GlobalToolStripMenuItem"
        Me.GlobalToolStripMenuItem.Size = New System.Drawing.Size(302, 30)
        Me.GlobalToolStripMenuItem.Text = "Global"
        '
        'SetPointToolStripMenuItem
        '
        Me.SetPointToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnableToolStripMenuItem, Me.DisableToolStripMenuItem2})
        Me.SetPointToolStripMenuItem.Name = "SetPointToolStripMenuItem"
        Me.SetPointToolStripMenuItem.Size = New System.Drawing.Size(183, 30)
        Me.SetPointToolStripMenuItem.Text = "Flow Alarm"
        '
        'EnableToolStripMenuItem
        '
        Me.EnableToolStripMenuItem.Name = "EnableToolStripMenuItem"
        Me.EnableToolStripMenuItem.Size = New System.Drawing.Size(142, 30)
        Me.EnableToolStripMenuItem.Text = "Enable"
        '
        'DisableToolStripMenuItem2
        '
        Me.DisableToolStripMenuItem2.Name = "DisableToolStripMenuItem2"
        Me.DisableToolStripMenuItem2.Size = New System.Drawing.Size(142, 30)
        Me.DisableToolStripMenuItem2.Text = "Disable"
        '
        'TempAlarmToolStripMenuItem
        '
        Me.TempAlarmToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnableToolStripMenuItem1, Me.DisableToolStripMenuItem3})
        Me.TempAlarmToolStripMenuItem.Name = "TempAlarmToolStripMenuItem"
        Me.TempAlarmToolStripMenuItem.Size = New System.Drawing.Size(183, 30)
        Me.TempAlarmToolStripMenuItem.Text = "Temp. Alarm"
        '
        'EnableToolStripMenuItem1
        '
        Me.EnableToolStripMenuItem1.Name = "EnableToolStripMenuItem1"
        Me.EnableToolStripMenuItem1.Size = New System.Drawing.Size(142, 30)
        Me.EnableToolStripMenuItem1.Text = "Enable"
        '
        'DisableToolStripMenuItem3
        '
        Me.DisableToolStripMenuItem3.Name = "DisableToolStripMenuItem3"
        Me.DisableToolStripMenuItem3.Size = New System.Drawing.Size(142, 30)
        Me.DisableToolStripMenuItem3.Text = "Disable"
        '
        'PresAlarmToolStripMenuItem
        '
        Me.PresAlarmToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnableToolStripMenuItem2, Me.DisableToolStripMenuItem4})
        Me.PresAlarmToolStripMenuItem.Name = "PresAlarmToolStripMenuItem"
        Me.PresAlarmToolStripMenuItem.Size = New System.Drawing.Size(183, 30)
        Me.PresAlarmToolStripMenuItem.Text = "Pres. Alarm"
        '
        'EnableToolStripMenuItem2
        '
        Me.EnableToolStripMenuItem2.Name = "EnableToolStripMenuItem2"
        Me.EnableToolStripMenuItem2.Size = New System.Drawing.Size(142, 30)
        Me.EnableToolStripMenuItem2.Text = "Enable"
        '
        'DisableToolStripMenuItem4
        '
        Me.DisableToolStripMenuItem4.Name = "DisableToolStripMenuItem4"
        Me.DisableToolStripMenuItem4.Size = New System.Drawing.Size(142, 30)
        Me.DisableToolStripMenuItem4.Text = "Disable"
        '
        'PSPToolStripMenuItem
        '
        Me.PSPToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RunToolStripMenuItem, Me.StopToolStripMenuItem})
        Me.PSPToolStripMenuItem.Name = "PSPToolStripMenuItem"
        Me.PSPToolStripMenuItem.Size = New System.Drawing.Size(183, 30)
        Me.PSPToolStripMenuItem.Text = "Totalizer #1"
        '
        'RunToolStripMenuItem
        '
        Me.RunToolStripMenuItem.Name = "RunToolStripMenuItem"
        Me.RunToolStripMenuItem.Size = New System.Drawing.Size(142, 30)
        Me.RunToolStripMenuItem.Text = "Enable"
        '
        'StopToolStripMenuItem
        '
        Me.StopToolStripMenuItem.Name = "StopToolStripMenuItem"
        Me.StopToolStripMenuItem.Size = New System.Drawing.Size(142, 30)
        Me.StopToolStripMenuItem.Text = "Disable"
        '
        'DigitalOutput1ToolStripMenuItem
        '
        Me.DigitalOutput1ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisableToolStripMenuItem, Me.ManualOnToolStripMenuItem})
        Me.DigitalOutput1ToolStripMenuItem.Name = "DigitalOutput1ToolStripMenuItem"
        Me.DigitalOutput1ToolStripMenuItem.Size = New System.Drawing.Size(183, 30)
        Me.DigitalOutput1ToolStripMenuItem.Text = "Totalizer #2"
        '
        'DisableToolStripMenuItem
        '
        Me.DisableToolStripMenuItem.Name = "DisableToolStripMenuItem"
        Me.DisableToolStripMenuItem.Size = New System.Drawing.Size(142, 30)
        Me.DisableToolStripMenuItem.Text = "Enable"
        '
        'ManualOnToolStripMenuItem
        '
        Me.ManualOnToolStripMenuItem.Name = "ManualOnToolStripMenuItem"
        Me.ManualOnToolStripMenuItem.Size = New System.Drawing.Size(142, 30)
        Me.ManualOnToolStripMenuItem.Text = "Disable"
        '
        'DigitalOutput2ToolStripMenuItem
        '
        Me.DigitalOutput2ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DisableToolStripMenuItem1, Me.ManualOnToolStripMenuItem1})
        Me.DigitalOutput2ToolStripMenuItem.Name = "DigitalOutput2ToolStripMenuItem"
        Me.DigitalOutput2ToolStripMenuItem.Size = New System.Drawing.Size(183, 30)
        Me.DigitalOutput2ToolStripMenuItem.Text = "SS Relay"
        '
        'DisableToolStripMenuItem1
        '
        Me.DisableToolStripMenuItem1.Name = "DisableToolStripMenuItem1"
        Me.DisableToolStripMenuItem1.Size = New System.Drawing.Size(171, 30)
        Me.DisableToolStripMenuItem1.Text = "Disable"
        '
        'ManualOnToolStripMenuItem1
        '
        Me.ManualOnToolStripMenuItem1.Name = "ManualOnToolStripMenuItem1"
        Me.ManualOnToolStripMenuItem1.Size = New System.Drawing.Size(171, 30)
        Me.ManualOnToolStripMenuItem1.Text = "Manual On"
        '
        'PropertiesToolStripMenuItem
        '
        Me.PropertiesToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RS485BusConfigurationToolStripMenuItem, Me.HWRS485AddressToolStripMenuItem, Me.mnuProperties_PortSettings1, Me.UtilityPortSettingsToolStripMenuItem, Me.MeterSettingsToolStripMenuItem})
        Me.PropertiesToolStripMenuItem.Name = "PropertiesToolStripMenuItem"
        Me.PropertiesToolStripMenuItem.Size = New System.Drawing.Size(104, 29)
        Me.PropertiesToolStripMenuItem.Text = "&Properties"
        '
        'RS485BusConfigurationToolStripMenuItem
        '
        Me.RS485BusConfigurationToolStripMenuItem.Name = "RS485BusConfigurationToolStripMenuItem"
        Me.RS485BusConfigurationToolStripMenuItem.Size = New System.Drawing.Size(247, 30)
        Me.RS485BusConfigurationToolStripMenuItem.Text = "RS485 Bus Config."
        '
        'HWRS485AddressToolStripMenuItem
        '
        Me.HWRS485AddressToolStripMenuItem.Name = "HWRS485AddressToolStripMenuItem"
        Me.HWRS485AddressToolStripMenuItem.Size = New System.Drawing.Size(247, 30)
        Me.HWRS485AddressToolStripMenuItem.Text = "H/W RS485 Address"
        '
        'mnuProperties_PortSettings1
        '
        Me.mnuProperties_PortSettings1.Name = "mnuProperties_PortSettings1"
        Me.mnuProperties_PortSettings1.Size = New System.Drawing.Size(247, 30)
        Me.mnuProperties_PortSettings1.Text = "Port Settings"
        '
        'UtilityPortSettingsToolStripMenuItem
        '
        Me.UtilityPortSettingsToolStripMenuItem.Name = "UtilityPortSettingsToolStripMenuItem"
        Me.UtilityPortSettingsToolStripMenuItem.Size = New System.Drawing.Size(247, 30)
        Me.UtilityPortSettingsToolStripMenuItem.Text = "Utility Port Settings"
        '
        'MeterSettingsToolStripMenuItem
        '
        Me.MeterSettingsToolStripMenuItem.Name = "MeterSettingsToolStripMenuItem"
        Me.MeterSettingsToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F8
        Me.MeterSettingsToolStripMenuItem.Size = New System.Drawing.Size(247, 30)
        Me.MeterSettingsToolStripMenuItem.Text = "Device Settings"
        '
        'ToolsToolStripMenuItem1
        '
        Me.ToolsToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ZeroAdjustToolStripMenuItem, Me.ToolStripMenuItem4, Me.ConfigurationFileToolStripMenuItem, Me.EventLogToolStripMenuItem, Me.DiagnosticToolStripMenuItem, Me.GasMixtureCreatorToolStripMenuItem, Me.ToolStripSeparator5, Me.EEMemoryAccessToolStripMenuItem})
        Me.ToolsToolStripMenuItem1.Name = "ToolsToolStripMenuItem1"
        Me.ToolsToolStripMenuItem1.Size = New System.Drawing.Size(65, 29)
        Me.ToolsToolStripMenuItem1.Text = "&Tools"
        '
        'ZeroAdjustToolStripMenuItem
        '
        Me.ZeroAdjustToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GasFlowSensorToolStripMenuItem, Me.AbsolutePressureSensorToolStripMenuItem})
        Me.ZeroAdjustToolStripMenuItem.Name = "ZeroAdjustToolStripMenuItem"
        Me.ZeroAdjustToolStripMenuItem.Size = New System.Drawing.Size(315, 30)
        Me.ZeroAdjustToolStripMenuItem.Text = "Tare Instrument"
        '
        'GasFlowSensorToolStripMenuItem
        '
        Me.GasFlowSensorToolStripMenuItem.Name = "GasFlowSensorToolStripMenuItem"
        Me.GasFlowSensorToolStripMenuItem.Size = New System.Drawing.Size(285, 30)
        Me.GasFlowSensorToolStripMenuItem.Text = "Gas Flow Sensor"
        '
        'AbsolutePressureSensorToolStripMenuItem
        '
        Me.AbsolutePressureSensorToolStripMenuItem.Name = "AbsolutePressureSensorToolStripMenuItem"
        Me.AbsolutePressureSensorToolStripMenuItem.Size = New System.Drawing.Size(285, 30)
        Me.AbsolutePressureSensorToolStripMenuItem.Text = "Absolute Pressure Sensor"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AnalogOutputToolStripMenuItem, Me.TemperatureSensorToolStripMenuItem, Me.GasFlowSpanToolStripMenuItem, Me.LinearizationTableToolStripMenuItem, Me.DRCTuningToolStripMenuItem, Me.ADCReferenceCalibrationToolStripMenuItem, Me.ToolsMenuItemMGTRescaling, Me.ReconfigurationUsingKFactorToolStripMenuItem, Me.EditPrimaryGTMenuItem1, Me.SetSpanToolStripMenuItem, Me.SetPGTSpanInitializeToolStripMenuItem})
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(315, 30)
        Me.ToolStripMenuItem4.Text = "Calibrate Instrument"
        '
        'AnalogOutputToolStripMenuItem
        '
        Me.AnalogOutputToolStripMenuItem.Name = "AnalogOutputToolStripMenuItem"
        Me.AnalogOutputToolStripMenuItem.Size = New System.Drawing.Size(241, 30)
        Me.AnalogOutputToolStripMenuItem.Text = "Analog Input"
        '
        'TemperatureSensorToolStripMenuItem
        '
        Me.TemperatureSensorToolStripMenuItem.Name = "TemperatureSensorToolStripMenuItem"
        Me.TemperatureSensorToolStripMenuItem.Size = New System.Drawing.Size(241, 30)
        Me.TemperatureSensorToolStripMenuItem.Text = "Temperature Sensor"
        '
        'GasFlowSpanToolStripMenuItem
        '
        Me.GasFlowSpanToolStripMenuItem.Name = "GasFlowSpanToolStripMenuItem"
        Me.GasFlowSpanToolStripMenuItem.Size = New System.Drawing.Size(241, 30)
        Me.GasFlowSpanToolStripMenuItem.Text = "Gas Flow Span"
        '
        'LinearizationTableToolStripMenuItem
        '
        Me.LinearizationTableToolStripMenuItem.Name = "LinearizationTableToolStripMenuItem"
        Me.LinearizationTableToolStripMenuItem.Size = New System.Drawing.Size(241, 30)
        Me.LinearizationTableToolStripMenuItem.Text = "Linearization Table"
        '
        'DRCTuningToolStripMenuItem
        '
        Me.DRCTuningToolStripMenuItem.Name = "DRCTuningToolStripMenuItem"
        Me.DRCTuningToolStripMenuItem.Size = New System.Drawing.Size(241, 30)
        Me.DRCTuningToolStripMenuItem.Text = "DRC Tuning"
        '
        'ADCReferenceCalibrationToolStripMenuItem
        '
        Me.ADCReferenceCalibrationToolStripMenuItem.Name = "ADCReferenceCalibrationToolStripMenuItem"
        Me.ADCReferenceCalibrationToolStripMenuItem.Size = New System.Drawing.Size(241, 30)
        Me.ADCReferenceCalibrationToolStripMenuItem.Text = "ADC Reference Calibration"
        '
        'ToolsMenuItemMGTRescaling
        '
        Me.ToolsMenuItemMGTRescaling.Name = "ToolsMenuItemMGTRescaling"
        Me.ToolsMenuItemMGTRescaling.Size = New System.Drawing.Size(241, 30)
        Me.ToolsMenuItemMGTRescaling.Text = "MGT Rescaling"
        '
        'ReconfigurationUsingKFactorToolStripMenuItem
        '
        Me.ReconfigurationUsingKFactorToolStripMenuItem.Name = "ReconfigurationUsingKFactorToolStripMenuItem"
        Me.ReconfigurationUsingKFactorToolStripMenuItem.Size = New System.Drawing.Size(241, 30)
        Me.ReconfigurationUsingKFactorToolStripMenuItem.Text = "Reconfiguration Using K-Factor"
        '
        'EditPrimaryGTMenuItem1
        '
        Me.EditPrimaryGTMenuItem1.Name = "EditPrimaryGTMenuItem1"
        Me.EditPrimaryGTMenuItem1.Size = New System.Drawing.Size(241, 30)
        Me.EditPrimaryGTMenuItem1.Text = "Edit Primary GT"
        '
        'SetSpanToolStripMenuItem
        '
        Me.SetSpanToolStripMenuItem.Name = "SetSpanToolStripMenuItem"
        Me.SetSpanToolStripMenuItem.Size = New System.Drawing.Size(241, 30)
        Me.SetSpanToolStripMenuItem.Text = "Set Span"
        '
        'SetPGTSpanInitializeToolStripMenuItem
        '
        Me.SetPGTSpanInitializeToolStripMenuItem.Name = "SetPGTSpanInitializeToolStripMenuItem"
        Me.SetPGTSpanInitializeToolStripMenuItem.Size = New System.Drawing.Size(241, 30)
        Me.SetPGTSpanInitializeToolStripMenuItem.Text = "Set PGT Span Initialize"
        '
        'ConfigurationFileToolStripMenuItem
        '
        Me.ConfigurationFileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToolStripMenuItem, Me.ImportToolStripMenuItem, Me.ExportToolStripMenuItem1, Me.ImportToolStripMenuItem1})
        Me.ConfigurationFileToolStripMenuItem.Name = "ConfigurationFileToolStripMenuItem"
        Me.ConfigurationFileToolStripMenuItem.Size = New System.Drawing.Size(315, 30)
        Me.ConfigurationFileToolStripMenuItem.Text = "Instrument Configuration File"
        '
        'ExportToolStripMenuItem
        '
        Me.ExportToolStripMenuItem.Name = "ExportToolStripMenuItem"
        Me.ExportToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.ExportToolStripMenuItem.Size = New System.Drawing.Size(190, 30)
        Me.ExportToolStripMenuItem.Text = "Export"
        '
        'ImportToolStripMenuItem
        '
        Me.ImportToolStripMenuItem.Name = "ImportToolStripMenuItem"
        Me.ImportToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.ImportToolStripMenuItem.Size = New System.Drawing.Size(190, 30)
        Me.ImportToolStripMenuItem.Text = "Import"
        '
        'ExportToolStripMenuItem1
        '
        Me.ExportToolStripMenuItem1.Name = "ExportToolStripMenuItem1"
        Me.ExportToolStripMenuItem1.Size = New System.Drawing.Size(190, 30)
        Me.ExportToolStripMenuItem1.Text = "Export User Gas Table"
        '
        'ImportToolStripMenuItem1
        '
        Me.ImportToolStripMenuItem1.Name = "ImportToolStripMenuItem1"
        Me.ImportToolStripMenuItem1.Size = New System.Drawing.Size(190, 30)
        Me.ImportToolStripMenuItem1.Text = "Import User Gas Table"
        '
        'EventLogToolStripMenuItem
        '
        Me.EventLogToolStripMenuItem.Name = "EventLogToolStripMenuItem"
        Me.EventLogToolStripMenuItem.Size = New System.Drawing.Size(315, 30)
        Me.EventLogToolStripMenuItem.Text = "Load Alarm Log"
        '
        'DiagnosticToolStripMenuItem
        '
        Me.DiagnosticToolStripMenuItem.Name = "DiagnosticToolStripMenuItem"
        Me.DiagnosticToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.DiagnosticToolStripMenuItem.Size = New System.Drawing.Size(315, 30)
        Me.DiagnosticToolStripMenuItem.Text = "Diagnostic"
        '
        'GasMixtureCreatorToolStripMenuItem
        '
        Me.GasMixtureCreatorToolStripMenuItem.Name = "GasMixtureCreatorToolStripMenuItem"
        Me.GasMixtureCreatorToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.GasMixtureCreatorToolStripMenuItem.Size = New System.Drawing.Size(315, 30)
        Me.GasMixtureCreatorToolStripMenuItem.Text = "Gas Mixture Editor"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(312, 6)
        '
        'EEMemoryAccessToolStripMenuItem
        '
        Me.EEMemoryAccessToolStripMenuItem.Name = "EEMemoryAccessToolStripMenuItem"
        Me.EEMemoryAccessToolStripMenuItem.Size = New System.Drawing.Size(315, 30)
        Me.EEMemoryAccessToolStripMenuItem.Text = "EE Memory Access"
        '
        'HelpToolStripMenuItem1
        '
        Me.HelpToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ViewHelpToolStripMenuItem, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem1.Name = "HelpToolStripMenuItem1"
        Me.HelpToolStripMenuItem1.Size = New System.Drawing.Size(61, 29)
        Me.HelpToolStripMenuItem1.Text = "&Help"
        '
        'ViewHelpToolStripMenuItem
        '
        Me.ViewHelpToolStripMenuItem.Name = "ViewHelpToolStripMenuItem"
        Me.ViewHelpToolStripMenuItem.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.ViewHelpToolStripMenuItem.Size = New System.Drawing.Size(194, 30)
        Me.ViewHelpToolStripMenuItem.Text = "View Help"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(194, 30)
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitToolStripMenuItem})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(35, 20)
        Me.mnuFile.Text = "File"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(72, 22)
        '
        'mnuCommands
        '
        Me.mnuCommands.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCommands_OpenOrClosePort})
        Me.mnuCommands.Name = "mnuCommands"
        Me.mnuCommands.Size = New System.Drawing.Size(71, 20)
        Me.mnuCommands.Text = "Commands"
        '
        'mnuCommands_OpenOrClosePort
        '
        Me.mnuCommands_OpenOrClosePort.Name = "mnuCommands_OpenOrClosePort"
        Me.mnuCommands_OpenOrClosePort.Size = New System.Drawing.Size(211, 30)
        Me.mnuCommands_OpenOrClosePort.Text = ButtonTextOpenPort
        '
        'mnuProperties
        '
        Me.mnuProperties.Name = "mnuProperties"
        Me.mnuProperties.Size = New System.Drawing.Size(68, 20)
        Me.mnuProperties.Text = "Properties"
        '
        'mnuProperties_PortSettings
        '
        Me.mnuProperties_PortSettings.Name = "mnuProperties_PortSettings"
        Me.mnuProperties_PortSettings.Size = New System.Drawing.Size(152, 22)
        Me.mnuProperties_PortSettings.Text = "Port Settings"
        '
        'mnuTools
        '
        Me.mnuTools.Name = "mnuTools"
        Me.mnuTools.Size = New System.Drawing.Size(44, 20)
        Me.mnuTools.Text = "Tools"
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Size = New System.Drawing.Size(40, 20)
        Me.HelpToolStripMenuItem.Text = "Help"
        '
        'tmrRxTimeOut
        '
        Me.tmrRxTimeOut.Interval = 2000
        '
        'StatusStrip2
        '
        Me.StatusStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel7, Me.ToolStripStatusLabel6, Me.ToolStripStatusLabel10, Me.ToolStripStatusLabel12, Me.ToolStripStatusLabel13, Me.ToolStripStatusLabel14, Me.ToolStripStatusLabel16, Me.ToolStripStatusLabel18, Me.ToolStripStatusLabel15})
        Me.StatusStrip2.Location = New System.Drawing.Point(0, 912)
        Me.StatusStrip2.Name = "StatusStrip2"
        Me.StatusStrip2.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
        Me.StatusStrip2.Size = New System.Drawing.Size(1228, 34)
        Me.StatusStrip2.TabIndex = 14
        Me.StatusStrip2.Text = "StatusStrip2"
        '
        'ToolStripStatusLabel7
        '
        Me.ToolStripStatusLabel7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
        Me.ToolStripStatusLabel7.Size = New System.Drawing.Size(140, 29)
        Me.ToolStripStatusLabel7.Text = "Current Device: "
        '
        'ToolStripStatusLabel6
        '
        Me.ToolStripStatusLabel6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
        Me.ToolStripStatusLabel6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(120, 29)
        Me.ToolStripStatusLabel6.Text = "S/N:              "
        '
        'ToolStripStatusLabel10
        '
        Me.ToolStripStatusLabel10.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel10.Name = "ToolStripStatusLabel10"
        Me.ToolStripStatusLabel10.Size = New System.Drawing.Size(118, 29)
        Me.ToolStripStatusLabel10.Text = "CM: No Data"
        '
        'ToolStripStatusLabel12
        '
        Me.ToolStripStatusLabel12.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel12.Name = "ToolStripStatusLabel12"
        Me.ToolStripStatusLabel12.Size = New System.Drawing.Size(173, 29)
        Me.ToolStripStatusLabel12.Text = "AI: No Data             "
        '
        'ToolStripStatusLabel13
        '
        Me.ToolStripStatusLabel13.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel13.Name = "ToolStripStatusLabel13"
        Me.ToolStripStatusLabel13.Size = New System.Drawing.Size(122, 29)
        Me.ToolStripStatusLabel13.Text = "VP: No Data  "
        '
        'ToolStripStatusLabel14
        '
        Me.ToolStripStatusLabel14.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel14.Name = "ToolStripStatusLabel14"
        Me.ToolStripStatusLabel14.Size = New System.Drawing.Size(123, 29)
        Me.ToolStripStatusLabel14.Text = "AP: No Data  "
        '
        'ToolStripStatusLabel16
        '
        Me.ToolStripStatusLabel16.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel16.Name = "ToolStripStatusLabel16"
        Me.ToolStripStatusLabel16.Size = New System.Drawing.Size(117, 29)
        Me.ToolStripStatusLabel16.Text = "MS: No Data"
        '
        'ToolStripStatusLabel18
        '
        Me.ToolStripStatusLabel18.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel18.Name = "ToolStripStatusLabel18"
        Me.ToolStripStatusLabel18.Size = New System.Drawing.Size(102, 29)
        Me.ToolStripStatusLabel18.Text = "V: No Data"
        '
        'ToolStripStatusLabel15
        '
        Me.ToolStripStatusLabel15.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel15.Name = "ToolStripStatusLabel15"
        Me.ToolStripStatusLabel15.Size = New System.Drawing.Size(161, 29)
        Me.ToolStripStatusLabel15.Text = "VO: No Data         "
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5, Me.ToolStripStatus_TQ, Me.ToolStripStatusLabel8, Me.ToolStripStatusLabel9})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 946)
        Me.StatusStrip1.Margin = New System.Windows.Forms.Padding(3)
        Me.StatusStrip1.MinimumSize = New System.Drawing.Size(39, 0)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Padding = New System.Windows.Forms.Padding(2, 0, 21, 0)
        Me.StatusStrip1.Size = New System.Drawing.Size(1228, 34)
        Me.StatusStrip1.TabIndex = 9
        '
        'ToolStripStatusLabel4
        '
        Me.ToolStripStatusLabel4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
        Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(184, 29)
        Me.ToolStripStatusLabel4.Text = "ToolStripStatusLabel4"
        '
        'ToolStripStatusLabel5
        '
        Me.ToolStripStatusLabel5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel5.BorderStyle = System.Windows.Forms.Border3DStyle.RaisedOuter
        Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
        Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(40, 29)
        Me.ToolStripStatusLabel5.Tag = "ErrorCounter"
        Me.ToolStripStatusLabel5.Text = "EC:"
        '
        'ToolStripStatus_TQ
        '
        Me.ToolStripStatus_TQ.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatus_TQ.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatus_TQ.Name = "ToolStripStatus_TQ"
        Me.ToolStripStatus_TQ.Size = New System.Drawing.Size(43, 29)
        Me.ToolStripStatus_TQ.Text = "TQ:"
        '
        'ToolStripStatusLabel8
        '
        Me.ToolStripStatusLabel8.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.ToolStripStatusLabel8.Name = "ToolStripStatusLabel8"
        Me.ToolStripStatusLabel8.Size = New System.Drawing.Size(57, 29)
        Me.ToolStripStatusLabel8.Text = "T D:  "
        '
        'ToolStripStatusLabel9
        '
        Me.ToolStripStatusLabel9.AutoSize = False
        Me.ToolStripStatusLabel9.Name = "ToolStripStatusLabel9"
        Me.ToolStripStatusLabel9.Size = New System.Drawing.Size(160, 29)
        Me.ToolStripStatusLabel9.Text = "ToolStripStatusLabel9"
        Me.ToolStripStatusLabel9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'tmrRealTime
        '
        Me.tmrRealTime.Interval = 1000
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripLabel1, Me.ToolStripComboBox1, Me.ToolStripSeparator2, Me.ToolStripButton1, Me.ToolStripButton11, Me.OpenToolStripButton, Me.toolStripSeparator, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripSeparator3, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripButton7, Me.ToolStripSeparator4, Me.ToolStripButton8, Me.ToolStripButton9, Me.ToolStripButton10, Me.toolStripSeparator1, Me.HelpToolStripButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 35)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Padding = New System.Windows.Forms.Padding(0, 0, 2, 0)
        Me.ToolStrip1.Size = New System.Drawing.Size(1228, 33)
        Me.ToolStrip1.TabIndex = 17
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(206, 30)
        Me.ToolStripLabel1.Text = "Current Device Address: "
        '
        'ToolStripComboBox1
        '
        Me.ToolStripComboBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.ComboBox
        Me.ToolStripComboBox1.AutoSize = False
        Me.ToolStripComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ToolStripComboBox1.Name = "ToolStripComboBox1"
        Me.ToolStripComboBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolStripComboBox1.Size = New System.Drawing.Size(58, 33)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 33)
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = My.Resources.Resources.warning
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(23, 30)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        Me.ToolStripButton1.ToolTipText = "Reset RS485 DataBase to default settings."
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), System.Drawing.Image)
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(88, 30)
        Me.ToolStripButton11.Text = "OpenA"
        Me.ToolStripButton11.ToolTipText = "Open/Close Alarm Log File"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(96, 30)
        Me.OpenToolStripButton.Text = " OpenPI"
        Me.OpenToolStripButton.ToolTipText = " Open / Close PI Data Log File"
        '
        'toolStripSeparator
        '
        Me.toolStripSeparator.Name = "toolStripSeparator"
        Me.toolStripSeparator.Size = New System.Drawing.Size(6, 33)
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(23, 30)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        Me.ToolStripButton2.ToolTipText = "Open / Close Terminal Window"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(23, 30)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        Me.ToolStripButton3.ToolTipText = "Synchronise Current Device"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(23, 30)
        Me.ToolStripButton4.Text = "ToolStripButton4"
        Me.ToolStripButton4.ToolTipText = "Start / Stop PI Update for current device."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 33)
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(23, 30)
        Me.ToolStripButton5.Text = "ToolStripButton5"
        Me.ToolStripButton5.ToolTipText = "RS-485 bus configuration"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(23, 30)
        Me.ToolStripButton6.Text = "ToolStripButton6"
        Me.ToolStripButton6.ToolTipText = "Com Port Settings"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(23, 30)
        Me.ToolStripButton7.Text = "ToolStripButton7"
        Me.ToolStripButton7.ToolTipText = "Device Settings"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 33)
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(23, 30)
        Me.ToolStripButton8.Text = "ToolStripButton8"
        Me.ToolStripButton8.ToolTipText = "Export EEPROM Configuration File"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(23, 30)
        Me.ToolStripButton9.Text = "ToolStripButton9"
        Me.ToolStripButton9.ToolTipText = "Import EEPROM Configuration File"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton10.Enabled = False
        Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Size = New System.Drawing.Size(23, 30)
        Me.ToolStripButton10.Text = "ToolStripButton10"
        Me.ToolStripButton10.ToolTipText = "Edit User Gas Table Parameters"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        Me.toolStripSeparator1.Size = New System.Drawing.Size(6, 33)
        '
        'HelpToolStripButton
        '
        Me.HelpToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.HelpToolStripButton.Image = CType(resources.GetObject("HelpToolStripButton.Image"), System.Drawing.Image)
        Me.HelpToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.HelpToolStripButton.Name = "HelpToolStripButton"
        Me.HelpToolStripButton.Size = New System.Drawing.Size(23, 30)
        Me.HelpToolStripButton.Text = "He&lp"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(18, 802)
        Me.ProgressBar1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(630, 18)
        Me.ProgressBar1.TabIndex = 18
        Me.ProgressBar1.Visible = False
        '
        'lblDEventsList
        '
        Me.lblDEventsList.AutoSize = True
        Me.lblDEventsList.Location = New System.Drawing.Point(200, 218)
        Me.lblDEventsList.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDEventsList.Name = "lblDEventsList"
        Me.lblDEventsList.Size = New System.Drawing.Size(167, 20)
        Me.lblDEventsList.TabIndex = 21
        Me.lblDEventsList.Text = "Alarm Events Register"
        '
        'lblPIData
        '
        Me.lblPIData.AutoSize = True
        Me.lblPIData.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPIData.Location = New System.Drawing.Point(33, 82)
        Me.lblPIData.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblPIData.Name = "lblPIData"
        Me.lblPIData.Size = New System.Drawing.Size(144, 25)
        Me.lblPIData.TabIndex = 23
        Me.lblPIData.Text = "Meter PI Data"
        '
        'tmrPIRecord
        '
        Me.tmrPIRecord.Interval = 1000
        '
        'tmrSincAll
        '
        Me.tmrSincAll.Interval = 300
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblDERlist)
        Me.GroupBox1.Controls.Add(Me.cmdResetDiagEventsReg)
        Me.GroupBox1.Controls.Add(Me.txtDiagEventsReg)
        Me.GroupBox1.Controls.Add(Me.cmdResetDER)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txtEvRegister)
        Me.GroupBox1.Controls.Add(Me.lblDEventsList)
        Me.GroupBox1.Controls.Add(Me.btnPILogControl)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 82)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.GroupBox1.Size = New System.Drawing.Size(540, 577)
        Me.GroupBox1.TabIndex = 25
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "All Devices PI Data"
        '
        'lblDERlist
        '
        Me.lblDERlist.AutoSize = True
        Me.lblDERlist.Location = New System.Drawing.Point(62, 218)
        Me.lblDERlist.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDERlist.Name = "lblDERlist"
        Me.lblDERlist.Size = New System.Drawing.Size(201, 20)
        Me.lblDERlist.TabIndex = 37
        Me.lblDERlist.Text = "Diagnostic Events Register"
        '
        'cmdResetDiagEventsReg
        '
        Me.cmdResetDiagEventsReg.Location = New System.Drawing.Point(300, 477)
        Me.cmdResetDiagEventsReg.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdResetDiagEventsReg.Name = "cmdResetDiagEventsReg"
        Me.cmdResetDiagEventsReg.Size = New System.Drawing.Size(130, 66)
        Me.cmdResetDiagEventsReg.TabIndex = 36
        Me.cmdResetDiagEventsReg.Text = "Reset Diag. Events Reg."
        Me.cmdResetDiagEventsReg.UseVisualStyleBackColor = True
        '
        'txtDiagEventsReg
        '
        Me.txtDiagEventsReg.ForeColor = System.Drawing.Color.Red
        Me.txtDiagEventsReg.Location = New System.Drawing.Point(120, 292)
        Me.txtDiagEventsReg.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtDiagEventsReg.Multiline = True
        Me.txtDiagEventsReg.Name = "txtDiagEventsReg"
        Me.txtDiagEventsReg.ReadOnly = True
        Me.txtDiagEventsReg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtDiagEventsReg.Size = New System.Drawing.Size(332, 221)
        Me.txtDiagEventsReg.TabIndex = 35
        '
        'cmdResetDER
        '
        Me.cmdResetDER.Location = New System.Drawing.Point(220, 496)
        Me.cmdResetDER.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.cmdResetDER.Name = "cmdResetDER"
        Me.cmdResetDER.Size = New System.Drawing.Size(130, 47)
        Me.cmdResetDER.TabIndex = 32
        Me.cmdResetDER.Text = "Reset Alarm Events Reg."
        Me.cmdResetDER.UseVisualStyleBackColor = True
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(200, 126)
        Me.Label11.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(91, 20)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "DiagEvents"
        '
        'txtEvRegister
        '
        Me.txtEvRegister.ForeColor = System.Drawing.Color.Red
        Me.txtEvRegister.Location = New System.Drawing.Point(22, 292)
        Me.txtEvRegister.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.txtEvRegister.Multiline = True
        Me.txtEvRegister.Name = "txtEvRegister"
        Me.txtEvRegister.ReadOnly = True
        Me.txtEvRegister.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtEvRegister.Size = New System.Drawing.Size(332, 221)
        Me.txtEvRegister.TabIndex = 26
        '
        'btnPILogControl
        '
        Me.btnPILogControl.Location = New System.Drawing.Point(15, 242)
        Me.btnPILogControl.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.btnPILogControl.Name = "btnPILogControl"
        Me.btnPILogControl.Size = New System.Drawing.Size(126, 35)
        Me.btnPILogControl.TabIndex = 25
        Me.btnPILogControl.Text = "Start PI Log"
        Me.btnPILogControl.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(200, 106)
        Me.Label10.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 20)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "AlmEvents"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(52, 20)
        Me.Label4.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(82, 20)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Tag Name"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(4, 20)
        Me.Label3.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(46, 20)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "Dev#"
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.AutoScroll = True
        Me.TableLayoutPanel1.ColumnCount = 1
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 1020.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 30.0!))
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(9, 45)
        Me.TableLayoutPanel1.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.TableLayoutPanel1.MaximumSize = New System.Drawing.Size(1080, 500)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(530, 500)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(113, 22)
        Me.Label12.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(167, 20)
        Me.Label12.TabIndex = 38
        Me.Label12.Text = "Parameter Description"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(450, 22)
        Me.Label8.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(50, 20)
        Me.Label8.TabIndex = 6
        Me.Label8.Text = "Value"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(7, 22)
        Me.Label6.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(74, 20)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Reg. Bits"
        '
        'lblStanby
        '
        Me.lblStanby.AutoSize = True
        Me.lblStanby.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStanby.ForeColor = System.Drawing.Color.Blue
        Me.lblStanby.Location = New System.Drawing.Point(58, 851)
        Me.lblStanby.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblStanby.Name = "lblStanby"
        Me.lblStanby.Size = New System.Drawing.Size(0, 29)
        Me.lblStanby.TabIndex = 26
        '
        'ModBusTimer
        '
        Me.ModBusTimer.Interval = 1500
        '
        'tmrTempLog
        '
        Me.tmrTempLog.Interval = 10000
        '
        'StatusGroupBox
        '
        Me.StatusGroupBox.Controls.Add(Me.Label12)
        Me.StatusGroupBox.Controls.Add(Me.TableLayoutPanel2)
        Me.StatusGroupBox.Controls.Add(Me.Label6)
        Me.StatusGroupBox.Controls.Add(Me.Label8)
        Me.StatusGroupBox.Location = New System.Drawing.Point(679, 82)
        Me.StatusGroupBox.Name = "StatusGroupBox"
        Me.StatusGroupBox.Size = New System.Drawing.Size(537, 577)
        Me.StatusGroupBox.TabIndex = 27
        Me.StatusGroupBox.TabStop = False
        Me.StatusGroupBox.Text = "Motor Status Register"
        '
        'TableLayoutPanel2
        '
        Me.TableLayoutPanel2.ColumnCount = 3
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 10.79222!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 62.62975!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 26.57803!))
        Me.TableLayoutPanel2.Location = New System.Drawing.Point(6, 45)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowCount = 13
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle())
        Me.TableLayoutPanel2.Size = New System.Drawing.Size(525, 526)
        Me.TableLayoutPanel2.TabIndex = 44
        '
        'FormLoadTimer
        '
        Me.FormLoadTimer.Interval = 1500
        '
        'gpbOpening
        '
        Me.gpbOpening.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.gpbOpening.BackColor = System.Drawing.SystemColors.Control
        Me.gpbOpening.Controls.Add(Me.PictureBox2)
        Me.gpbOpening.Controls.Add(Me.Label9)
        Me.gpbOpening.Controls.Add(Me.Label7)
        Me.gpbOpening.Controls.Add(Me.Label5)
        Me.gpbOpening.Controls.Add(Me.PictureBox1)
        Me.gpbOpening.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gpbOpening.Location = New System.Drawing.Point(542, 82)
        Me.gpbOpening.Name = "gpbOpening"
        Me.gpbOpening.Size = New System.Drawing.Size(140, 571)
        Me.gpbOpening.TabIndex = 28
        Me.gpbOpening.TabStop = False
        Me.gpbOpening.Text = "Valve Openinig"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(18, 353)
        Me.Label9.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(43, 25)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "0%"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(18, 197)
        Me.Label7.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 25)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "50%"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(7, 60)
        Me.Label5.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(67, 25)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "100%"
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox2.Location = New System.Drawing.Point(80, 60)
        Me.PictureBox2.MaximumSize = New System.Drawing.Size(22, 500)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(22, 307)
        Me.PictureBox2.TabIndex = 1
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Lime
        Me.PictureBox1.BackgroundImage = CType(resources.GetObject("PictureBox1.BackgroundImage"), System.Drawing.Image)
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox1.Location = New System.Drawing.Point(80, 60)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(22, 307)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'ProgressBar2
        '
        Me.ProgressBar2.BackColor = System.Drawing.Color.Aqua
        Me.ProgressBar2.Location = New System.Drawing.Point(796, 720)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(398, 15)
        Me.ProgressBar2.TabIndex = 29
        '
        'txtVP
        '
        Me.txtVP.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVP.Location = New System.Drawing.Point(998, 675)
        Me.txtVP.MaxLength = 10
        Me.txtVP.Name = "txtVP"
        Me.txtVP.Size = New System.Drawing.Size(110, 35)
        Me.txtVP.TabIndex = 30
        Me.txtVP.Text = "0.00"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.Location = New System.Drawing.Point(1119, 678)
        Me.Label13.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(69, 29)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "%FS"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.Location = New System.Drawing.Point(791, 678)
        Me.Label14.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(193, 29)
        Me.Label14.TabIndex = 32
        Me.Label14.Text = "Valve Position: "
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1228, 980)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtVP)
        Me.Controls.Add(Me.ProgressBar2)
        Me.Controls.Add(Me.gpbOpening)
        Me.Controls.Add(Me.StatusGroupBox)
        Me.Controls.Add(Me.lblStanby)
        Me.Controls.Add(Me.lblPIData)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.StatusStrip2)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.grbTRmonitor)
        Me.Controls.Add(Me.rtbStatus)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.rtbMonitor)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Margin = New System.Windows.Forms.Padding(4, 5, 4, 5)
        Me.MaximumSize = New System.Drawing.Size(2989, 3047)
        Me.Name = "MainForm"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "MITEVIO Configuration Utility (U)"
        Me.grbTRmonitor.ResumeLayout(False)
        Me.grbTRmonitor.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.StatusStrip2.ResumeLayout(False)
        Me.StatusStrip2.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.StatusGroupBox.ResumeLayout(False)
        Me.StatusGroupBox.PerformLayout()
        Me.gpbOpening.ResumeLayout(False)
        Me.gpbOpening.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
