' Runs the main form's two live-reading modes: reading the current meter, and polling every meter
' on the RS-485 bus in turn. Each Run/Stop toggle flips a shared flag, locks or unlocks the menus
' and toolbar, and sets a timer interval. The timer ticks check TxQueueTailIndex first and then
' queue text commands through SendComandToTxQueue. GetPITable copies the current meter's stored
' readings into row 0 of the display, writes the PI log header and alarm-log lines, and then calls
' CheckAlarms, which turns the hex event registers into the lists shown beside the table. Hold
' fields such as EventCodeHold and the alarm status holds are shared by these methods and reset at
' each start, so the first reading of a run is compared afresh.
Imports System
Imports System.Data
Imports System.IO.Ports
Imports System.Windows.Forms
Imports System.Timers
Imports System.Drawing.Point
Imports System.IO  ' for file operations 20130517

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows EL_FromFile as a modal dialog, so the form waits here until that dialog is closed.
    ''' </summary>
    Private Sub LoadFromFileToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs)
        EL_FromFile.ShowDialog()
    End Sub

    ''' <summary>
    ''' Clicking the menu item both starts and stops the run; RunStopPIUpdateCurrent chooses between
    ''' them from RunPIupdateActive.
    ''' </summary>
    Private Sub RunPIUpdateCurrentToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RunPIUpdateCurrentToolStripMenuItem.Click

        RunStopPIUpdateCurrent()

    End Sub

    ''' <summary>
    ''' Toggles the single-meter run. On start it locks the controls that could change the port,
    ''' device or settings, synchronises the current meter and picks the read interval. On stop it
    ''' unlocks them and hides the event panels.
    ''' </summary>
    Private Sub RunStopPIUpdateCurrent()

        If RunPIupdateActive = False Then

            ' The flag is set before anything else so that tmrPIRead_Tick and other handlers see
            ' the run as active from this point on.
            RunPIupdateActive = True
            RunPIUpdateCurrentToolStripMenuItem.Text = "Stop Update (Current)"

            ToolsToolStripMenuItem1.Enabled = False
            PropertiesToolStripMenuItem.Enabled = False
            mnuCommands_OpenOrClosePort1.Enabled = False
            mnu_Commands_OpenTerminal.Enabled = False
            ToolStripComboBox1.Enabled = False
            ToolStripButton1.Enabled = False
            ToolStripButton11.Enabled = False
            OpenToolStripButton.Enabled = False
            ToolStripButton2.Enabled = False
            ToolStripButton3.Enabled = False
            ToolStripButton5.Enabled = False
            ToolStripButton6.Enabled = False
            ToolStripButton7.Enabled = False ' 2015 
            ToolStripButton8.Enabled = False ' 2015 
            ToolStripButton9.Enabled = False ' 2015 
            ToolStripButton10.Enabled = False ' 2015 

            ' SyncCurrent runs after the controls are disabled, so the user cannot change the port
            ' or device while the meter is being synchronised.
            Call SyncCurrent()

            ' An open temperature log forces a fixed 2.5 s read interval and a 250 ms queue
            ' interval, whatever the saved sample interval is.
            If TempLogFileOpened = True Then
                tmrTxQueue.Interval = 250
                tmrPIRead.Interval = 2500 ' update every 2.5 sec - this will help issues with buffer overruns
            Else
                ' The saved sample interval is used only when it is at least 250 ms. For example,
                ' 1000 gives a 1000 ms read interval, while 100 is raised to 250.
                If savedPVSampleInt >= 250 Then
                    tmrPIRead.Interval = savedPVSampleInt
                Else
                    tmrPIRead.Interval = 250
                End If
            End If


            SynchroniseCurrentToolStripMenuItem.Enabled = False
            SynchroniseAllToolStripMenuItem.Enabled = False

            RunPIUpdateAllToolStripMenuItem.Enabled = False
            FileToolStripMenuItem.Enabled = False
            GlobalToolStripMenuItem.Enabled = False        ' 2015 wasn't disabled 

            ReadFlowToolStripMenuItem.Enabled = False

            ' Zeroing the event holds makes CheckAlarms rebuild both event lists on the first
            ' nonzero register read. Setting the T and P alarm holds to "D" means only readings
            ' that differ from "D" are logged as changes at first.
            EventCodeHold = 0        ' 20130225
            DiagEventCodeHold = 0
            TAlarmStatusHold = "D"
            PAlarmStatusHold = "D"

            ' ToolStripButton4 is shown checked for as long as the run is active; the stop branch
            ' clears it.
            ToolStripButton4.Checked = True

            ' The temperature log timer runs every 10 s, and only while both the run and the
            ' temperature log are active.
            If TempLogFileOpened = True Then
                tmrTempLog.Interval = 10000
                tmrTempLog.Enabled = True
                tmrTempLog.Start()
            End If

        Else
            ' tmrPIRead is not stopped here. Its next tick sees the cleared flag, queues one last
            ' set of commands and then disables itself.
            RunPIupdateActive = False
            If TempLogFileOpened = True Then
                tmrTempLog.Stop()
                tmrTempLog.Enabled = False
                ' The queue interval goes back to 200 ms only in the case where the start branch
                ' had changed it to 250.
                tmrTxQueue.Interval = 200
            End If
            RunPIUpdateCurrentToolStripMenuItem.Text = "Run Update (Current)"
            ToolsToolStripMenuItem1.Enabled = True
            PropertiesToolStripMenuItem.Enabled = True
            mnuCommands_OpenOrClosePort1.Enabled = True
            mnu_Commands_OpenTerminal.Enabled = True
            ReadFlowToolStripMenuItem.Enabled = True
            ' Unlike the start branch, the stop branch always re-enables single-meter
            ' synchronisation. The bus-wide items are re-enabled only under the RS-485 setting
            ' below.
            SynchroniseCurrentToolStripMenuItem.Enabled = True    ' 2103 was False         re-enable after run ends
            ToolStripComboBox1.Enabled = True
            ToolStripButton1.Enabled = True
            ToolStripButton11.Enabled = True
            OpenToolStripButton.Enabled = True
            ToolStripButton2.Enabled = True
            ToolStripButton3.Enabled = True
            ToolStripButton5.Enabled = True
            ToolStripButton6.Enabled = True
            ToolStripButton7.Enabled = True
            ToolStripButton8.Enabled = True
            ToolStripButton9.Enabled = True
            ToolStripButton10.Enabled = True
            Label10.Visible = False
            ' Both labels are hidden and moved back to fixed coordinates, so a run always starts
            ' from the same layout.
            Label10.Location = New Point(712, 69)
            Label11.Visible = False
            Label11.Location = New Point(712, 82)
            ' InterfaceType True is the RS-485 setting (see
            ' RunPIUpdateAllToolStripMenuItem_Click). Only then are the bus-wide menus and the
            ' device combo re-enabled.
            If Settings.Default.InterfaceType = True Then
                SynchroniseAllToolStripMenuItem.Enabled = True
                RunPIUpdateAllToolStripMenuItem.Enabled = True
                RS485BusConfigurationToolStripMenuItem.Enabled = True
                HWRS485AddressToolStripMenuItem.Enabled = True
                ToolStripComboBox1.Enabled = True
                GlobalToolStripMenuItem.Enabled = True '2015 was False before 
            End If

            FileToolStripMenuItem.Enabled = True

            txtEvRegister.Visible = False
            txtDiagEventsReg.Visible = False
            lblPIData.Visible = False
            lblDEventsList.Visible = False
            lblDERlist.Visible = False
            cmdResetDER.Visible = False
            cmdResetDiagEventsReg.Visible = False
            EventCodeHold = 0        ' 20130225
            DiagEventCodeHold = 0

            ' PI recording stops along with the run: the log button is hidden and disabled, the
            ' recording flag is cleared and its timer is stopped.
            btnPILogControl.Visible = False
            btnPILogControl.Enabled = False
            PILogRecActive = False
            tmrPIRecord.Stop()
            tmrPIRecord.Enabled = False

            ToolStripButton4.Checked = False

        End If


    End Sub
 
    ''' <summary>
    ''' Copies the current meter's readings into row 0 of the display. It writes the PI log header
    ''' once per log, and appends alarm-log lines when alarm states or totalizer limits change. Then
    ''' CheckAlarms shows the event lists for the registers just read.
    ''' </summary>
    Public Function GetPITable() As DataTable

        ' dt is returned empty; the readings go straight into the row-0 controls instead.
        Dim dt As New DataTable
        Dim ColCount As Integer
        Dim i As Integer, LogBitMask As Integer, bResult As Integer, j As Integer
        Dim tempStr As String

        Dim arrHeader(1, 1) As String
        Dim TableStr As String

        ' CurDevInd is zero-based, so the displayed device number adds one. Index 0 shows as
        ' device 1.
        DeviceNum(0).Text = CurDevInd + 1
        TagName(0).Text = myDeviceName(CurDevInd)
        ' Values come from allPiDevices, the live readings, while units come from allGiDevices,
        ' the meter's configuration at the same index. Both arrays must hold an entry at
        ' CurDevInd.
        FlowRate(0).Text = allPiDevices(CurDevInd).MassFlow & " " & allGiDevices(CurDevInd).MassFlowUnits
        VolFlowRate(0).Text = allPiDevices(CurDevInd).VolFlow & " " & allGiDevices(CurDevInd).VolFlowUnits
        ' Both totalizer columns share the unit from GetTotalUnitsAllPI. That unit is the
        ' mass-flow unit up to its "/" or a fixed marker, and tempStr is reused for it in the
        ' header below.
        tempStr = GetTotalUnitsAllPI(CurDevInd)

        Totalizer(0).Text = allPiDevices(CurDevInd).Total1Reading & " " & tempStr
        Totalizer2(0).Text = allPiDevices(CurDevInd).Total2Reading & " " & tempStr
        GasTemp(0).Text = allPiDevices(CurDevInd).GasTemperature & " " & allGiDevices(CurDevInd).TemperatureUnits
        GasPres(0).Text = allPiDevices(CurDevInd).GasPressure & " " & allGiDevices(CurDevInd).PressureUnits
        FlowAlarm(0).Text = allPiDevices(CurDevInd).FlowAlarmReading
        TempAlarm(0).Text = allPiDevices(CurDevInd).TempAlarmReading
        PresAlarm(0).Text = allPiDevices(CurDevInd).PresAlarmReading
        DiagEvents(0).Text = allPiDevices(CurDevInd).AlarmEventReg
        DiagSysEvents(0).Text = allPiDevices(CurDevInd).DiagnosticEventReg


        ' Each alarm flag shows red "D" only when the reading is exactly "D". Any other reading,
        ' including an empty one, shows green "E".
        If allPiDevices(CurDevInd).FlowAlarmReading = "D" Then
            AlmOnOff(0).BackColor = Color.Red
            AlmOnOff(0).Text = "D"
        Else
            AlmOnOff(0).BackColor = Color.GreenYellow
            AlmOnOff(0).Text = "E"
        End If

        If allPiDevices(CurDevInd).TempAlarmReading = "D" Then
            TAlmOnOff(0).BackColor = Color.Red
            TAlmOnOff(0).Text = "D"
        Else
            TAlmOnOff(0).BackColor = Color.GreenYellow
            TAlmOnOff(0).Text = "E"
        End If
        If allPiDevices(CurDevInd).PresAlarmReading = "D" Then
            PAlmOnOff(0).BackColor = Color.Red
            PAlmOnOff(0).Text = "D"
        Else
            PAlmOnOff(0).BackColor = Color.GreenYellow
            PAlmOnOff(0).Text = "E"
        End If

        ' The header is written at most once per open PI log. PILogFileHeader is set True even on
        ' the error path, so the error message is shown only once too.
        If PILogFileOpened Then
            If MyPortSettingsDialog.CheckBox1.Checked Then
                If PILogFileHeader = False Then
                    If PIlogStream IsNot Nothing Then
                        'Write log file header
                        ColCount = 0
                        Dim RowStr1 = "Date and Time" & vbTab & vbTab
                        Dim RowStr2 = "             " & vbTab & vbTab
                        Dim RowStr3 = "---------"
                        ' Bits 0 to 10 of savedPIlogMask choose the columns. For example, mask 5
                        ' (bits 0 and 2) gives "Date and Time", two tabs, "Mass Flow Rate", a tab
                        ' and "Totalizer #1", with ColCount ending at 2.
                        For i = 0 To 10
                            LogBitMask = 1 << i
                            bResult = LogBitMask And savedPIlogMask
                            If bResult > 0 Then
                                Select Case i
                                    Case 0
                                        ' A tab is added only before the second and later columns,
                                        ' so the first chosen column follows the date's two tabs
                                        ' directly.
                                        If ColCount > 0 Then
                                            RowStr1 += vbTab
                                            RowStr2 += vbTab
                                        End If
                                        RowStr1 += "Mass Flow Rate"
                                        RowStr2 += allGiDevices(CurDevInd).MassFlowUnits
                                    Case 1
                                        If ColCount > 0 Then
                                            RowStr1 += vbTab
                                            RowStr2 += vbTab
                                        End If
                                        RowStr1 += "Vol. Flow Rate"
                                        RowStr2 += vbTab & allGiDevices(CurDevInd).VolFlowUnits
                                    Case 2
                                        If ColCount > 0 Then
                                            RowStr1 += vbTab
                                            RowStr2 += vbTab
                                        End If
                                        RowStr1 += "Totalizer #1"
                                        ' The totalizer unit line reuses tempStr from
                                        ' GetTotalUnitsAllPI, computed above before tempStr is
                                        ' overwritten by the alarm-log code.
                                        RowStr2 += vbTab & tempStr
                                    Case 3
                                        If ColCount > 0 Then
                                            RowStr1 += vbTab
                                            RowStr2 += vbTab
                                        End If
                                        RowStr1 += "Totalizer #2"
                                        RowStr2 += vbTab & tempStr
                                    Case 4
                                        If ColCount > 0 Then
                                            RowStr1 += vbTab
                                            RowStr2 += vbTab
                                        End If
                                        RowStr1 += "Temperature"
                                        RowStr2 += vbTab & allGiDevices(CurDevInd).TemperatureUnits
                                    Case 5
                                        If ColCount > 0 Then
                                            RowStr1 += vbTab
                                            RowStr2 += vbTab
                                        End If
                                        RowStr1 += "Pressure   "
                                        RowStr2 += vbTab & allGiDevices(CurDevInd).PressureUnits
                                    ' The alarm and event columns (bits 6 to 10) add only a title
                                    ' to the first header row; the unit row gets nothing for them.
                                    Case 6
                                        If ColCount > 0 Then
                                            RowStr1 += vbTab
                                        End If
                                        RowStr1 += "F Alarm "
                                    Case 7
                                        If ColCount > 0 Then
                                            RowStr1 += vbTab
                                        End If
                                        RowStr1 += "T Alarm "
                                    Case 8
                                        If ColCount > 0 Then
                                            RowStr1 += vbTab
                                        End If
                                        RowStr1 += "P Alarm "
                                    Case 9
                                        If ColCount > 0 Then
                                            RowStr1 += vbTab
                                        End If
                                        RowStr1 += "A Events"
                                    Case 10
                                        If ColCount > 0 Then
                                            RowStr1 += vbTab
                                        End If
                                        RowStr1 += "D Events"
                                End Select
                                ColCount += 1
                            End If
                        Next
                        ' The underline starts from the nine dashes RowStr3 was created with and
                        ' adds Len(RowStr1)+1 more, because the loop runs from 0 to the length
                        ' inclusive.
                        bResult = Len(RowStr1)
                        For j = 0 To bResult
                            RowStr3 += "-"
                        Next
                        ' With no bits set in the mask, ColCount stays 0 and no header lines are
                        ' written, but PILogFileHeader is still set below.
                        If ColCount > 0 Then
                            PIsw.WriteLine(RowStr1)
                            PIsw.WriteLine(RowStr2)
                            PIsw.WriteLine(RowStr3)
                            PIsw.WriteLine(" ")
                        End If
                    Else
                        MessageBox.Show("Error when writing to File: " + PILogFileName + "   File does not exist!")
                    End If
                    PILogFileHeader = True
                End If

            End If
            ' Whenever a PI log is open, each table update enables the PI log button, whether or
            ' not the header step ran.
            btnPILogControl.Enabled = True
            If PILogRecActive = True Then
            End If
        End If

        ' Alarm-log lines are written only on a change: each hold keeps the last logged state. A
        ' repeated reading writes nothing, and a change writes one timestamped line and updates
        ' the hold.
        If AlarmLogFileOpened Then
            If Not (FAlarmStatusHold = allPiDevices(CurDevInd).FlowAlarmReading) Then
                tempStr = ""
                tempStr = DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab  'rev 1.3
                TableStr = tempStr & " Flow Alarm: " & vbTab & allPiDevices(CurDevInd).FlowAlarmReading
                ALsw.WriteLine(TableStr)
                FAlarmStatusHold = allPiDevices(CurDevInd).FlowAlarmReading
            End If
            If Not (TAlarmStatusHold = allPiDevices(CurDevInd).TempAlarmReading) Then
                tempStr = ""
                tempStr = DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab  'rev 1.3
                TableStr = tempStr & " Temp Alarm: " & vbTab & allPiDevices(CurDevInd).TempAlarmReading
                ALsw.WriteLine(TableStr)
                TAlarmStatusHold = allPiDevices(CurDevInd).TempAlarmReading
            End If
            If Not (PAlarmStatusHold = allPiDevices(CurDevInd).PresAlarmReading) Then
                tempStr = ""
                tempStr = DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab  'rev 1.3
                TableStr = tempStr & " Pres. Alarm: " & vbTab & allPiDevices(CurDevInd).PresAlarmReading
                ALsw.WriteLine(TableStr)
                PAlarmStatusHold = allPiDevices(CurDevInd).PresAlarmReading
            End If
            ' The totalizer limit is checked only when that totalizer's mode is "E" and its limit
            ' is above zero. A limit of 0 turns the check off.
            If allGiDevices(CurDevInd).Total1Mode = "E" Then
                If allGiDevices(CurDevInd).Total1VolLimit > 0 Then
                    ' Val takes the leading number of the reading text. With a limit of 1000 and a
                    ' reading of "1000.5", one line is logged and Total1HitLimit set; later
                    ' readings at or above 1000 log nothing more.
                    If Val(allPiDevices(CurDevInd).Total1Reading) >= allGiDevices(CurDevInd).Total1VolLimit And Total1HitLimit = False Then
                        'send time stamp to alarm log file
                        tempStr = ""
                        tempStr = DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab  'rev 1.3
                        TableStr = tempStr & " Total#1: " & vbTab & allPiDevices(CurDevInd).Total1Reading
                        ALsw.WriteLine(TableStr)
                        Total1HitLimit = True
                    End If
                    ' The flag is cleared only when the reading falls back below the limit, for
                    ' example after the totalizer is reset. That re-arms the one-time log line.
                    If Total1HitLimit Then
                        If Val(allPiDevices(CurDevInd).Total1Reading) < allGiDevices(CurDevInd).Total1VolLimit Then
                            Total1HitLimit = False
                        End If
                    End If
                End If
            End If
            If allGiDevices(CurDevInd).Total2Mode = "E" Then
                If allGiDevices(CurDevInd).Total2VolLimit > 0 Then
                    If Val(allPiDevices(CurDevInd).Total2Reading) >= allGiDevices(CurDevInd).Total2VolLimit And Total2HitLimit = False Then
                        'send time stamp to alarm log file
                        tempStr = ""
                        tempStr = DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab  'rev 1.3
                        TableStr = tempStr & " Total#2: " & vbTab & allPiDevices(CurDevInd).Total2Reading
                        ALsw.WriteLine(TableStr)
                        Total2HitLimit = True
                    End If
                    If Total2HitLimit Then
                        If Val(allPiDevices(CurDevInd).Total2Reading) < allGiDevices(CurDevInd).Total2VolLimit Then
                            Total2HitLimit = False
                        End If
                    End If
                End If
            End If
        End If
        ' CheckAlarms reads the same allPiDevices entry, so it must run after the fields above are
        ' filled and uses the same CurDevInd.
        CheckAlarms()
        Return dt

    End Function

    Private Sub tmrPIRead_Tick(sender As System.Object, e As System.EventArgs) Handles tmrPIRead.Tick

        ' The timer is stopped at the start of each tick so ticks cannot overlap while commands
        ' are being queued.
        tmrPIRead.Stop()

        ' Each tick adds three commands. With the tail past 17, this cycle is skipped and the timer
        ' restarted, so the queue is not overfilled.
        If TxQueueTailIndex > 17 Then
            tmrPIRead.Start()
            Exit Sub
        End If

        ' The three commands are queued in this fixed order, which sets the order in which the
        ' replies come back.
        SendComandToTxQueue("ap")  ' command to Read PI data
        SendComandToTxQueue("pi")
        SendComandToTxQueue("s")

        ' Once the run has ended, the last tick still queues its three commands, then hides the
        ' event panels and disables the timer.
        If RunPIupdateActive = False Then
            txtEvRegister.Visible = False
            txtDiagEventsReg.Visible = False
            tmrPIRead.Enabled = False
            lblPIData.Visible = False
            lblDEventsList.Visible = False
            lblDERlist.Visible = False
            cmdResetDER.Visible = False
            cmdResetDiagEventsReg.Visible = False
            EventCodeHold = 0        ' 20130225
            DiagEventCodeHold = 0
            btnPILogControl.Enabled = False

        End If

    End Sub
    ''' <summary>
    ''' Run PI Update (All): each tick asks the meter at strCurrentAddress for its PI data. The PI
    ''' reply's parser fills its row of the all-devices table, moves to the next meter and starts
    ''' the timer again. An On/Off button clicked in the table is sent first; ProcessTxQueue sends
    ''' it to that button's meter.
    ''' </summary>
    Private Sub tmrAllPIRead_Tick(sender As System.Object, e As System.EventArgs) Handles tmrAllPIRead.Tick

        ' With the all-devices run stopped, the tick exits without restarting the timer, so bus
        ' polling ends on the next tick after the stop.
        tmrAllPIRead.Stop()
        If RunAllPIupdateActive = False Then Exit Sub

        ' Each tick may queue up to six commands. Past tail 17 the tick is skipped and the timer
        ' restarted, the same queue guard as the single-meter tick uses.
        If TxQueueTailIndex > 17 Then
            tmrAllPIRead.Start()
            Exit Sub
        End If

        ' Each pending On/Off or totalizer request is sent with its stored value before "pi", so
        ' the PI reply shows the new state. The request flags are not cleared here.
        If AllPI_TM1_Request Then SendComandToTxQueue("t,1," & AllPI_TM1_Value)
        If AllPI_TM2_Request Then SendComandToTxQueue("t,2," & AllPI_TM2_Value)
        If AllPI_Alm_Request Then SendComandToTxQueue("fa," & AllPI_Alm_Value)
        If AllPI_TAlm_Request Then SendComandToTxQueue("ta," & AllPI_TAlm_Value)
        If AllPI_PAlm_Request Then SendComandToTxQueue("pa," & AllPI_PAlm_Value)
        SendComandToTxQueue("pi")

    End Sub
    ''' <summary>
    ''' Stops whichever read timer is active, so no new reads are queued while a grid cell is being
    ''' edited.
    ''' </summary>
    Private Sub dataGridView1_CellBeginEdit(sender As Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs)

        If RunPIupdateActive Then tmrPIRead.Stop()
        If RunAllPIupdateActive Then tmrAllPIRead.Stop()

    End Sub

    ''' <summary>
    ''' Colours the row-0 alarm cells and turns the hex alarm-event and diagnostic-event registers
    ''' into lists, one line per set bit among bits 0 to 9. A list is rebuilt only when its register
    ''' value differs from the last one shown.
    ''' </summary>
    Private Sub CheckAlarms()
        Dim tempInt As Integer
        Dim tempStr As String
        Dim bResult As Integer
        Dim LogBitMask As Integer
        Dim i As Byte
        ' ColIndex, ColCount and the unused locals are not read in this method.
        Dim ColIndex As Integer = 3
        Dim ColCount As Integer = 4


        Dim RowIndex As Integer

        'Check if Flow rate is out of range
        If Len(allPiDevices(CurDevInd).FlowAlarmReading) > 0 Then
            If allPiDevices(CurDevInd).FlowAlarmReading = "L" Or allPiDevices(CurDevInd).FlowAlarmReading = "H" Then
                FlowAlarm(0).ForeColor = Color.Red
            Else
                FlowAlarm(0).ForeColor = Color.Black
            End If
        End If

        If Len(allPiDevices(CurDevInd).AlarmEventReg) > 0 Then
            ' The register text is read as hexadecimal by adding the "&H" prefix. For example,
            ' "05" gives 5. Text that is not valid hex makes CInt throw here.
            If CInt("&H" & allPiDevices(CurDevInd).AlarmEventReg) > 0 Then
                DiagEvents(0).ForeColor = Color.Red
                tempInt = CInt("&H" & allPiDevices(CurDevInd).AlarmEventReg)
                ' The list is rebuilt only when the value changes, which keeps the text box from
                ' being cleared and refilled on every tick while the register stays the same.
                If Not (EventCodeHold = tempInt) Then
                    txtEvRegister.Text = ""
                    RowIndex = 0
                    ' Only bits 0 to 9 are listed. For value 5, bits 0 and 2 are set, so the lines
                    ' for EventCodeDesc(0) and EventCodeDesc(2) are added and RowIndex ends at 2.
                    For i = 0 To 9
                        LogBitMask = 1 << i
                        bResult = LogBitMask And tempInt
                        If bResult > 0 Then
                            tempStr = i.ToString & vbTab & EventCodeDesc(i) & vbNewLine
                            txtEvRegister.AppendText(tempStr)
                            txtEvRegister.ScrollToCaret()
                            RowIndex += 1
                        End If
                    Next
                    txtEvRegister.ForeColor = Color.Red
                    ' The box height follows the line count: under 4 lines gives 45, 4 to 7 give
                    ' 90, and 8 to 11 give 135. So the example value 5, with two lines, gives 45.
                    If RowIndex < 4 Then
                        txtEvRegister.Height = 45
                    Else
                        If RowIndex < 8 Then
                            txtEvRegister.Height = 90
                        Else
                            If RowIndex < 12 Then
                                txtEvRegister.Height = 135
                            Else
                                txtEvRegister.Height = 155
                            End If
                        End If
                    End If
                    ' The hold is updated only inside this branch. A register that reads 0 hides
                    ' the panel but keeps the old hold, so the same nonzero value returning later
                    ' does not rebuild the list.
                    EventCodeHold = tempInt        ' 20130225 
                End If
                txtEvRegister.Visible = True ' 20120209
                lblDEventsList.Visible = True
                cmdResetDER.Visible = True
            Else
                DiagEvents(0).ForeColor = Color.Black
                txtEvRegister.Visible = False ' 20120209
                lblDEventsList.Visible = False
                cmdResetDER.Visible = False
            End If
        End If

        If Len(allPiDevices(CurDevInd).DiagnosticEventReg) > 0 Then
            ' The diagnostic register follows the same rules as the alarm-event register above,
            ' using DiagEventCodeDesc, DiagEventCodeHold and its own text box, label and reset
            ' button.
            If CInt("&H" & allPiDevices(CurDevInd).DiagnosticEventReg) > 0 Then
                DiagSysEvents(0).ForeColor = Color.Red

                tempInt = CInt("&H" & allPiDevices(CurDevInd).DiagnosticEventReg)
                If Not (DiagEventCodeHold = tempInt) Then
                    txtDiagEventsReg.Text = ""
                    RowIndex = 0
                    For i = 0 To 9
                        LogBitMask = 1 << i
                        bResult = LogBitMask And tempInt
                        If bResult > 0 Then
                            tempStr = i.ToString & vbTab & DiagEventCodeDesc(i) & vbNewLine
                            txtDiagEventsReg.AppendText(tempStr)
                            txtDiagEventsReg.ScrollToCaret()
                            RowIndex += 1
                        End If
                    Next
                    txtDiagEventsReg.ForeColor = Color.Red

                    If RowIndex < 4 Then
                        txtDiagEventsReg.Height = 45
                    Else
                        If RowIndex < 8 Then
                            txtDiagEventsReg.Height = 90
                        Else
                            If RowIndex < 12 Then
                                txtDiagEventsReg.Height = 135
                            Else
                                txtDiagEventsReg.Height = 155
                            End If
                        End If
                    End If
                    DiagEventCodeHold = tempInt        ' 20130225 
                End If
                txtDiagEventsReg.Visible = True ' 20120209
                lblDERlist.Visible = True
                cmdResetDiagEventsReg.Visible = True
            Else
                DiagSysEvents(0).ForeColor = Color.Black
                txtDiagEventsReg.Visible = False ' 20120209
                lblDERlist.Visible = False
                cmdResetDiagEventsReg.Visible = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' The all-devices run is allowed only when InterfaceType is True, which the message calls
    ''' RS-485. With the RS-232 setting only the message is shown.
    ''' </summary>
    Private Sub RunPIUpdateAllToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RunPIUpdateAllToolStripMenuItem.Click

        If Settings.Default.InterfaceType = True Then

            RunStopPIUpdateAll()

        Else    ' no valid RS-485 bus confirmed
            MessageBox.Show("Default Communication interface is RS-232." & vbNewLine & "Please change settings to RS-485 and try again!")
        End If
    End Sub

    ''' <summary>
    ''' Toggles polling of all meters on the bus. The start branch clears pending global requests,
    ''' locks the UI, marks every device slot unassigned, synchronises the active devices, sets the
    ''' poll interval and widens the form. The stop branch reverses these and restores the current
    ''' device.
    ''' </summary>
    Private Sub RunStopPIUpdateAll()
        Dim i As Integer
        If RunAllPIupdateActive = False Then

            ' Any global totalizer or alarm request left from an earlier run is dropped, so a new
            ' run begins with none pending.
            GlobalTotalizerRequest = ""
            GlobalTotalizer2Request = ""
            GlobalAlarmRequest = ""
            GlobalTAlarmRequest = ""            ' 2015
            GlobalPAlarmRequest = ""            ' 2015

            RunAllPIupdateActive = True

            ' The monitor window is hidden and the terminal item relabelled "Open Terminal", so it
            ' matches the now-hidden monitor.
            rtbMonitor.Visible = False ' make monitoring window invisible
            mnu_Commands_OpenTerminal.Text = "Open Terminal"

            RunPIUpdateAllToolStripMenuItem.Text = "Stop PI Update (All)"
            ToolsToolStripMenuItem1.Enabled = False
            PropertiesToolStripMenuItem.Enabled = False
            mnuCommands_OpenOrClosePort1.Enabled = False
            mnu_Commands_OpenTerminal.Enabled = False
            RunPIUpdateCurrentToolStripMenuItem.Enabled = False
            ReadFlowToolStripMenuItem.Enabled = False
            ToolStripComboBox1.Enabled = False
            ToolStripButton1.Enabled = False
            ToolStripButton11.Enabled = False
            OpenToolStripButton.Enabled = False
            ToolStripButton2.Enabled = False
            ToolStripButton3.Enabled = False
            ToolStripButton4.Enabled = False
            ToolStripButton5.Enabled = False
            ToolStripButton6.Enabled = False
            ToolStripButton7.Enabled = False
            ToolStripButton8.Enabled = False
            ToolStripButton9.Enabled = False
            ToolStripButton10.Enabled = False
            ' AllDevSynchronized is cleared before SyncAllActiveDev starts, so the run is not
            ' treated as synchronised before that work finishes.
            AllDevSynchronized = False
            SynchroniseCurrentToolStripMenuItem.Enabled = False
            SynchroniseAllToolStripMenuItem.Enabled = False
            FileToolStripMenuItem.Enabled = False

            ' All 64 slots of AllPIDevIndexes are set to -1, meaning no device is assigned yet,
            ' before synchronisation fills them.
            For i = 0 To 63
                AllPIDevIndexes(i) = -1 ' initialize the list of Device Indexes
            Next

            ' 20130106 Start Synchronization of all currently active Devices
            SyncAllActiveDev()

            ' The threshold here is 150, not 250 as in the single-meter run. A saved 200 is kept
            ' as 200 ms, while 100 becomes 250 ms.
            If savedPVSampleInt >= 150 Then  ' 20130515 was 1000
                tmrAllPIRead.Interval = savedPVSampleInt
            Else
                tmrAllPIRead.Interval = 250  ' 20130515 was 1000
            End If

            AllPIallRead = False

            ' Only the alarm-event hold is zeroed here; the T and P alarm holds are set to "D"
            ' below, as in the single-meter start.
            EventCodeHold = 0
            If PILogFileOpened = True Then
                btnPILogControl.Visible = True
                btnPILogControl.Text = "Start PI Log"
                btnPILogControl.Location = New Point(14, 198)

            End If
            TAlarmStatusHold = "D"
            PAlarmStatusHold = "D"
            ' The form and group box are widened and the table given scroll-bar padding and height
            ' 300, so the multi-device table fits. The stop branch sets the form back to 835 and
            ' the height to 60.
            Me.Width = 960                ' 2015 was 960   (905 was the formview.width)
            GroupBox1.Width = 930
            TableLayoutPanel1.Padding = New Padding(0, 0, SystemInformation.VerticalScrollBarWidth, 0)
            TableLayoutPanel1.Height = 300

        Else
            ' Clearing the flag ends polling through tmrAllPIRead_Tick, which exits without
            ' restarting once it sees False.
            RunAllPIupdateActive = False
            GlobalTotalizerRequest = ""
            GlobalAlarmRequest = ""
            GlobalTAlarmRequest = ""            ' 2015
            GlobalPAlarmRequest = ""            ' 2015
            GlobalTotalizer2Request = ""
            GroupBox1.Visible = False
            GroupBox1.Width = 800
            Me.Width = 835               ' 905
            RunPIUpdateAllToolStripMenuItem.Text = "Run PI Update (All)"
            ToolsToolStripMenuItem1.Enabled = True
            PropertiesToolStripMenuItem.Enabled = True
            mnuCommands_OpenOrClosePort1.Enabled = True
            mnu_Commands_OpenTerminal.Enabled = True
            SynchroniseCurrentToolStripMenuItem.Enabled = True                     '2015 was False before
            ToolStripComboBox1.Enabled = True
            ToolStripButton1.Enabled = True
            ToolStripButton11.Enabled = True
            OpenToolStripButton.Enabled = True
            RunPIUpdateCurrentToolStripMenuItem.Enabled = True
            ReadFlowToolStripMenuItem.Enabled = True
            ToolStripButton2.Enabled = True
            ToolStripButton3.Enabled = True
            ToolStripButton4.Enabled = True
            ToolStripButton5.Enabled = True
            ToolStripButton6.Enabled = True
            ToolStripButton7.Enabled = True
            ToolStripButton8.Enabled = True
            ToolStripButton9.Enabled = True
            ToolStripButton10.Enabled = True

            Label10.Visible = False
            Label10.Location = New Point(712, 69)
            Label11.Visible = False
            Label11.Location = New Point(712, 82)
            If Settings.Default.InterfaceType = True Then
                SynchroniseAllToolStripMenuItem.Enabled = True
                RS485BusConfigurationToolStripMenuItem.Enabled = True
                HWRS485AddressToolStripMenuItem.Enabled = True
                GlobalToolStripMenuItem.Enabled = True        ' False before                 2015
                ToolStripComboBox1.Enabled = True             '2015 was False before
            End If
            FileToolStripMenuItem.Enabled = True

            txtEvRegister.Visible = False
            txtDiagEventsReg.Visible = False
            lblPIData.Visible = False
            lblDEventsList.Visible = False
            lblDERlist.Visible = False
            cmdResetDER.Visible = False
            cmdResetDiagEventsReg.Visible = False
            EventCodeHold = 0
            btnPILogControl.Location = New Point(14, 198)
            btnPILogControl.Visible = False
            btnPILogControl.Enabled = False
            AllPILogRecActive = False
            tmrAllPIRecord.Stop()
            tmrAllPIRecord.Enabled = False

            ' The current device index is restored from CurDevIndexTmp, and the address is taken
            ' from that device's configuration, so commands sent after the run go to the meter
            ' selected before it.
            CurDevInd = CurDevIndexTmp ' reset CurDevInd to previous value
            strCurrentAddress = allGiDevices(CurDevInd).RS845Address 'reset strCurerntAddress 20131022

            TableLayoutPanel1.Height = 60
        End If

    End Sub

    ''' <summary>
    ''' Returns the totalizer unit as the part of the flow unit before its first "/". With Mode "V"
    ''' the volume unit is used, otherwise the mass unit. For example, "L/min" gives "L".
    ''' </summary>
    Public Function GetTotalUnits(Mode As String) As String

        Dim tempIndex As Integer
        Dim tempStr As String = "/"
        Dim RetStr As String

        ' Without a "/", Mode "V" returns the literal "%*s" while any other mode returns a single
        ' space.
        If Mode = "V" Then
            tempIndex = InStr(allGiDevices(CurDevInd).VolFlowUnits, tempStr)
            If tempIndex > 0 Then     'do not read  from PI. reads only G.I parameter.
                RetStr = Strings.Left(allGiDevices(CurDevInd).VolFlowUnits, tempIndex - 1)
            Else
                RetStr = "%*s"
            End If
        Else
            tempIndex = InStr(allGiDevices(CurDevInd).MassFlowUnits, tempStr)
            If tempIndex > 0 Then
                RetStr = Strings.Left(allGiDevices(CurDevInd).MassFlowUnits, tempIndex - 1)
            Else
                RetStr = " "
            End If
        End If

        Return RetStr
    End Function
    ''' <summary>
    ''' Works like GetTotalUnits, but for the device at PIindex and always from its mass-flow unit,
    ''' so callers can use it for devices other than the current one.
    ''' </summary>
    Public Function GetTotalUnitsAllPI(PIindex As Integer) As String

        Dim tempIndex As Integer
        Dim tempStr As String = "/"
        Dim RetStr As String

        ' These three exact spellings, spaces included, return "UD". Any other spelling falls
        ' through to the "/" search.
        If allGiDevices(PIindex).MassFlowUnits = "USER  " Or allGiDevices(PIindex).MassFlowUnits = "User  " Or allGiDevices(PIindex).MassFlowUnits = "   USER" Then
            RetStr = "UD"
        Else
            tempIndex = InStr(allGiDevices(PIindex).MassFlowUnits, tempStr)
            If tempIndex > 0 Then
                RetStr = Strings.Left(allGiDevices(PIindex).MassFlowUnits, tempIndex - 1)
            Else
                ' A mass unit without "/" returns the literal "%*s". GetPITable appends this
                ' directly to both totalizer readings.
                RetStr = "%*s"
            End If
        End If

        Return RetStr
    End Function
    ''' <summary>
    ''' This only queues the reset. The panel changes after a later reading, when CheckAlarms sees
    ''' the register at zero and hides the list and this button.
    ''' </summary>
    Private Sub cmdResetDER_Click(sender As Object, e As System.EventArgs) Handles cmdResetDER.Click
        ' command "ae" = Register expanded FEC (event reg); subcommand "r" = Reaset Register (writing 0x41, binary 0 to all elements of the FEC)
        SendComandToTxQueue("ae,r")
    End Sub

    Private Sub ToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem1.Click

        OpenPIdataLofFile()

    End Sub

End Class
