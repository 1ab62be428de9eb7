' Handles serial receive timeouts for the main port and the form's menu commands for ports, files,
' the device list, device synchronization, configuration transfer and logging. Each timeout tick
' charges an error to the device being polled and drops it from the all-device round-robin after
' three misses. A global error count decides whether to retry or end an active synchronization;
' the user can be asked first. Many commands open the port on first use and then put text commands
' on the ComPorts transmit queue, which tmrTxQueue drains. The current device is tracked in
' CurDevInd and strCurrentAddress, with CurDevIndexTmp holding the last good selection to fall
' back to.
Option Strict On

Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing.Drawing2D

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Serial Port Communication - Timeout event"
    ''' <summary>
    ''' Runs once per unanswered request, because it stops its own timer further down. The first
    ''' block handles the round-robin poll of all devices. The second block counts the error
    ''' globally and either re-arms polling or ends synchronization once the count reaches
    ''' savedNumOfErrors. For example, with savedNumOfErrors = 3, the first two timeouts re-arm
    ''' transmission and the poll timers. The third takes the synchronization branch and resets the
    ''' count to 0.
    ''' </summary>
    Private Sub tmrRxTimeOut_Tick(sender As Object, e As System.EventArgs) Handles tmrRxTimeOut.Tick
        Dim StatusMsg As String
        Dim RespErrMsg As String = "Slave Responce Time Out!" & vbCrLf & "Do you want to continue?"
        Dim Style As MsgBoxStyle
        Dim Response As MsgBoxResult
        Dim Title As String = "Communication Error"
        Dim j, i As Integer

        'Communication Timeout Error==================================================================================
        If RunAllPIupdateActive Then
            ' Only once every device has been synchronized is the miss charged to the polled
            ' device; before that a timeout is treated as a bus-wide communication error.
            If AllDevSynchronized Then
                Try
                    StatusMsg = "No Responce from Slave Device: " & (CurDevInd + 1).ToString & "  Address: " & strCurrentAddress
                    ComPorts.allPiDevices(CurDevInd).AllPIErrorCounter += 1
                    DisplayStatus(StatusMsg, Drawing.Color.Red)
                    ' A device gets three tries. On the first two misses polling simply moves on
                    ' to the next entry in AllPIDevIndexes, wrapping to slot 0 after slot
                    ' TotalPIDev - 1. With three devices, AllDev goes 0, 1, 2, 0.
                    If ComPorts.allPiDevices(CurDevInd).AllPIErrorCounter < 3 Then
                        If AllDev < (TotalPIDev - 1) Then
                            AllDev += 1
                        Else
                            AllDev = 0
                        End If
                        CurDevInd = AllPIDevIndexes(AllDev)
                        strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS845Address
                    Else
                        ' On the third miss the device is dropped and the compact index list is
                        ' rebuilt from scratch. All 64 slots are set to -1, then filled in order
                        ' with each index that is both PresentOnBus and still ActuallyOnBus. For
                        ' example, if devices 0, 2 and 5 were polled and device 2 is dropped, the
                        ' list becomes {0, 5, -1, ...}, TotalPIDev becomes 2 and LastPIIndex
                        ' becomes 5.
                        ComPorts.allPiDevices(CurDevInd).ActuallyOnBus = False
                        For j = 0 To 63
                            AllPIDevIndexes(j) = -1
                        Next
                        NumOfControllers = 0
                        TotalPIDev = 0
                        j = 0
                        For i = 0 To 63
                            If ComPorts.allGiDevices(i).PresentOnBus Then
                                If ComPorts.allPiDevices(i).ActuallyOnBus Then
                                    AllPIDevIndexes(j) = i
                                    j += 1
                                    LastPIIndex = i
                                    TotalPIDev += 1
                                End If
                            End If
                        Next i
                        ' The table is redrawn for the reduced device set and polling restarts
                        ' from the first remaining device. CurDevInd is left unchanged when no
                        ' device remains.
                        InitializeTableLayout()
                        AllDev = 0
                        If TotalPIDev > 0 Then CurDevInd = AllPIDevIndexes(AllDev)
                        If CurDevInd >= 0 And CurDevInd < 64 Then strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS845Address
                    End If
                    ' The all-device poll timer is restarted only while at least one device
                    ' remains, so polling stops by itself once every device has been dropped.
                    If TotalPIDev > 0 Then tmrAllPIRead.Start()
                Catch ex As Exception
                    DisplayException(ModuleName, ex)
                End Try
            Else
                DisplayStatus(ComPorts.Rx_TimeOutComPortsMessage, Drawing.Color.Red)
                ' Compares the count from before this timeout is added, so this restart of the
                ' sync-all timer depends on the earlier total.
                If CommErrorCounter >= savedNumOfErrors Then tmrSincAll.Start()
            End If
        Else
            DisplayStatus(ComPorts.Rx_TimeOutComPortsMessage, Drawing.Color.Red)
        End If

        ' The global count turns the status label red and is shown as "EC:n". It goes back to
        ' black only when the threshold branch below resets it.
        CommErrorCounter += 1
        If CommErrorCounter > 0 Then ToolStripStatusLabel5.ForeColor = Color.Red
        ToolStripStatusLabel5.Text = "EC:" & CommErrorCounter
        ' Stopping here means the next timeout needs a new request to restart the timer.
        tmrRxTimeOut.Stop()
        '=====================================================================================================================
        If CommErrorCounter >= savedNumOfErrors Then
            'Display Time Out Error Message
            If SyncAllActive Then
                ' The silent device index is captured before CurDevInd may be restored below, so a
                ' No answer drops the device that actually failed.
                RespErrMsg = "No Responce from Slave Device: " & (CurDevInd + 1).ToString & "  Address: " & strCurrentAddress & _
                             vbCrLf & "Do you want to continue All Devices Synchronization?"
                Dim SilentDevInd As Integer = CurDevInd
                ' The progress bar at its last step means the sync-all pass was on its final
                ' device. Synchronization is then marked finished and the previously selected
                ' device is restored before the user is asked.
                If ProgressBar1.Value > ProgressBar1.Maximum - 1 Then
                    SyncAllActive = False
                    CurDevInd = CurDevIndexTmp
                    strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS845Address
                End If
                If savedErrorRep Then
                    Style = vbYesNo Or vbCritical Or vbDefaultButton2
                    Response = MsgBox(RespErrMsg, Style, Title)
                    ' Continuing empties the transmit queue by resetting its tail index and
                    ' restarts the sync-all timer, so the pass resumes from a clean queue.
                    If Response = vbYes Then
                        ComPorts.TxQueueTailIndex = 0
                        UserPort1.ReadyToTransmit = True
                        tmrSincAll.Start()
                    Else
                        ' Declining drops the silent device from the bus and restores the previous
                        ' device. It also re-enables the menus and hides the wait indicators, and
                        ' stops the all-device update if it is running.
                        ComPorts.allPiDevices(SilentDevInd).ActuallyOnBus = False
                        SyncAllActive = False
                        CurDevInd = CurDevIndexTmp
                        strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS845Address
                        lblStanby.Text = ""
                        MenuStrip1.Enabled = True
                        ToolStrip1.Enabled = True
                        lblStanby.Visible = False
                        ProgressBar1.Visible = False
                        If RunAllPIupdateActive Then RunStopPIUpdateAll()
                        UserPort1.ReadyToTransmit = True
                    End If
                Else
                    ' With error reporting turned off, synchronization ends without a prompt and
                    ' the UI is restored. This path leaves the failing device's ActuallyOnBus flag
                    ' untouched.
                    SyncAllActive = False
                    CurDevInd = CurDevIndexTmp
                    strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS845Address
                    lblStanby.Text = ""
                    MenuStrip1.Enabled = True
                    ToolStrip1.Enabled = True
                    lblStanby.Visible = False
                    ProgressBar1.Visible = False
                    If RunAllPIupdateActive Then RunStopPIUpdateAll()
                    UserPort1.ReadyToTransmit = True
                End If
            Else
                If SyncCurrentActive Then
                    RespErrMsg = "No Responce from Slave Device: " & (CurDevInd + 1).ToString & "  Address: " & strCurrentAddress & _
                    vbCrLf & "Do you want to continue Device Synchronization?"
                    'Display Time Out Error Message
                    If savedErrorRep Then
                        Style = vbYesNo Or vbCritical Or vbDefaultButton2
                        Response = MsgBox(RespErrMsg, Style, Title)
                        ' Continuing only re-enables transmission; the commands still queued for
                        ' this device are sent again on the next queue tick.
                        If Response = vbYes Then
                            UserPort1.ReadyToTransmit = True
                        Else
                            ' Declining clears the queue, drops the current device from the bus
                            ' and stops the single-device update if it is running. Without error
                            ' reporting, the branch below does the same.
                            SyncCurrentActive = False
                            ComPorts.TxQueueTailIndex = 0
                            ComPorts.allPiDevices(CurDevInd).ActuallyOnBus = False
                            MenuStrip1.Enabled = True
                            ToolStrip1.Enabled = True
                            ProgressBar1.Visible = False
                            If RunPIupdateActive Then RunStopPIUpdateCurrent()
                            UserPort1.ReadyToTransmit = True
                        End If
                    Else
                        SyncCurrentActive = False
                        ComPorts.TxQueueTailIndex = 0
                        ComPorts.allPiDevices(CurDevInd).ActuallyOnBus = False
                        MenuStrip1.Enabled = True
                        ToolStrip1.Enabled = True
                        ProgressBar1.Visible = False
                        If RunPIupdateActive Then RunStopPIUpdateCurrent()
                        UserPort1.ReadyToTransmit = True
                    End If
                Else
                    ' With no synchronization in progress, reaching the threshold only re-enables
                    ' transmission and resets the count.
                    UserPort1.ReadyToTransmit = True
                End If
            End If
            ToolStripStatusLabel5.ForeColor = Color.Black
            CommErrorCounter = 0
            ToolStripStatusLabel5.Text = "EC:" & CommErrorCounter
        Else
            ' Below the threshold, transmission and whichever poll timers were running are
            ' re-armed, so the next tick retries.
            UserPort1.ReadyToTransmit = True
            If RunPIupdateActive Then tmrPIRead.Start()
            If RunAllPIupdateActive Then tmrAllPIRead.Start()
        End If
        '===========================================================================================
        '===========================================================================================
    End Sub
#End Region

#Region "Main Menu Commands"

    ''' <summary>
    ''' Each port is closed before its preferences are saved. Each log writer is closed before its
    ''' underlying stream, so buffered text is flushed to the file first.
    ''' </summary>
    Private Sub ExitToolStripMenuItem1_Click(sender As Object, e As System.EventArgs) Handles ExitToolStripMenuItem1.Click
        UserPort1.CloseComPort(UserPort1.SelectedPort)
        SavePreferences()
        UserPort2.CloseComPort(UserPort2.SelectedPort)
        SaveUtilPreferences()
        If PIlogStream IsNot Nothing Then
            PIsw.Close()
            PIlogStream.Close()
        End If
        If TempLogStream IsNot Nothing Then
            Tempsw.Close()
            TempLogStream.Close()
        End If
        Me.Close()
    End Sub
#End Region

#Region "COMMANDS MENU Commands"
    Private Sub mnuCommands_OpenOrClosePort1_Click(sender As Object, e As System.EventArgs) Handles mnuCommands_OpenOrClosePort1.Click
        ' The menu caption serves as the open/closed state. It is switched only after IsOpen
        ' confirms that the port actually changed state.
        If mnuCommands_OpenOrClosePort1.Text Is ButtonTextOpenPort Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            If UserPort1.SelectedPort.IsOpen Then
                mnuCommands_OpenOrClosePort1.Text = ButtonTextClosePort
            End If
        Else
            ' Closing the port also hides the terminal view and resets its menu caption, since the
            ' terminal cannot be used without an open port.
            UserPort1.CloseComPort(UserPort1.SelectedPort)
            If Not UserPort1.SelectedPort.IsOpen Then
                mnuCommands_OpenOrClosePort1.Text = ButtonTextOpenPort
                mnu_Commands_OpenTerminal.Text = "Open Terminal"
                rtbMonitor.Visible = False
            End If
        End If
    End Sub


    Private Sub mnuProperties_PortSettings1_Click(sender As Object, e As System.EventArgs) Handles mnuProperties_PortSettings1.Click
        ComPortSettings()
    End Sub

    ''' <summary>
    ''' Preselects the dialog's port, bit rate and handshaking from the live port. ParameterChanged
    ''' is cleared before the modal dialog runs, so only edits made in this session show up
    ''' afterwards.
    ''' </summary>
    Private Sub ComPortSettings()
        MyPortSettingsDialog.DisplayComPorts()
        MyPortSettingsDialog.SelectComPort(UserPort1.SelectedPort.PortName)
        MyPortSettingsDialog.SelectBitRate(UserPort1.SelectedPort.BaudRate)
        MyPortSettingsDialog.SelectHandshaking(UserPort1.SelectedPort.Handshake)
        UserPort1.ParameterChanged = False
        MyPortSettingsDialog.ShowDialog()
    End Sub
    ''' <summary>
    ''' Takes effect only when the dialog reports a change. The receive timeout becomes the timeout
    ''' timer's interval in milliseconds, so the next request waits the new time.
    ''' </summary>
    Private Sub SetControlParameters(ByVal userErrorRep As Boolean, ByVal userNumOfErrors As Integer, ByVal userPVSampleInt As Integer, _
                                     ByVal userLogSampleInt As Integer, ByVal userRxTimeOut As Integer, ByVal userPIlogMask As Integer)

        If MyPortSettingsDialog.ControlParameterChanged Then
            savedErrorRep = userErrorRep
            savedNumOfErrors = userNumOfErrors
            savedPVSampleInt = userPVSampleInt
            savedLogSampleInt = userLogSampleInt
            tmrRxTimeOut.Interval = userRxTimeOut
            savedPIlogMask = userPIlogMask
            MyPortSettingsDialog.SaveControlParameters()
        End If
    End Sub
    ''' <summary>
    ''' Applies the second port's settings under the same change check, using that port's own
    ''' timeout timer.
    ''' </summary>
    Private Sub SetUtilControlParameters(ByVal userErrorRep As Boolean, ByVal userNumOfErrors As Integer, ByVal userPVSampleInt As Integer, _
                                         ByVal userLogSampleInt As Integer, ByVal userRxTimeOut As Integer, ByVal userPIlogMask As Integer)
        If MyUtilPortSettingsDialog.ControlParameterChanged Then
            savedUtilErrorRep = userErrorRep
            savedUtilNumOfErrors = userNumOfErrors
            savedUtilPVSampleInt = userPVSampleInt
            tmrUtilRxTimeOut.Interval = userRxTimeOut
            MyUtilPortSettingsDialog.SaveControlParameters()
        End If
    End Sub
    Private Sub mnu_Commands_OpenTerminal_Click(sender As Object, e As System.EventArgs) Handles mnu_Commands_OpenTerminal.Click
        OpenTerminalWindow()
    End Sub

    ''' <summary>
    ''' Terminal visibility is the toggle state; the menu caption and the toolbar button's check
    ''' mark follow it.
    ''' </summary>
    Private Sub OpenTerminalWindow()
        If rtbMonitor.Visible Then
            mnu_Commands_OpenTerminal.Text = "Open Terminal"
            rtbMonitor.Visible = False
            ToolStripButton2.Checked = False
        Else
            mnu_Commands_OpenTerminal.Text = "Close Terminal"
            rtbMonitor.Visible = True
            ' Focus goes to the terminal so typed keys reach rtbMonitor_KeyPress immediately.
            rtbMonitor.Focus()
            ToolStripButton2.Checked = True
        End If
    End Sub

    Private Sub OpenUtilTerminalWindow()
    End Sub
#End Region

#Region "Real Time clock"

    Private Sub tmrRealTime_Tick(sender As Object, e As System.EventArgs) Handles tmrRealTime.Tick
        ' Shows the local date and time in the current culture's default format on every tick.
        ToolStripStatusLabel9.Text = DateTime.Now.ToString()
    End Sub

#End Region
    ''' <summary>
    ''' Each tick sends whatever the queue allows, then shows the queue tail index as the pending
    ''' count.
    ''' </summary>
    Private Sub tmrTxQueue_Tick(sender As Object, e As System.EventArgs) Handles tmrTxQueue.Tick
        '==========================================================================
        UserPort1.ProcessTxQueue()
        '===========================================================================
        ToolStripStatus_TQ.Text = "TQ:" & ComPorts.TxQueueTailIndex
    End Sub

#Region "File Commands"
    Private Sub mnuFile_Create_Click(sender As Object, e As System.EventArgs) Handles mnuFile_Create.Click
        CreateRS485DatabaseFile()
    End Sub
    ''' <summary>
    ''' Replaces the stored bus table with four default entries after confirmation. Each entry is
    ''' four comma-separated fields, and the second field is the address listed by
    ''' DisplayDeviceAddresses. Only the first entry ends in 1, matching the only device marked
    ''' PresentOnBus.
    ''' </summary>
    Private Sub CreateRS485DatabaseFile()
        'Display Error message
        Dim ErrMsg As String = "WARNING: Proceeding with this will Reset RS-485 Bus DataBase to default values! " & _
                               "Default DataBase has entries only for four devices." & vbCrLf & _
                               "Do You Want to Reset RS-485 Bus DataBase?"
        Dim Style As MsgBoxStyle
        Dim Response As MsgBoxResult
        Dim Title As String = "Click [OK] to Proceed, [Cancel] to Quit"

        Style = vbOKCancel Or vbInformation Or vbDefaultButton2
        Response = MsgBox(ErrMsg, Style, Title)
        If Response = vbOK Then      ' User clicks OK.
            'If user clicks on Yes then create default device database
            My.Settings.RS485Bus.Clear()
            Try
                'default settings, first device enabled
                My.Settings.RS485Bus.Add("1,11,DPM #1,1")
                My.Settings.RS485Bus.Add("2,12,DPM #2,0")
                My.Settings.RS485Bus.Add("3,13,DPM #3,0")
                My.Settings.RS485Bus.Add("4,14,DPM #4,0")
                ComPorts.allGiDevices(0).PresentOnBus = True
                ComPorts.allGiDevices(1).PresentOnBus = False
                ComPorts.allGiDevices(2).PresentOnBus = False
                ComPorts.allGiDevices(3).PresentOnBus = False
                ' The table is re-read from the dialog so the address list and device count
                ' reflect the new defaults. The combo box is emptied first because
                ' DisplayDeviceAddresses appends to it.
                RS485BusTable = BusSettingsDialog.GetBusTable()
                If TableExsist Then
                    Dim TotalNumOfDev As Integer = (RS485BusTable.Rows.Count)
                    ToolStripComboBox1.Items.Clear()
                    ToolStripStatusLabel8.Text = "Total Devices: " & CStr(TotalNumOfDev) & "/" & "1"
                    DisplayDeviceAddresses()
                    ToolStripStatusLabel7.Text = "CD: " & (ToolStripComboBox1.SelectedIndex + 1)
                Else
                    ToolStripStatusLabel8.Text = "Total Devices: " & CStr(1) & "/" & "0"
                    ToolStripStatusLabel7.Text = "CD: " & (ToolStripComboBox1.SelectedIndex + 1)
                End If
            Catch myException As Exception
                MessageBox.Show("The file [c:\deviceinfo.dat] can not be created: " + myException.Message + vbCrLf + "Please correct settings and try again!")
                Console.WriteLine("The file can not be created")
            End Try
        Else    ' User clicks Cancel.
            Exit Sub
        End If

    End Sub
    Private Sub mnuFile_Read_Click(sender As Object, e As System.EventArgs) Handles mnuFile_Read.Click
        OpenCloseAlarmLogFile()
    End Sub
    ''' <summary>
    ''' Toggles the alarm log. When no log is open it asks for a file and opens a writer on it;
    ''' otherwise it closes the writer and the stream and clears the name.
    ''' </summary>
    Private Sub OpenCloseAlarmLogFile()
        Dim s As New System.Windows.Forms.SaveFileDialog()
        Dim Character As String = "/"
        Dim testCode As Integer
        Dim tmpStringString As String
        Dim tmpString As String
        Dim Dhm As String

        If AlarmLogFileOpened = False Then
            s.Filter = "DPM Alarm Log Files (*.DAL)|*.dal|" + "All Files (*.*)|*.*"
            s.FilterIndex = 1
            s.RestoreDirectory = True
            ' The underscore before the timestamp is added only when a serial number exists, so an
            ' empty serial number gives a name that starts with the date.
            If Len(ComPorts.allGiDevices(CurDevInd).SerialNumber) > 0 Then
                Dhm = DateTime.Now.ToString("_MM-dd-yyyy_HH-mm-ss")
            Else
                Dhm = DateTime.Now.ToString("MM-dd-yyyy_HH-mm-ss")
            End If
            tmpString = ComPorts.allGiDevices(CurDevInd).SerialNumber
            tmpStringString = tmpString

            ' Removes everything up to and including the last colon. For example, "AB:CD:123"
            ' becomes "CD:123" and then "123", giving a default name like
            ' "123_<date>_<time>_AlarmLog".
            Do
                testCode = InStr(tmpStringString, ":")
                If (testCode <> 0) Then
                    tmpStringString = Mid(tmpStringString, testCode + 1)
                End If
            Loop Until (testCode = 0)
            tmpString = tmpStringString
            s.FileName = tmpString + Dhm + "_AlarmLog"
            ' Cancelling the dialog leaves the log closed and the captions unchanged.
            If s.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Try
                    ' OpenFile creates or truncates the chosen file. The writer wraps that stream,
                    ' so both are closed together when the log is closed.
                    AlarmLogStream = s.OpenFile()
                    If AlarmLogStream IsNot Nothing Then ' the FileStream is not null
                        ALsw = New StreamWriter(AlarmLogStream)
                        AlarmLogFileName = s.FileName
                        AlarmLogFileOpened = True
                        mnuFile_Read.Text = "Close Alarm Log File"
                        ToolStripButton11.Text = "Close"
                        ToolStripButton11.Checked = True
                    Else
                        MessageBox.Show("Error opening File: " & s.FileName & "   Can not open!")
                    End If
                Catch Ex As Exception
                    MessageBox.Show(Ex.Message)
                End Try
            Else
                Return
            End If
        Else
            ' The writer is closed before its stream so pending text is flushed.
            ALsw.Close()
            AlarmLogStream.Close()
            mnuFile_Read.Text = "Open Alarm Log File"
            ToolStripButton11.Text = "Open"
            ToolStripButton11.Checked = False
            AlarmLogFileOpened = False
            AlarmLogFileName = ""
        End If
    End Sub
#End Region
#Region "Tools Commands"
    Private Sub mnuTools_RS485BusConfig_Click(sender As Object, e As System.EventArgs)
        BusSettingsDialog.ShowDialog()
    End Sub
#End Region

    ''' <summary>
    ''' Fills the address and name arrays and the combo box from the bus table sorted by Number.
    ''' Position n in the arrays matches item n in the combo box, which is also the device index
    ''' used elsewhere. Items are appended, so callers clear the combo box first.
    ''' </summary>
    Friend Sub DisplayDeviceAddresses()
        Dim MyRowFilter As String = "Len(Address) >= 0"
        Dim MySort As String = "Number ASC"
        Dim counter As Integer
        Dim rows() As DataRow

        If TableExsist Then
            rows = RS485BusTable.Select(MyRowFilter, MySort)
            For counter = 0 To rows.GetUpperBound(0)
                ' Column 1 holds the address and column 2 holds the name.
                myDeviceAddresses(counter) = CStr(rows(counter)(1))
                myDeviceName(counter) = CStr(rows(counter)(2))
                ToolStripComboBox1.Items.Add(CStr(rows(counter)(1)))
            Next
            ToolStripComboBox1.AutoCompleteCustomSource.AddRange(New String() {"aaa", "bbb", "ccc"})
            ToolStripComboBox1.AutoCompleteSource = AutoCompleteSource.CustomSource
            ToolStripComboBox1.MaxDropDownItems = 8
            ' Selecting the first item makes device 0 current. Setting SelectedIndex also raises
            ' SelectedIndexChanged, which runs the presence check and may start a synchronization.
            ToolStripComboBox1.SelectedIndex = 0
            strCurrentAddress = CStr(ToolStripComboBox1.SelectedItem)
            CurDevInd = ToolStripComboBox1.SelectedIndex
        Else
            ' Without a table, four fixed addresses are listed, matching the defaults written by
            ' CreateRS485DatabaseFile.
            ToolStripComboBox1.Items.AddRange(New String() {"11", "12", "13", "14"})
            ToolStripComboBox1.MaxDropDownItems = 8
            ToolStripComboBox1.SelectedIndex = 0
            strCurrentAddress = CStr(ToolStripComboBox1.SelectedItem)
            CurDevInd = 0
        End If
    End Sub

    Private Sub ToolStripComboBox1_Click(sender As Object, e As System.EventArgs) Handles ToolStripComboBox1.Click
    End Sub
    ''' <summary>
    ''' In RS-232 mode the handler returns before the bus checks, so CurDevInd and the address are
    ''' not updated from the combo box.
    ''' </summary>
    Private Sub ToolStripComboBox1_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles ToolStripComboBox1.SelectedIndexChanged
        Dim ComboBoxIndex As Integer
        ComboBoxIndex = ToolStripComboBox1.SelectedIndex
        If RS232 Then Exit Sub
        ' Selecting a device not enabled on the bus shows a warning and returns to the last
        ' accepted device. Reassigning SelectedIndex raises this event again for that device.
        If ComPorts.allGiDevices(ComboBoxIndex).PresentOnBus = False Then
            MessageBox.Show("Currently selected device [#: " + (ComboBoxIndex + 1).ToString + _
                            "] is not enabled for RS-485 communication." + vbCrLf + _
                            "Make sure the device is actually connected to the RS-485 bus. " + _
                            "Check RS-485 Bus Configuration settings!" + vbCrLf + _
                            "Click [OK] to continue.")
            ToolStripComboBox1.SelectedIndex = CurDevIndexTmp
            strCurrentAddress = CStr(ToolStripComboBox1.SelectedItem)
            CurDevInd = CurDevIndexTmp
            Exit Sub
        End If
        strCurrentAddress = CStr(ToolStripComboBox1.SelectedItem)
        CurDevInd = ToolStripComboBox1.SelectedIndex
        ' Only an accepted selection is stored in CurDevIndexTmp, which the timeout handler and
        ' the checks above fall back to.
        CurDevIndexTmp = CurDevInd
        ToolStripStatusLabel7.Text = "CD: " & (ToolStripComboBox1.SelectedIndex + 1)
        ' The check on FormLoaded stops the initial selection made during loading from starting a
        ' synchronization.
        If FormLoaded Then
            SyncCurrent()
        End If
    End Sub

#Region "Action Menu Commands"
    Private Sub SynchroniseCurrentToolStripMenuItem_Click(sender As Object, e As System.EventArgs) Handles SynchroniseCurrentToolStripMenuItem.Click
        SyncCurrent()
    End Sub
    'request initial parameters of the current device
    Private Sub SyncCurrent()

        ' Opens the port on demand and refreshes the settings and status display.
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Drawing.Color.Black)
            AccessForm("DisplayStatus", "", Drawing.Color.Black)
        End If

        ' In RS-485 mode a device not enabled on the bus is refused before any command is queued.
        ' In RS-232 mode the check is skipped.
        If Not RS232 Then
            If ComPorts.allGiDevices(CurDevInd).PresentOnBus = False Then
                'Display Error message
                MessageBox.Show("Currently selected device [#: " + (CurDevInd + 1).ToString + _
                                "] is not enabled for RS-485 communication." + vbCrLf + _
                                "Make sure the device is actually connected to the RS-485 bus. " + _
                                "Check RS-485 Bus Configuration settings!" + vbCrLf + _
                                "Click [OK] to continue.")
                Exit Sub
            End If
        End If

        ' The bar runs from 1 to 6 with step 1. The timeout handler reads it to tell how far a
        ' synchronization has gone.
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = 6
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        ' The commands are only queued here; tmrTxQueue sends them one after another, in this
        ' order.
        ComPorts.SendComandToTxQueue("mr,1")
        ComPorts.SendComandToTxQueue("mr,1000")
        ComPorts.SendComandToTxQueue("cm")                           ' Set into command meter
        ComPorts.SendComandToTxQueue("ai,m")                 'Initial(first-time) Auto Inforn.Reports at 1-min
        ComPorts.SendComandToTxQueue("vp")                   'validate peak flow
        ComPorts.SendComandToTxQueue("ap")                   'display peak flow
        ComPorts.SendComandToTxQueue("s")                    'Display Rx signals
        ' The flag is set after queueing. The timeout handler uses it to choose the single-device
        ' error prompt.
        SyncCurrentActive = True
    End Sub
    Private Sub MeterSettingsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles MeterSettingsToolStripMenuItem.Click
        MeterSettings()
    End Sub

    ''' <summary>
    ''' Opens the port if needed so the meter settings dialog can talk to the device.
    ''' </summary>
    Private Sub MeterSettings()
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Drawing.Color.Black)
            AccessForm("DisplayStatus", "", Drawing.Color.Black)
        End If
        MeterSettingsDialog.ShowDialog()

    End Sub
    Private Sub ExportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExportToolStripMenuItem.Click
        ExportConfigFile()
    End Sub

    Private Sub ExportConfigFile()
        'Display Error message
        Dim ErrMsg As String = "You are about to Export Device original Configuration Parameters!" & vbCrLf & _
                               "Do You Want to Export Configuration Parameters?"
        Dim Style As MsgBoxStyle
        Dim Response As MsgBoxResult
        Dim Title As String = "Click [OK] to Proceed, [Cancel] to Quit"

        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Drawing.Color.Black)
            AccessForm("DisplayStatus", "", Drawing.Color.Black)
        End If
        ' Both reads are queued before the confirmation, so they are sent even if the user
        ' cancels.
        ComPorts.SendComandToTxQueue("mr,1")
        ComPorts.SendComandToTxQueue("mr,2")

        Style = vbOKCancel Or vbInformation Or vbDefaultButton2
        Response = MsgBox(ErrMsg, Style, Title)
        If Response = vbOK Then      ' User clicks OK.
            CF_Export.ShowDialog()
        Else    ' User clicks Cancel.
            Exit Sub
        End If
    End Sub
    Private Sub ImportToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ImportToolStripMenuItem.Click
        ImportConfigurationFile()
    End Sub

    Private Sub ImportConfigurationFile()
        'Display Error message
        Dim ErrMsg As String = "WARNING: Proceeding with this may cause loosing of the Device original Calibration and Configuration Parameters!" & vbCrLf & _
                               "Do You Want Import Calibration and Configuration Parameters?"
        Dim Style As MsgBoxStyle
        Dim Response As MsgBoxResult
        Dim Title As String = "Click [OK] to Proceed, [Cancel] to Quit"

        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Drawing.Color.Black)
            AccessForm("DisplayStatus", "", Drawing.Color.Black)
        End If

        ' The write and the two reads are queued before the warning, so they go out whatever the
        ' user answers.
        ComPorts.SendComandToTxQueue("mw,1000,1")
        ComPorts.SendComandToTxQueue("mr,1")
        ComPorts.SendComandToTxQueue("mr,2")

        Style = vbOKCancel Or vbInformation Or vbDefaultButton2
        Response = MsgBox(ErrMsg, Style, Title)
        If Response = vbOK Then      ' User clicks OK.
            CF_Import.ShowDialog()
        Else    ' User clicks Cancel.
            Exit Sub
        End If
    End Sub
#End Region

    Private Sub EditGTParametersToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        EditConfiguration()
    End Sub
    Private Sub EditConfiguration()
        'Display Error message
        Dim ErrMsg As String = "WARNING: Proceeding with this may cause loosing of the Meter original User Gas Table Configuration Parameters!" & vbCrLf & _
                               "Do You Want Edit User Gas Table Configuration Parameters?"
        Dim Style As MsgBoxStyle
        Dim Response As MsgBoxResult
        Dim Title As String = "Click [OK] to Proceed, [Cancel] to Quit"
        Dim EditCofigWarningStr As String

        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Drawing.Color.Black)
            AccessForm("DisplayStatus", "", Drawing.Color.Black)
        End If
        ' "di" is queued before the confirmation, and its reply can update ActiveGasTable. The
        ' check below reads the value held when OK is clicked.
        ComPorts.SendComandToTxQueue("di")
        Style = vbOKCancel Or vbInformation Or vbDefaultButton2
        Response = MsgBox(ErrMsg, Style, Title)
        If Response <> vbOK Then Exit Sub    ' User clicks Cancel.
        ' Editing is allowed only when a user gas table ("U") is active. "M" and any other value
        ' get different explanations, and the method exits without sending anything more.
        If ComPorts.allGiDevices(CurDevInd).ActiveGasTable <> "U" Then
            If ComPorts.allGiDevices(CurDevInd).ActiveGasTable = "M" Then
                EditCofigWarningStr = "Main Gas Table [GT index: 0] is set as Currently Active Table! Main Gas Table can be only Reconfigured but not Recalibrated."
            Else
                EditCofigWarningStr = "Primary (Factory Calibrated) Gas Table is set as Currently Active Table! Primary Gas Table can be recalibrated only by autorized "
            End If
            Style = vbInformation Or vbDefaultButton2
            Title = "Wrong Gas Table is selected! Click [OK] to Exit"
            ErrMsg = EditCofigWarningStr & vbCrLf & _
                     "In order to use this procedure you must select one of the 10 available User Gas Tables (GT indexes: 1 to 10)." & vbCrLf & _
                     "Please correct Current Gas Table settings and try again!"
            Response = MsgBox(ErrMsg, Style, Title)
            Exit Sub
        Else
            ' The write is queued and ReadyToReadEE is cleared before the modal dialog opens, so
            ' the dialog starts out not ready to read.
            ComPorts.SendComandToTxQueue("mw,1000,1")
            EditConfig.ReadyToReadEE = False
            EditConfig.ShowDialog()
        End If
    End Sub

#Region "Serial Terminal Commands"

    Private Sub rtbMonitor_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles rtbMonitor.KeyPress
        ' Backspace goes straight to the port. Enter only raises a flag for the code that sends
        ' the typed line. Other keys are not sent from here.
        Select Case Asc(e.KeyChar)
            Case 8
                UserPort1.WriteToComPort(Chr(8))
            Case 13
                MonitorEnterTyped = True        ' ProcessTextboxInput sends the typed line
            Case Else
        End Select
    End Sub
#End Region

#Region "Data logging Menu Commands"
    ''' <summary>
    ''' Opens the port if needed before showing the dialog for loading data from a file.
    ''' </summary>
    Private Sub LoadFromFileToolStripMenuItem_Click(sender As Object, e As System.EventArgs)
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Drawing.Color.Black)
            AccessForm("DisplayStatus", "", Drawing.Color.Black)
        End If
        DL_FromFile.ShowDialog()
    End Sub
    ''' <summary>
    ''' Opens the port if needed, since this dialog reads its data from the device.
    ''' </summary>
    Private Sub LoadFromEEPROMToolStripMenuItem1_Click(sender As Object, e As System.EventArgs)
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Drawing.Color.Black)
            AccessForm("DisplayStatus", "", Drawing.Color.Black)
        End If
        EL_FromEE.ShowDialog()
    End Sub
#End Region

End Class
