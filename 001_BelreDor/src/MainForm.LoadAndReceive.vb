Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' This acesses the "UserInterfaceData" event declared in the class "ComPorts".  An instance of the class ComPorts, 
    ''' called "UserPort1", is instantiated in the Mainform.vb class module.  When serial data is received through the
    ''' serial port, "UserPort1.Port_DataReceived" in the ComPorts.vb class module executes.  This executes the event
    ''' handler for the "UserInterfaceData" event which is set to call "AccessFormMarshal" (see below).
    ''' AccessFormMarshal then invokes "AccessForm" (MainForm.vb), passing along "method" (method to be invoked) and "param"
    ''' (parameters passed to "AccessForm"
    ''' </summary>
    Private Sub MainForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Stop the formload timer
        FormLoadTimer.Stop()

        ' The form is shown before the long setup below so the window appears while ports and
        ' tables are prepared.
        Me.Show()

        'Initialize group box with M/S monitor data to not visible
        StatusGroupBox.Visible = False

        ' If we're past the Affective End Date for EEPROM data making (programming) then disallow access to these three functions
        If 0 > Date.Compare(Date.Today, Settings.Default.AFendDateTime) Then
            ' Date.Compare is negative only while today is before AFendDateTime. These functions
            ' are disabled from that date on, including the end date itself.
            TemperatureSensorToolStripMenuItem.Enabled = True
            GasFlowSpanToolStripMenuItem.Enabled = True
            LinearizationTableToolStripMenuItem.Enabled = True
            EE_Access.CheckBox1.Enabled = True
        Else
            TemperatureSensorToolStripMenuItem.Enabled = False
            GasFlowSpanToolStripMenuItem.Enabled = False
            LinearizationTableToolStripMenuItem.Enabled = False
            EE_Access.CheckBox1.Enabled = False
        End If

        'Add ToolTips
        toolTip1.AutomaticDelay = 500
        Me.Text = "MITEVIO Configuration Utility (U)"
        toolTip1.SetToolTip(btnPILogControl, "Turn Data Log On or Off")


        'Set the target flow that appears on the PI Tune and PI Pressure-Flow tab pages
        DRC_Form.txtTarget.Text = "80.0"    'Desired Target Mass Flow

        'Disallow eeprom protect button at startup until a device has been identified, if any port open goes True and when mfc alarm is set.
        EEPROM_Protected = True                 'When True disallows eeprom writes
        btnPILogControl.Visible = False
        btnPILogControl.Enabled = False         'Enable when data collection has started.

        'Set the visible size of the setup parameter table
        GroupBox1.Visible = False                 'Set to visible False when start-up!  Some controls such as combo boxes will not appear when GroupBox1 is not visible!
        Me.Width = 835                          'Organize the underlying form
        GroupBox1.Width = 800                     'Form width of the setup group box that holds the set-up controls            
        Label10.Visible = False                   'Hide unit assembly controls
        Label11.Visible = False                   'Hide unit assembly controls

        ' Right padding the width of a vertical scroll bar keeps the last column from sitting
        ' under the scroll bar.
        TableLayoutPanel1.Padding =
        New Padding(0, 0, SystemInformation.VerticalScrollBarWidth, _
                    0)

        TableLayoutPanel1.Width = 790

        TableLayoutPanel1.Height = 60

        ' Copies the current device index at start-up.
        CurDevIndexTmp = CurDevInd
        'Initialize Global Strings...
        'These strings are sent to the device with the query is made for that data.
        GlobalTotalizerRequest = ""
        GlobalTotalizer2Request = ""
        GlobalAlarmRequest = ""
        GlobalTAlarmRequest = ""
        GlobalPAlarmRequest = ""

        PILogFileOpened = False
        PILogFileHeader = False
        PILogRecActive = False
        AlarmLogFileOpened = False

        'Create instance of class ComPorts...
        UserPort1 = New ComPorts
        UserPort2 = New UtilComPorts
        ' Both sync flags start False before any port traffic.
        SyncCurrentActive = False       'this is used to prevent erroneous tq corrections.
        SyncAllActive = False           'this is used to prevent erroneous tq corrections.

        'Create instance of class PortSettingsDialog...
        MyPortSettingsDialog = New PortSettingsDialog

        'Create instance of class UtilPortSettingsDialog...
        MyUtilPortSettingsDialog = New UtilPortSettingDialog

        txtEvRegister.Visible = False
        txtDiagEventsReg.Visible = False
        lblPIData.Visible = False
        lblDEventsList.Visible = False
        lblDERlist.Visible = False
        cmdResetDER.Visible = False
        cmdResetDiagEventsReg.Visible = False
        '
        'Serial port polling (monitors for changes in the available ports)...
        tmrLookForPortChanges.Interval = 1000
        ' Port polling starts stopped. When it does run, the tick below stops it as soon as any
        ' port exists.
        tmrLookForPortChanges.Stop()

        'Set time for acknowlegement of CR at command transmission...
        'And restart time after status request as Rx monitor.
        tmrRxTimeOut.Interval = 2000

        'Timer to repeatedly update MainForm current time display...
        tmrRealTime.Interval = 1000
        ' Updates the time display every second from start-up, whether or not a port is open.
        tmrRealTime.Start()

        'Disable Rx monitor until status request is started. Stop port comm to accept command.
        tmrRxTimeOut.Stop()

        'ModBus timer...
        tmrTxQueue.Interval = 100

        'Device address database...
        TableExsist = False

        lblStanby.Text = ""
        lblStanby.Visible = False
        rtbMonitor.Visible = False
        ' Starts in black, the same colour a good reply restores.
        ToolStripStatusLabel5.ForeColor = Color.Black

        ' Neither port may transmit until it is opened below or a reply arrives.
        UserPort1.ReadyToTransmit = False
        UserPort2.ReadyToTransmit = False

        CommErrorCounter = 0
        UtilCommErrorCounter = 0
        ' Shows "EC:0" at start-up. The same format is used when a CR resets the counter.
        ToolStripStatusLabel5.Text = "EC:" & CommErrorCounter
        ' Uses the current culture's date and time format.
        ToolStripStatusLabel9.Text = Date.Now.ToString()

        MixtureActive = False

        'Identify which COM ports are available and load into array "myPortNames()"..
        UtilComPorts.FindComPorts()
        ComPorts.FindComPorts()

        ' InitializeDisplayElements puts data into the display controls.
        ' SetInitialPortParameters reads from comprots.vb
        ' SetInitialUtilPortParameters reads from comprots.vb
        InitializeDisplayElements()
        SetInitialPortParameters()
        SetInitialUtilPortParameters()

        'Make sure the export to cell file function is inactive...
        CF_Export.EE_Export_Active = False

        ' Ports are opened and the Tx queue timers started only when a COM port was found.
        ' Otherwise they stay stopped.
        If ComPorts.comPortExists = True Then

            'If a COM port is found, search to see if "BusSettings.bin" exists.  If so, import data to validate the COM port again, read device status (DEVICE ID, SN, version, ADC)
            'and update the Bus Setting table
            RS485BusTable = BusSettingsDialog.GetBusTable()


            'Initialize RS485BusTable for max num devices...
            If TableExsist = True Then

                Dim myKey() As DataColumn                  'set-up key identifier
                myKey = RS485BusTable.PrimaryKey
                ' Counts all rows, present or not.
                Dim DeviceCount As Integer = RS485BusTable.Rows.Count                           'Total devices in df

                Dim ActiveDeviceCount As Integer = 0
                Dim TempIndex As Integer = 0

                ' Reset so the count reflects only the table just read.
                BusSettingsDialog.ActiveDeviceNumber = 0

                'obtain the number of active channels and report the status on the MainForm in the lower left corner after the ":".
                For Each myRow As DataRow In RS485BusTable.Rows

                    ' The Active column is compared as text. Only "0" marks a device absent; any
                    ' other value, including an empty one, counts as present.
                    If myRow("Active").ToString() = "0" Then
                        ComPorts.allGiDevices(TempIndex).PresentOnBus = False
                    Else                                                    '{allGiDevices(tempindex) are setup and initialized}
                        ActiveDeviceCount = ActiveDeviceCount + 1       'a device is present
                        ' Counts the same devices as ActiveDeviceCount. This one is kept on
                        ' BusSettingsDialog after this method ends.
                        BusSettingsDialog.ActiveDeviceNumber = BusSettingsDialog.ActiveDeviceNumber + 1
                        ComPorts.allGiDevices(TempIndex).PresentOnBus = True
                        ' Only present devices get an address from the table. Absent ones keep
                        ' whatever address they already had.
                        ComPorts.allGiDevices(TempIndex).RS845Address = myRow("Address").ToString()
                    End If

                    ' Advances for every row, active or not, so row n of the table always maps to
                    ' allGiDevices(n). The table must not have more rows than allGiDevices has
                    ' entries.
                    TempIndex = TempIndex + 1
                Next myRow

                ' Shows total then present. For example, 4 rows with 3 active shows "Total
                ' Devices: 4/3".
                ToolStripStatusLabel8.Text = "Total Devices: " & DeviceCount & "/" & ActiveDeviceCount      'ToolStripStatusLabel8 is lower naMe of the Form that is a clickable shortcut to read name table

                DisplayDeviceAddresses()

                ' In VB, + binds tighter than &, so the index is added before joining. Index 0
                ' shows "CD: 1", and no selection (-1) shows "CD: 0".
                ToolStripStatusLabel7.Text = "CD: " & ToolStripComboBox1.SelectedIndex + 1
            Else                                                         'if bus settings table does not exist then check for deivce to make a table with the 'm' key

                ' With no bus table, the status bar always reads "Total Devices: 1/0".
                ToolStripStatusLabel8.Text = "Total Devices: " & 1 & "/0"             'ToolStripStatusLabel8 is lower naMe of the Form that is a clickable shortcut to read name table
                ToolStripStatusLabel7.Text = "CD: " & ToolStripComboBox1.SelectedIndex + 1

            End If

            ' The port is picked by the position selected in cmbPort. The order of that list must
            ' match myPortNames, and an item must be selected.
            UserPort1.SelectedPort.PortName = ComPorts.myPortNames(MyPortSettingsDialog.cmbPort.SelectedIndex)      'open specific selected port from dropdown

            'Set & display default font color...
            myColor = ToolStripStatus_TQ.BackColor

            'Open com port since "Open port on startup" is checked...
            If MyPortSettingsDialog.chkOpenComPortOnStartup.Checked = True Then

                ' PortOpen keeps the result of OpenComPort.
                UserPort1.PortOpen = UserPort1.OpenComPort()
                UserPort1.ReadyToTransmit = True

                ' Opening the port routes the display through AccessForm. When the port is not
                ' opened, the same settings are shown by a direct call.
                AccessForm("DisplayCurrentSettings", "", Color.Black)        'print MITEVIO data

                '==============================================================
                AccessForm("DisplayStatus", "", Color.Black)            'Open port, status appears
            Else
                DisplayCurrentSettings()
                '==============================================================
            End If

            'Initialize UtilCurentActivedeviceindex
            'Initialize UtilCurDevInd
            UtilCurDevInd = 0
            'Initialize UtilCurrentAddress
            strUtilCurrentAddress = savedUtilDevAddress           'set the dafault Util active device address

            'Open com port since "Open port on startup" is checked...
            If MyUtilPortSettingsDialog.chkOpenComPortOnStartup.Checked = True Then
                UserPort2.PortOpen = UserPort2.OpenComPort()
                ' Set True after the open call, the same as for UserPort1.
                UserPort2.ReadyToTransmit = True

                AccessForm("DisplayUtilCurrentSettings", "", Color.Black)

                '==============================================================
                AccessForm("DisplayStatus", "", Color.Black)
            Else
                DisplayUtilCurrentSettings()
                '==============================================================
            End If
            '
            tmrTxQueue.Start()              'ModBus
            tmrUtilTxQueue.Start()         'modbus

            ' The monitor group is shown or hidden to match the saved checkbox.
            If MyPortSettingsDialog.chkMonitor.Checked = True Then
                grbTRmonitor.Visible = True
            Else
                grbTRmonitor.Visible = False

            End If

        End If

        ' Runs whether or not a COM port was found, so CurDevInd must be a valid index into
        ' allGiDevices.
        ComPorts.allGiDevices(CurDevInd).ModBusStatus = "1"

        ' Layout is held off while the 39 labels are added, so the table is not laid out again
        ' after each Add. It is resumed further down.
        Me.SuspendLayout()

        TableLayoutPanel2.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single

        ' Status grid of 13 rows and 3 columns. Column 0 holds the bit numbers, column 1 the
        ' description and column 2 the value. The array index equals the row, not the bit number.
        lblBits(0) = New Label()                                    'create a label object
        lblBits(0).Size = (New Size(30, 18))              ' Column width 
        lblBits(0).TextAlign = ContentAlignment.MiddleCenter        ' Nudge text 
        lblBits(0).Text = "0"
        TableLayoutPanel2.Controls.Add(lblBits(0), 0, 0)            'CREATE Label with column 0 coordinate and row 0 coordinate

        lblBits(1) = New Label()                                    'create a label object
        lblBits(1).Size = (New Size(30, 18))              ' Column width 
        lblBits(1).TextAlign = ContentAlignment.MiddleCenter        ' Nudge text 
        lblBits(1).Text = "1"
        TableLayoutPanel2.Controls.Add(lblBits(1), 0, 1)        'CREATE Label with column 0 coordinate and row 1 coordinate

        lblBits(2) = New Label()                                    'create a label object
        lblBits(2).Size = (New Size(30, 18))              ' Column width
        lblBits(2).TextAlign = ContentAlignment.MiddleCenter        ' Nudge text 
        lblBits(2).Text = "2"
        TableLayoutPanel2.Controls.Add(lblBits(2), 0, 2)        'CREATE Label with column 0 coordinate and row 2 coordinate

        lblBits(3) = New Label()                                    'create a label object
        lblBits(3).Size = (New Size(30, 18))              ' Column width
        lblBits(3).TextAlign = ContentAlignment.MiddleCenter        ' Nudge text 
        lblBits(3).Text = "3"
        TableLayoutPanel2.Controls.Add(lblBits(3), 0, 3)        'CREATE Label with column 0 coordinate and row 3 coordinate

        lblBits(4) = New Label()                                    'create a label object
        lblBits(4).Size = (New Size(30, 18))              ' Column width
        lblBits(4).TextAlign = ContentAlignment.MiddleCenter        ' Nudge text 
        lblBits(4).Text = "4"
        TableLayoutPanel2.Controls.Add(lblBits(4), 0, 4)        'CREATE Label with column 0 coordinate and row 4 coordinate

        lblBits(5) = New Label()                                    'create a label object
        lblBits(5).Size = (New Size(30, 18))              ' Column width
        lblBits(5).TextAlign = ContentAlignment.MiddleCenter        ' Nudge text 
        ' Bits 5 and 6 share row 5, so from here on the row is lower than the bit. Row 6 is bit 7,
        ' row 11 is bit 12, and row 12 is bit 15. Bits 13 and 14 have no row, so anything writing
        ' lblValue must map bit to row this way.
        lblBits(5).Text = "5-6"
        TableLayoutPanel2.Controls.Add(lblBits(5), 0, 5)        'CREATE Label with column 0 coordinate and row 5 coordinate

        lblBits(6) = New Label()                                    'create a label object
        lblBits(6).Size = (New Size(30, 18))              ' Column width
        lblBits(6).TextAlign = ContentAlignment.MiddleCenter        ' Nudge text 
        lblBits(6).Text = "7"
        TableLayoutPanel2.Controls.Add(lblBits(6), 0, 6)        'CREATE Label with column 0 coordinate and row 6 coordinate

        lblBits(7) = New Label()                                    'create a label object
        lblBits(7).Size = (New Size(30, 18))              ' Column width
        lblBits(7).TextAlign = ContentAlignment.MiddleCenter        ' Nudge text 
        lblBits(7).Text = "8"
        TableLayoutPanel2.Controls.Add(lblBits(7), 0, 7)        'CREATE Label with column 0 coordinate and row 7 coordinate

        lblBits(8) = New Label()                                    'create a label object
        lblBits(8).Size = (New Size(30, 18))              ' Column width
        lblBits(8).TextAlign = ContentAlignment.MiddleCenter        ' Nudge text 
        lblBits(8).Text = "9"
        TableLayoutPanel2.Controls.Add(lblBits(8), 0, 8)        'CREATE Label with column 0 coordinate and row 8 coordinate

        lblBits(9) = New Label()                                    'create a label object
        lblBits(9).Size = (New Size(30, 18))              ' Column width
        lblBits(9).TextAlign = ContentAlignment.MiddleCenter        ' Nudge text 
        lblBits(9).Text = "10"
        TableLayoutPanel2.Controls.Add(lblBits(9), 0, 9)        'CREATE Label with column 0 coordinate and row 9 coordinate

        lblBits(10) = New Label()                                    'create a label object
        lblBits(10).Size = (New Size(30, 18))              ' Column width
        lblBits(10).TextAlign = ContentAlignment.MiddleCenter        ' Nudge text 
        lblBits(10).Text = "11"
        TableLayoutPanel2.Controls.Add(lblBits(10), 0, 10)        'CREATE Label with column 0 coordinate and row 10 coordinate

        lblBits(11) = New Label()                                    'create a label object
        lblBits(11).Size = (New Size(30, 18))              ' Column width
        lblBits(11).TextAlign = ContentAlignment.MiddleCenter        ' Nudge text 
        lblBits(11).Text = "12"
        TableLayoutPanel2.Controls.Add(lblBits(11), 0, 11)        'CREATE Label with column 0 coordinate and row 11 coordinate

        lblBits(12) = New Label()                                    'create a label object
        lblBits(12).Size = (New Size(30, 18))              ' Column width
        lblBits(12).TextAlign = ContentAlignment.MiddleCenter        ' Nudge text 
        ' The last row is bit 15.
        lblBits(12).Text = "15"
        TableLayoutPanel2.Controls.Add(lblBits(12), 0, 12)        'Create Label with column 0 coordinate and row 12 coordinate

        '===============================Start Column 1 data=================
        lblDescription(0) = New Label()                         ' create a label object
        lblDescription(0).Size = (New Size(200, 25))            ' Column width
        lblDescription(0).TextAlign = ContentAlignment.MiddleLeft   ' Nudge text 
        lblDescription(0).Text = "High-impedance state [HiZ]"
        TableLayoutPanel2.Controls.Add(lblDescription(0), 1, 0)             'Create Label with column 1 coordinate and row 0 coordinate

        lblDescription(1) = New Label()                                              ' create a label object
        lblDescription(1).Size = (New Size(200, 25))            ' Column width
        lblDescription(1).TextAlign = ContentAlignment.MiddleLeft   ' Nudge text 
        lblDescription(1).Text = "Motor is Busy [BYZY]"
        TableLayoutPanel2.Controls.Add(lblDescription(1), 1, 1)             'Create Label with column 1 coordinate and row 1 coordinate

        lblDescription(2) = New Label()                                              ' create a label object
        lblDescription(2).Size = (New Size(200, 25))            ' Column width
        lblDescription(2).TextAlign = ContentAlignment.MiddleLeft   ' Nudge text 
        lblDescription(2).Text = "Home Position Switch [SW_F]"
        TableLayoutPanel2.Controls.Add(lblDescription(2), 1, 2)              'Create Label with column 1 coordinate and row 2 coordinate

        lblDescription(3) = New Label()                                              ' create a label object
        lblDescription(3).Size = (New Size(200, 25))            ' Column width
        lblDescription(3).TextAlign = ContentAlignment.MiddleLeft   ' Nudge text 
        lblDescription(3).Text = "HP switch turn-on event [SW_EVN]"
        TableLayoutPanel2.Controls.Add(lblDescription(3), 1, 3)               'Create Label with column 1 coordinate and row 3 coordinate


        lblDescription(4) = New Label()                       ' create a label object
        lblDescription(4).Size = (New Size(200, 25))          ' Column width
        lblDescription(4).TextAlign = ContentAlignment.MiddleLeft   ' Nudge text 
        lblDescription(4).Text = "Motor Direction [DIR]"
        TableLayoutPanel2.Controls.Add(lblDescription(4), 1, 4)      'Create Label with column 1 coordinate and row 4 coordinate

        lblDescription(5) = New Label()                        ' create a label object
        lblDescription(5).Size = (New Size(200, 25))           ' Column width
        lblDescription(5).TextAlign = ContentAlignment.MiddleLeft     ' Nudge text 
        lblDescription(5).Text = "Motor Motion State [MOT_ST]"
        TableLayoutPanel2.Controls.Add(lblDescription(5), 1, 5)        'Create Label with column 1 coordinate and row 5 coordinate


        lblDescription(6) = New Label()                                 ' create a label object
        ' Rows with longer texts use a 250-pixel label so the text is not clipped.
        lblDescription(6).Size = (New Size(250, 25))                    ' Column width
        lblDescription(6).TextAlign = ContentAlignment.MiddleLeft       ' Nudge text 
        lblDescription(6).Text = "Command can't be performed [NOTPERF]"
        TableLayoutPanel2.Controls.Add(lblDescription(6), 1, 6)         'Create Label with column 1 coordinate and row 6 coordinate

        lblDescription(7) = New Label()                                  ' create a label object
        lblDescription(7).Size = (New Size(250, 25))                  ' Column width
        lblDescription(7).TextAlign = ContentAlignment.MiddleLeft   ' Nudge text 
        lblDescription(7).Text = "Wrong Command [WRONG_CMD]"
        TableLayoutPanel2.Controls.Add(lblDescription(7), 1, 7)      'Create Label with column 1 coordinate and row 7 coordinate

        lblDescription(8) = New Label()                              ' create a label object
        lblDescription(8).Size = (New Size(250, 25))             ' Column width
        lblDescription(8).TextAlign = ContentAlignment.MiddleLeft   ' Nudge text 
        lblDescription(8).Text = "Undervoltage Lockout or Reset [UVLO]"
        TableLayoutPanel2.Controls.Add(lblDescription(8), 1, 8)       'Create Label with column 1 coordinate and row 8 coordinate

        lblDescription(9) = New Label()                              ' create a label object
        lblDescription(9).Size = (New Size(200, 25))            ' Column width
        lblDescription(9).TextAlign = ContentAlignment.MiddleLeft   ' Nudge text 
        lblDescription(9).Text = "Thermal Warning Event [TH_WRN]"
        TableLayoutPanel2.Controls.Add(lblDescription(9), 1, 9)      'Create Label with column 1 coordinate and row 9 coordinate

        lblDescription(10) = New Label()                               ' create a label object
        lblDescription(10).Size = (New Size(250, 25))             ' Column width
        lblDescription(10).TextAlign = ContentAlignment.MiddleLeft   ' Nudge text 
        lblDescription(10).Text = "Thermal Shutdown Event [TH_SD]"
        TableLayoutPanel2.Controls.Add(lblDescription(10), 1, 10)     'Create Label with column 1 coordinate and row 10 coordinate

        lblDescription(11) = New Label()                         ' create a label object
        lblDescription(11).Size = (New Size(250, 25))            ' Column width
        lblDescription(11).TextAlign = ContentAlignment.MiddleLeft   ' Nudge text 
        lblDescription(11).Text = "Overcurrent Detection Event [OCD]"
        TableLayoutPanel2.Controls.Add(lblDescription(11), 1, 11)     'Create Label with column 1 coordinate and row 11 coordinate

        lblDescription(12) = New Label()                               ' create a label object
        lblDescription(12).Size = (New Size(250, 25))           ' Column width
        lblDescription(12).TextAlign = ContentAlignment.MiddleLeft   ' Nudge text 
        lblDescription(12).Text = "Motor in Step-Clock Mode [SCK_MOD]"
        TableLayoutPanel2.Controls.Add(lblDescription(12), 1, 12)     'Create Label with column 1 coordinate and row 12 coordinate
        '
        '=======Column 2 data
        '


        lblValue(0) = New Label()                         ' create a label object
        lblValue(0).Size = (New Size(90, 25))             ' Column width
        lblValue(0).TextAlign = ContentAlignment.MiddleLeft
        ' Each value shows "No Data" until something writes to it.
        lblValue(0).Text = "No Data"
        TableLayoutPanel2.Controls.Add(lblValue(0), 2, 0)      'Create Label with column 2 coordinate and row 0 coordinate

        lblValue(1) = New Label()                                       ' create a label object
        lblValue(1).Size = (New Size(90, 25))           ' Column width
        lblValue(1).TextAlign = ContentAlignment.MiddleLeft
        lblValue(1).Text = "No Data"
        TableLayoutPanel2.Controls.Add(lblValue(1), 2, 1)          'Create Label with column 2 coordinate and row 1 coordinate

        lblValue(2) = New Label()                                        ' create a label object
        lblValue(2).Size = (New Size(90, 25))           ' Column width
        lblValue(2).TextAlign = ContentAlignment.MiddleLeft
        lblValue(2).Text = "No Data"
        TableLayoutPanel2.Controls.Add(lblValue(2), 2, 2)          'Create Label with column 2 coordinate and row 2 coordinate

        lblValue(3) = New Label()                                        ' create a label object
        lblValue(3).Size = (New Size(90, 25))           ' Column width
        lblValue(3).TextAlign = ContentAlignment.MiddleLeft
        lblValue(3).Text = "No Data"
        TableLayoutPanel2.Controls.Add(lblValue(3), 2, 3)          'Create Label with column 2 coordinate and row 3 coordinate

        lblValue(4) = New Label()                                        ' create a label object
        lblValue(4).Size = (New Size(90, 25))           ' Column width
        lblValue(4).TextAlign = ContentAlignment.MiddleLeft
        lblValue(4).Text = "No Data"
        TableLayoutPanel2.Controls.Add(lblValue(4), 2, 4)          'Create Label with column 2 coordinate and row 4 coordinate

        lblValue(5) = New Label()                                        ' create a label object
        lblValue(5).Size = (New Size(90, 25))           ' Column width
        lblValue(5).TextAlign = ContentAlignment.MiddleLeft
        lblValue(5).Text = "No Data"
        TableLayoutPanel2.Controls.Add(lblValue(5), 2, 5)          'Create Label with column 2 coordinate and row 5 coordinate

        lblValue(6) = New Label()                                        ' create a label object
        lblValue(6).Size = (New Size(90, 25))           ' Column width
        lblValue(6).TextAlign = ContentAlignment.MiddleLeft
        lblValue(6).Text = "No Data"
        TableLayoutPanel2.Controls.Add(lblValue(6), 2, 6)          'Create Label with column 2 coordinate and row 6 coordinate

        lblValue(7) = New Label()                                        ' create a label object
        lblValue(7).Size = (New Size(90, 25))           ' Column width
        lblValue(7).TextAlign = ContentAlignment.MiddleLeft
        lblValue(7).Text = "No Data"
        TableLayoutPanel2.Controls.Add(lblValue(7), 2, 7)          'Create Label with column 2 coordinate and row 7 coordinate

        lblValue(8) = New Label()                                        ' create a label object
        lblValue(8).Size = (New Size(90, 25))           ' Column width
        lblValue(8).TextAlign = ContentAlignment.MiddleLeft
        lblValue(8).Text = "No Data"
        TableLayoutPanel2.Controls.Add(lblValue(8), 2, 8)          'Create Label with column 2 coordinate and row 8 coordinate

        lblValue(9) = New Label()                                        ' create a label object
        lblValue(9).Size = (New Size(90, 25))           ' Column width
        lblValue(9).TextAlign = ContentAlignment.MiddleLeft
        lblValue(9).Text = "No Data"
        TableLayoutPanel2.Controls.Add(lblValue(9), 2, 9)          'Create Label with column 2 coordinate and row 9 coordinate

        lblValue(10) = New Label()                                        ' create a label object
        lblValue(10).Size = (New Size(90, 25))           ' Column width
        lblValue(10).TextAlign = ContentAlignment.MiddleLeft
        lblValue(10).Text = "No Data"
        TableLayoutPanel2.Controls.Add(lblValue(10), 2, 10)          'Create Label with column 2 coordinate and row 10 coordinate

        lblValue(11) = New Label()                                        ' create a label object
        lblValue(11).Size = (New Size(90, 25))           ' Column width
        lblValue(11).TextAlign = ContentAlignment.MiddleLeft
        lblValue(11).Text = "No Data"
        TableLayoutPanel2.Controls.Add(lblValue(11), 2, 11)          'Create Label with column 2 coordinate and row 11 coordinate

        lblValue(12) = New Label()                                        ' create a label object
        lblValue(12).Size = (New Size(90, 25))           ' Column width
        lblValue(12).TextAlign = ContentAlignment.MiddleLeft
        lblValue(12).Text = "No Data"
        TableLayoutPanel2.Controls.Add(lblValue(12), 2, 12)          'Create Label with column 2 coordinate and row 12 coordinate

        ' Pairs with SuspendLayout above. Update paints the new labels right away.
        Me.ResumeLayout()               'redraw the form
        Me.Update()

        ' FormLoadTimer was stopped at the top of this method and is restarted only after all
        ' setup is done.
        FormLoadTimer.Start()

        ' Handlers are attached only after the ports, dialogs and grid exist. Data events raised
        ' before this point reach no handler.
        AddHandler UserPort1.UserInterfaceData, AddressOf AccessFormMarshal 'Port1 "asynchronous" thread for the Mainform(seqs the non-memory tx/rx strings).

        AddHandler MyPortSettingsDialog.UserInterfaceData, AddressOf AccessFormMarshal
        AddHandler MyPortSettingsDialog.UserInterfacePortSettings, AddressOf SetPortParameters      'Set the ports parameters dialog control values.
        AddHandler MyPortSettingsDialog.UserInterfaceControlSettings, AddressOf SetControlParameters 'Set the ports control dialog control values.

        '' added for the Utility port settings and functionality tab.
        AddHandler UtilComPorts.UtilUserInterfaceData, AddressOf AccessFormMarshal 'Port2 asynchronous thread added for the Mainform(seqs. of Controlware functional tests)
        AddHandler MyUtilPortSettingsDialog.UtilUserInterfaceData, AddressOf AccessFormMarshal
        AddHandler MyUtilPortSettingsDialog.UserInterfacePortSettings, AddressOf SetUtilPortParameters
        AddHandler MyUtilPortSettingsDialog.UserInterfaceControlSettings, AddressOf SetUtilControlParameters

        ' Set last, so it is True only once every handler above is attached.
        FormLoaded = True

    End Sub
    ''' <summary>
    ''' Writers are closed before their streams so buffered lines reach the file first. Each test
    ''' checks only the stream, so a writer must be set whenever its stream is.
    ''' </summary>
    Private Sub MainForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        'Close the PI data logging file if it is open
        If (PIlogStream Is Nothing) = False Then
            PIsw.Close()
            PIlogStream.Close()
        End If

        'Close the Alarm logging file if it is open
        If (AlarmLogStream Is Nothing) = False Then
            ALsw.Close()
            AlarmLogStream.Close()
            ' The menu text, the opened flag and the file name are reset together so a later open
            ' starts from a closed state.
            mnuFile_Read.Text = "Open Alarm Log File"           'Set button text
            AlarmLogFileOpened = False
            AlarmLogFileName = ""
        End If

        If (DRCLogStream Is Nothing) = False Then
            DRCsw.Close()
            DRCLogStream.Close()
            ToolStripMenuItem3.Text = "Open Log File"           'Set button text
            DRCLogFileOpened = False
            DRCLogFileName = ""
        End If

        If Not (TempLogStream Is Nothing) Then

            Tempsw.Close()
            TempLogStream.Close()

        End If

        'Function in PortSettingsControl.vb
        UserPort1.CloseComPort(UserPort1.SelectedPort)
        UserPort2.CloseComPort(UserPort2.SelectedPort)
        SavePreferences()

        SaveUtilPreferences()

    End Sub
    ''' <summary>
    ''' Runs on every text change, including text set by code, so each update of rtbMonitor calls
    ''' ProcessTextboxInput.
    ''' </summary>
    Private Sub rtbMonitor_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbMonitor.TextChanged
        ' Monitors rtbMonitor_TextChanged event and passes responses to ProcessTextboxInput.

        ProcessTextboxInput()       ' rtbMonitor responds when text is changed.

    End Sub

    ''' <summary>
    ''' When the change is the Enter the user just typed (flagged by rtbMonitor_KeyPress), the
    ''' text typed after the last line break or "&gt;" prompt is queued as one command.
    ''' </summary>
    Private Sub ProcessTextboxInput()
        If Not MonitorEnterTyped Then Exit Sub
        MonitorEnterTyped = False
        Dim txt As String = rtbMonitor.Text
        Dim lineEnd As Integer = rtbMonitor.SelectionStart - 1      ' the line break just typed
        If lineEnd < 1 OrElse lineEnd > txt.Length Then Exit Sub
        Dim lineStart As Integer = txt.LastIndexOfAny(New Char() {ChrW(10), ChrW(13), ">"c}, lineEnd - 1) + 1
        Dim command As String = Trim(txt.Substring(lineStart, lineEnd - lineStart))
        If command <> "" Then
            SendComandToTxQueue(command)
        End If
    End Sub

    ''' <summary>
    ''' Polls every 1000 ms until a COM port appears. It then stops polling, reselects the saved
    ''' port, bit rate and handshake in the dialog, and marks the parameters changed.
    ''' </summary>
    Private Sub tmrLookForPortChanges_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrLookForPortChanges.Tick
        'updates coms that appear
        'Poll for changes to the list of available serial ports...

        ComPorts.FindComPorts()                                                  'checks for open serial ports

        If ComPorts.comPortExists = True Then
            tmrLookForPortChanges.Stop()                                'stops looking for new port entries
            DisplayStatus("COM port(s) found.", Color.Black)
            MyPortSettingsDialog.DisplayComPorts()                      'update the display of new ports in COM drop-down

            'enter the function with savedPortname=comport and bitrate
            MyPortSettingsDialog.SelectComPort(UserPort1.SavedPortName) 'saved Com Port name settings
            MyPortSettingsDialog.SelectBitRate(UserPort1.SavedBitRate)
            MyPortSettingsDialog.SelectHandshaking(UserPort1.SavedHandshake)

            'Display the current port settings in the Port Settings dialog box...

            SetPortParameters(UserPort1.SavedPortName, UserPort1.SavedBitRate, UserPort1.SavedHandshake, _
                UserPort1.SavedInterface, UserPort1.SavedTxRxMonitor)
            '
            DisplayCurrentSettings()    'Display MITEVIO Data
            ' Set after the saved settings are reapplied to the dialog.
            UserPort1.ParameterChanged = True

        End If

    End Sub

    ''' <summary>
    ''' Strips line terminators from a chunk of received text and adds what is left to strRxTerm. A
    ''' CR anywhere in the chunk ends the reply. The whole accumulated text is then passed on and
    ''' strRxTerm is cleared. For example, "12." followed by "5" &amp; vbCr gives "12." after the
    ''' first call and passes "12.5" on the second. Text after a CR in the same chunk joins the same
    ''' reply: "A" &amp; vbCr &amp; "B" passes "AB".
    ''' </summary>
    Private Sub MakeData(ByVal Data As String)
        Dim ICOM As String = ">"
        Dim i As Integer

        blFlagCR = False
        If RS232 = True Then                                 'test for asynchronous

            Do          'Strip off message term characters.
                i = InStr(Data, ICOM)                   ' Locate it.
                If i > 0 Then
                    ' InStr is 1-based, so this drops exactly the character at i. For "1>2", i =
                    ' 2, so Left gives "1" and Mid(Data, 3) gives "2", which makes "12".
                    Data = Strings.Left(Data, i - 1) & Mid(Data, i + 1)
                End If
            Loop While i <> 0
        End If

        Do                                              'Strip off message term characters
            i = InStr(Data, vbLf)
            If i <> 0 Then
                Data = Strings.Left(Data, i - 1) & Mid(Data, i + 1)
            End If
        Loop While i <> 0

        Do
            i = InStr(Data, vbCr)                       'look for a CR (carriage return)
            If i <> 0 Then
                Data = Strings.Left(Data, i - 1) & Mid(Data, i + 1)
                ' Each CR counts as a good reply. It stops the Rx timeout and resets the error
                ' counter, so the status bar reads "EC:0".
                blFlagCR = True         ' Flag CR (also flags data request without modbus)
                tmrRxTimeOut.Stop()     ' Stop the Rx time-out timer when CR is received.
                AccessForm("DisplayStatus", "", Color.Black)    ' makes the Status change if SPACE key is pressed or from Query button.
                CommErrorCounter = 0
                ToolStripStatusLabel5.ForeColor = Color.Black
                ToolStripStatusLabel5.Text = "EC:" & CommErrorCounter
            End If
        Loop While i <> 0                                'Repeat until all carriage returns are located

        'strTerm The total serial input..
        strRxTerm = strRxTerm & Data                'Accumulate received data into strRxTerm. This builds the string with RX data

        ' blFlagCR is reset at the top of every call, so only a CR in this chunk completes the
        ' reply. A chunk with several CRs still yields one combined reply.
        If blFlagCR = True Then                     'Carriage return establishes end of serial command to mfc
            UserPort1.RxString = strRxTerm
            ' ProcessRxMessage runs only while ReadyToTransmit is False, meaning a reply was still
            ' awaited. A bare CR with no data still gets here and passes an empty string.
            If UserPort1.ReadyToTransmit = False Then 'update the GiDevice table Rx and Flush the messaging
                UserPort1.ProcessRxMessage(strRxTerm)
            End If
            ' This must stay after ProcessRxMessage, because that call only runs while the flag is
            ' still False.
            UserPort1.ReadyToTransmit = True        'CR and CR with no return data eventually end up here. CR + No data in strRxTerm. Need to flush this.
            If DRCLogFileOpened = True Then
                ' A reply is written to the log only while the DRC log file is open.
                DRCsw.WriteLine(strRxTerm)
            End If
            'display the status we just received.
            lblRs.Text = strRxTerm
            ' Restores the status colour that was captured from ToolStripStatus_TQ at start-up.
            ToolStripStatus_TQ.BackColor = myColor
            Debug.Print("Filtered - " & strRxTerm)
            ' Cleared last so the next chunk starts a new reply. Everything above reads the
            ' completed string first.
            strRxTerm = ""                          'loading received string into strRxTerm and clearing previous
        End If

    End Sub

    ''' <summary>
    ''' Sub to accumulate data into a proper mfc message
    ''' </summary>
    Private Sub MakeUtilData(ByVal Data As String)
        Dim ICOM As String = ">"

        ' Cleared on every call and never set True in this method.
        blUtilFlagCR = False

        strUtilRxTerm = strUtilRxTerm & Data   'Accumulate received data into strRxTerm. This builds the string with RX data

    End Sub

End Class
