''' <summary>
''' Port settings and the single-meter jobs (JOBS.md 2-10), each from its menu item, toolbar button
''' or control against the simulated meters, and the rules they rest on: a changed port is reopened,
''' the transmit queue holds 20 commands, a missing reply counts an error and is reported at the
''' limit, RS-232 frames carry no address.
''' </summary>
<Collection("Program")>
Public Class PortJobsTests
    ''' <summary>
    ''' The ProgramHost shared by every test in the "Program" collection.
    ''' </summary>
    Private ReadOnly host As ProgramHost

    Public Sub New(host As ProgramHost)
        Me.host = host
    End Sub

    ' ----- helpers -----

    Private Shared ReadOnly Property LinePort As String
        Get
            ' Read from the environment on each use. Nothing when BELREDOR_LINE_PORT is unset. The
            ' tests expect the main line to be on this port.
            Return Environment.GetEnvironmentVariable("BELREDOR_LINE_PORT")
        End Get
    End Property

    ''' <summary>The reply the simulator sent to the last frame that matches, e.g. "!11,f".</summary>
    Private Shared Function SimReplyTo(frame As String, fromLength As Long) As String
        ' SimLog returns the simulator's log from the given offset. It is split on LF and empty
        ' lines are dropped, so "<- " frames and "-> " replies alternate line by line.
        Dim lines() As String = SimLog(fromLength).Split(New Char() {ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
        ' FindLastIndex picks the newest matching frame, so a repeated read yields its latest
        ' reply. TrimEnd drops a trailing CR.
        Dim i As Integer = Array.FindLastIndex(lines, Function(l) l.TrimEnd() = "<- " & frame)
        ' Nothing is returned until the reply has been logged on the line right after the frame.
        ' Callers poll with WaitFor until the result is not Nothing.
        If i < 0 OrElse i + 1 >= lines.Length OrElse Not lines(i + 1).StartsWith("-> ") Then Return Nothing
        ' Strips the "-> " prefix. For example, "-> !11,AP:x" gives "!11,AP:x".
        Return lines(i + 1).Substring(3).TrimEnd()
    End Function

    Private Shared Function CountFrames(frame As String, fromLength As Long) As Integer
        ' Counts every time the frame was received since the offset. Empty lines are kept but can
        ' never match.
        Return SimLog(fromLength).Split(New Char() {ChrW(10)}).Count(Function(l) l.TrimEnd() = "<- " & frame)
    End Function

    ''' <summary>Clicks the item that opens the port settings dialog and returns the dialog.</summary>
    Private Function OpenPortSettings(item As ToolStripItem) As BelreDor.PortSettingsDialog
        ' Post, because the dialog is modal. A click made through OnUi would not return until the
        ' dialog closed.
        host.Post(Sub() item.PerformClick())
        Return host.WaitForForm(Of BelreDor.PortSettingsDialog)()
    End Function

    ''' <summary>Presses a dialog button (OK or Cancel) and waits until the dialog is gone.</summary>
    Private Sub PressAndWaitClosed(dialog As Form, button As Button)
        host.OnUi(Sub() button.PerformClick())
        ' The dialog may still be visible right after the click returns, so the caller waits until
        ' it is hidden.
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() dialog.Visible))
    End Sub

    ''' <summary>Types text into the terminal as the keyboard does: one WM_CHAR per key.</summary>
    Private Sub TypeInMonitor(text As String)
        Dim form = host.Form
        ' WndProc is protected on Control, so it is fetched by reflection and called directly.
        Dim wndProc = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        host.OnUi(Sub()
                      For Each c As Char In text
                          ' The character code goes in wParam, as the keyboard sends it. The
                          ' control's own key handling then treats each char like a typed key.
                          Dim m = Message.Create(form.rtbMonitor.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)
                          wndProc.Invoke(form.rtbMonitor, New Object() {m})
                      Next
                  End Sub)
    End Sub

    Private Shared Function TempFile(extension As String) As String
        ' A GUID in "N" format gives 32 hex digits with no dashes, so each test gets a file name
        ' no other run uses.
        Return IO.Path.Combine(IO.Path.GetTempPath(), "belredor-port-" & Guid.NewGuid().ToString("N") & extension)
    End Function

    Private Shared Function ReadShared(path As String) As String
        ' FileShare.ReadWrite lets the file be read while the program still holds it open for
        ' writing.
        Using s As New IO.FileStream(path, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            Return New IO.StreamReader(s).ReadToEnd()
        End Using
    End Function

    ''' <summary>Waits until the program has sent everything it queued and its last reply came.</summary>
    Private Sub WaitIdle()
        ' Checked twice with a 150 ms gap. A reply handled just as the first wait ends can queue
        ' another command, so idle must hold both times.
        For i As Integer = 1 To 2
            ' A tail index of 0 means the transmit queue is empty, and a disabled tmrRxTimeOut
            ' means no reply is awaited. The wait gives up after 15 s.
            ProgramHost.WaitFor(Function() host.OnUi(Function() BelreDor.ComPorts.TxQueueTailIndex = 0 AndAlso Not host.Form.tmrRxTimeOut.Enabled), 15000)
            Thread.Sleep(150)
        Next
    End Sub

    Private Sub ReadFlowAndWait()
        Dim form = host.Form
        ' The log length before the click bounds SimReplyTo to this read's reply.
        Dim mark As Long = SimLogLength()
        host.OnUi(Sub() form.ReadFlowToolStripMenuItem.PerformClick())
        ProgramHost.WaitFor(Function() SimReplyTo("!11,f", mark) IsNot Nothing)
        Dim reply As String = SimReplyTo("!11,f", mark)
        ' The reply in the simulator log only proves it was sent. Waiting for lblRs to show the
        ' same text proves the program received and handled it.
        ProgramHost.WaitFor(Function() host.OnUi(Function() form.lblRs.Text) = reply)
        WaitIdle()
    End Sub

    ' ----- 2. Port settings -----

    <Fact>
    Public Sub PortSettingsDialogListsTheOptionsAndOkAppliesAndSavesThem()
        Dim form = host.Form
        Dim dialog = OpenPortSettings(form.mnuProperties_PortSettings1)
        host.OnUi(Sub()
                      ' The port list must match ComPorts.myPortNames exactly and in order. The
                      ' current choice must be LinePort, at 9600 bit/s over RS-485.
                      Assert.Equal(BelreDor.ComPorts.myPortNames, dialog.cmbPort.Items.Cast(Of String)().ToArray())
                      Assert.Equal(LinePort, CStr(dialog.cmbPort.SelectedItem))
                      Assert.Contains(CObj(19200), dialog.cmbBitRate.Items.Cast(Of Object)().ToList())
                      Assert.Equal(9600, CInt(dialog.cmbBitRate.SelectedItem))
                      Assert.Contains(CObj(IO.Ports.Handshake.RequestToSend), dialog.cmbHandshaking.Items.Cast(Of Object)().ToList())
                      Assert.Equal(New String() {"RS-232", "RS-485"}, dialog.cmbInterfaceType.Items.Cast(Of String)().ToArray())
                      Assert.Equal("RS-485", CStr(dialog.cmbInterfaceType.SelectedItem))
                      ' These three changes take effect on OK. The checks below read them back
                      ' from the main window and from the saved Settings.
                      dialog.chkMonitor.Checked = False
                      dialog.numErrEventLimit.Value = 5
                      dialog.txtRxTimeOut.Text = "1500"
                  End Sub)
        PressAndWaitClosed(dialog, dialog.btnOK)
        Assert.False(host.OnUi(Function() form.grbTRmonitor.Visible))
        Assert.Equal(1500, host.OnUi(Function() form.tmrRxTimeOut.Interval))
        ' Settings.Default is read straight from the test thread, without OnUi.
        Assert.Equal(5, BelreDor.Settings.Default.NumOfErrors)
        Assert.False(BelreDor.Settings.Default.TxRxMonitor)

        ' Toolbar 6: Cancel leaves the settings as they were.
        dialog = OpenPortSettings(form.ToolStripButton6)
        host.OnUi(Sub()
                      ' SelectBitRate is used on the dialog rather than a raw index into the bit
                      ' rate list.
                      dialog.SelectBitRate(19200)
                      dialog.chkMonitor.Checked = True
                  End Sub)
        PressAndWaitClosed(dialog, dialog.btnCancel)
        ' After Cancel, the dialog's own list shows 9600 again and the line's port still runs at
        ' 9600.
        Assert.Equal(9600, host.OnUi(Function() CInt(dialog.cmbBitRate.SelectedItem)))
        Assert.False(host.OnUi(Function() dialog.chkMonitor.Checked))
        Assert.Equal(9600, host.OnUi(Function() form.UserPort1.SelectedPort.BaudRate))

        dialog = OpenPortSettings(form.ToolStripButton6)
        host.OnUi(Sub()
                      ' Monitor on, error limit 3 and a 2000 ms time-out are left in place. The
                      ' exit test later expects NumOfErrors to be 3.
                      dialog.chkMonitor.Checked = True
                      dialog.numErrEventLimit.Value = 3
                      dialog.txtRxTimeOut.Text = "2000"
                  End Sub)
        PressAndWaitClosed(dialog, dialog.btnOK)
        Assert.True(host.OnUi(Function() form.grbTRmonitor.Visible))
        Assert.Equal(2000, host.OnUi(Function() form.tmrRxTimeOut.Interval))
        Assert.Equal(3, BelreDor.Settings.Default.NumOfErrors)
    End Sub

    <Fact>
    Public Sub AChangedPortIsClosedAndTheNextCommandOpensTheNewOne()
        Dim form = host.Form
        ' A read first, so the line port is known to be open before it is changed.
        ReadFlowAndWait()
        Assert.True(host.OnUi(Function() form.UserPort1.SelectedPort.IsOpen))

        Dim dialog = OpenPortSettings(form.mnuProperties_PortSettings1)
        ' The first listed port other than LinePort. This needs at least two ports in the list.
        Dim other As String = host.OnUi(Function() dialog.cmbPort.Items.Cast(Of String)().First(Function(p) p <> LinePort))
        host.OnUi(Sub() dialog.SelectComPort(other))
        PressAndWaitClosed(dialog, dialog.btnOK)
        Assert.Equal(other, host.OnUi(Function() form.UserPort1.SelectedPort.PortName))
        ' The new port is selected but left closed. The next command is what opens it.
        Assert.False(host.OnUi(Function() form.UserPort1.SelectedPort.IsOpen))

        dialog = OpenPortSettings(form.mnuProperties_PortSettings1)
        host.OnUi(Sub() dialog.SelectComPort(LinePort))
        PressAndWaitClosed(dialog, dialog.btnOK)
        Assert.Equal(LinePort, host.OnUi(Function() form.UserPort1.SelectedPort.PortName))

        ' The reopened port goes on receiving, reply after reply.
        ReadFlowAndWait()
        ' A second read checks that receiving keeps working after the first reply on the reopened
        ' port.
        ReadFlowAndWait()
        Assert.True(host.OnUi(Function() form.UserPort1.SelectedPort.IsOpen))
        Assert.Contains("OPEN", host.OnUi(Function() form.ToolStripStatusLabel4.Text))
    End Sub

    ' ----- 3. Open/Close Port -----

    <Fact>
    Public Sub OpenOrClosePortOpensAndClosesTheLinePort()
        Dim form = host.Form
        WaitIdle()
        ' Starts from a closed port, whatever state earlier tests left it in.
        If host.OnUi(Function() form.UserPort1.SelectedPort.IsOpen) Then host.OnUi(Sub() form.mnuCommands_OpenOrClosePort1.PerformClick())
        Assert.Equal("Open COM Port", host.OnUi(Function() form.mnuCommands_OpenOrClosePort1.Text))

        host.OnUi(Sub() form.mnuCommands_OpenOrClosePort1.PerformClick())
        Assert.True(host.OnUi(Function() form.UserPort1.SelectedPort.IsOpen))
        Assert.Equal("Close COM Port", host.OnUi(Function() form.mnuCommands_OpenOrClosePort1.Text))
        ' The status bar text must end with OPEN, and later with CLOSED, matching the port's
        ' state.
        Assert.EndsWith("OPEN", host.OnUi(Function() form.ToolStripStatusLabel4.Text))

        host.OnUi(Sub() form.mnuCommands_OpenOrClosePort1.PerformClick())
        Assert.False(host.OnUi(Function() form.UserPort1.SelectedPort.IsOpen))
        Assert.Equal("Open COM Port", host.OnUi(Function() form.mnuCommands_OpenOrClosePort1.Text))
        Assert.EndsWith("CLOSED", host.OnUi(Function() form.ToolStripStatusLabel4.Text))
    End Sub

    ' ----- 4. Terminal -----

    <Fact>
    Public Sub TerminalSendsATypedCommandRightAfterOpenPortAndShowsTheReply()
        Dim form = host.Form
        WaitIdle()
        host.OnUi(Sub()
                      ' Everything runs in one OnUi call, so no timer tick can fall between steps.
                      ' Transmission is blocked as at startup, then the port is opened and the
                      ' terminal shown.
                      If form.UserPort1.SelectedPort.IsOpen Then form.mnuCommands_OpenOrClosePort1.PerformClick()
                      ' As the program starts: nothing may transmit until a port is opened.
                      form.UserPort1.ReadyToTransmit = False
                      form.mnuCommands_OpenOrClosePort1.PerformClick()
                      form.ToolStripButton2.PerformClick()
                  End Sub)
        Assert.True(host.OnUi(Function() form.rtbMonitor.Visible))
        Assert.Equal("Close Terminal", host.OnUi(Function() form.mnu_Commands_OpenTerminal.Text))

        Dim mark As Long = SimLogLength()
        ' Only "f" and Enter are typed. The frame in the log is "!11,f", so the program adds the
        ' address of meter 11 itself.
        TypeInMonitor("f" & vbCr)
        ProgramHost.WaitFor(Function() SimReplyTo("!11,f", mark) IsNot Nothing)
        Dim reply As String = SimReplyTo("!11,f", mark)
        ' The terminal must show the meter's reply text.
        ProgramHost.WaitFor(Function() host.OnUi(Function() form.rtbMonitor.Text).Contains(reply))

        host.OnUi(Sub() form.ToolStripButton2.PerformClick())
        Assert.False(host.OnUi(Function() form.rtbMonitor.Visible))
        Assert.Equal("Open Terminal", host.OnUi(Function() form.mnu_Commands_OpenTerminal.Text))
    End Sub

    ' ----- 5. Read M && V Flow -----

    <Fact>
    Public Sub ReadFlowShowsTheMetersMassAndVolumeFlow()
        Dim form = host.Form
        WaitIdle()
        ' Meter 11's flow is set to 40 for this read. The test sets it back to 100 at the end.
        SimControl("11 flow 40")
        Dim mark As Long = SimLogLength()
        host.OnUi(Sub() form.ReadFlowToolStripMenuItem.PerformClick())
        ProgramHost.WaitFor(Function() SimReplyTo("!11,f", mark) IsNot Nothing)
        ' The address prefix is cut off and the rest split on commas. Field 0 is checked against
        ' MassFlow and field 1 against VolFlow.
        Dim values() As String = SimReplyTo("!11,f", mark).Substring("!11,".Length).Split(","c)
        ' VolFlow is waited on first. Once it matches, MassFlow is expected to be set already.
        ProgramHost.WaitFor(Function() host.OnUi(Function() BelreDor.ComPorts.allPiDevices(form.CurDevInd).VolFlow) = values(1))
        Assert.Equal(values(0), host.OnUi(Function() BelreDor.ComPorts.allPiDevices(form.CurDevInd).MassFlow))
        ' lblTr shows the frame sent and lblRs the full reply.
        Assert.Equal("!11,f", host.OnUi(Function() form.lblTr.Text))
        Assert.Equal("!11," & values(0) & "," & values(1), host.OnUi(Function() form.lblRs.Text))
        SimControl("11 flow 100")
    End Sub

    ' ----- 6. Synchronize Current -----

    <Fact>
    Public Sub SynchronizeCurrentFillsTheStatusBarFromMenuToolbarAndDeviceCombo()
        Dim form = host.Form
        WaitIdle()
        SimControl("11 press 13.5")
        Dim mark As Long = SimLogLength()
        host.OnUi(Sub()
                      ' Both labels are preset to "No Data" in the same call as the click, so
                      ' their values must come from this sync.
                      form.ToolStripStatusLabel14.Text = "AP: No Data"
                      form.ToolStripStatusLabel16.Text = "MS: No Data"
                      form.SynchroniseCurrentToolStripMenuItem.PerformClick()
                  End Sub)
        ' The "s" reply is waited for, then the idle check, before all the labels are compared.
        ProgramHost.WaitFor(Function() SimReplyTo("!11,s", mark) IsNot Nothing)
        WaitIdle()
        ' The AP label is "AP:" plus whatever follows "!11,AP:" in the meter's reply.
        Assert.Equal("AP:" & SimReplyTo("!11,ap", mark).Substring("!11,AP:".Length), host.OnUi(Function() form.ToolStripStatusLabel14.Text))
        Assert.Equal("MS:" & SimReplyTo("!11,s", mark).Substring("!11,S:".Length), host.OnUi(Function() form.ToolStripStatusLabel16.Text))
        ' Only containment is checked, since label 6 may add its own text around the mr,1 reply.
        Assert.Contains(SimReplyTo("!11,mr,1", mark).Substring("!11,".Length), host.OnUi(Function() form.ToolStripStatusLabel6.Text))
        Assert.StartsWith("VP:", host.OnUi(Function() form.ToolStripStatusLabel13.Text))
        SimControl("11 press 14.7")

        ' Toolbar 3 runs the same sync.
        mark = SimLogLength()
        host.OnUi(Sub() form.ToolStripButton3.PerformClick())
        ProgramHost.WaitFor(Function() SimReplyTo("!11,s", mark) IsNot Nothing)
        WaitIdle()
        Assert.Equal("AP:" & SimReplyTo("!11,ap", mark).Substring("!11,AP:".Length), host.OnUi(Function() form.ToolStripStatusLabel14.Text))

        ' The device combo syncs the device picked (device 2 enabled on the bus for this).
        Dim present As Boolean = BelreDor.ComPorts.allGiDevices(1).PresentOnBus
        Try
            BelreDor.ComPorts.allGiDevices(1).PresentOnBus = True
            mark = SimLogLength()
            ' Picking index 1 in the device combo runs a sync for that device. Its frames go to
            ' address 12, and label 7 shows "CD: 2".
            host.OnUi(Sub() form.ToolStripComboBox1.SelectedIndex = 1)
            ProgramHost.WaitFor(Function() SimReplyTo("!12,s", mark) IsNot Nothing)
            WaitIdle()
            Assert.Equal("12", host.OnUi(Function() form.strCurrentAddress))
            Assert.Contains(SimReplyTo("!12,mr,1", mark).Substring("!12,".Length), host.OnUi(Function() form.ToolStripStatusLabel6.Text))
            Assert.Equal("CD: 2", host.OnUi(Function() form.ToolStripStatusLabel7.Text))
        Finally
            ' Switches back to device 0 and waits for its sync before restoring the flag. The next
            ' test then starts on meter 11.
            mark = SimLogLength()
            host.OnUi(Sub() form.ToolStripComboBox1.SelectedIndex = 0)
            ProgramHost.WaitFor(Function() SimReplyTo("!11,s", mark) IsNot Nothing)
            WaitIdle()
            BelreDor.ComPorts.allGiDevices(1).PresentOnBus = present
        End Try
        Assert.Equal("11", host.OnUi(Function() form.strCurrentAddress))
    End Sub

    ' ----- 7. Run Update (Current) -----

    <Fact>
    Public Sub RunUpdateShowsLiveValuesAndTheMotorGridUntilStopped()
        Dim form = host.Form
        WaitIdle()
        host.OnUi(Sub()
                      ' The value labels are reset in the same call as the start, so any value
                      ' seen later was polled.
                      For Each l As Label In form.lblValue
                          l.Text = "No Data"
                      Next
                      form.ToolStripButton4.PerformClick()
                  End Sub)
        Try
            ' While updating runs, the Properties menu is disabled.
            Assert.True(host.OnUi(Function() form.RunPIupdateActive))
            Assert.False(host.OnUi(Function() form.PropertiesToolStripMenuItem.Enabled))
            ' The terminal and toolbar button 2 would use the line beside the polling.
            Assert.False(host.OnUi(Function() form.mnu_Commands_OpenTerminal.Enabled Or form.ToolStripButton2.Enabled))
            ' After the sync, "ap" and "s" are polled again and again.
            Dim mark As Long = SimLogLength()
            ' The mark is taken after the start. Three or more "s" frames within 15 s show that
            ' polling repeats.
            ProgramHost.WaitFor(Function() CountFrames("!11,s", mark) >= 3, 15000)
            Assert.DoesNotContain("No Data", host.OnUi(Function() String.Join(",", form.lblValue.Select(Function(l) l.Text))))

            ' A changed reading shows while it runs.
            SimControl("11 press 12.25")
            ' Only the "AP:12." prefix is checked, so the number of decimals the label shows does
            ' not matter.
            ProgramHost.WaitFor(Function() host.OnUi(Function() form.ToolStripStatusLabel14.Text).StartsWith("AP:12."), 15000)
        Finally
            ' Toolbar button 4 toggles the update, so clicking it again stops it.
            host.OnUi(Sub() form.ToolStripButton4.PerformClick())
            SimControl("11 press 14.7")
        End Try
        Assert.False(host.OnUi(Function() form.RunPIupdateActive))
        Assert.True(host.OnUi(Function() form.PropertiesToolStripMenuItem.Enabled And form.mnu_Commands_OpenTerminal.Enabled))
        ' Stopped: at most the last tick's commands still go out, then the line stays quiet.
        Thread.Sleep(1500)
        WaitIdle()
        ' This mark is taken only once the line is idle. Any s or ap frame after it would mean
        ' polling kept going after the stop.
        Dim quiet As Long = SimLogLength()
        Thread.Sleep(1500)
        Assert.Equal(0, CountFrames("!11,s", quiet) + CountFrames("!11,ap", quiet))
    End Sub

    <Fact>
    Public Sub RunUpdateWritesAnAlarmThatComesAndGoesToTheAlarmLogAndThePILogHeader()
        Dim form = host.Form
        WaitIdle()
        ' Each log gets a fresh temporary file. Its dialog is answered by AcceptFileDialog.
        Dim alarmLog As String = TempFile(".dal"), piLog As String = TempFile(".dpi")
        host.Post(Sub() form.ToolStripButton11.PerformClick())
        AcceptFileDialog(host, alarmLog)
        ProgramHost.WaitFor(Function() host.OnUi(Function() form.AlarmLogFileOpened))
        host.Post(Sub() form.OpenToolStripButton.PerformClick())
        AcceptFileDialog(host, piLog)
        ProgramHost.WaitFor(Function() host.OnUi(Function() form.PILogFileOpened))
        ' Updating starts only after both logs are open, so the alarm changes and the PI header
        ' are written to them.
        host.OnUi(Sub() form.ToolStripButton4.PerformClick())
        Try
            ' The meter's flow alarm (limits 10 and 100 %) goes off below the low limit and clears above it.
            Dim flowAlarmShows = Function(state As String) host.OnUi(Function() form.FlowAlarm(0) IsNot Nothing AndAlso form.FlowAlarm(0).Text = state)
            SimControl("11 flow 50")
            ' Starting at N means the L that follows is a change of alarm state.
            ProgramHost.WaitFor(Function() flowAlarmShows("N"), 15000)
            SimControl("11 flow 5")
            ProgramHost.WaitFor(Function() flowAlarmShows("L"), 15000)
            SimControl("11 flow 50")
            ProgramHost.WaitFor(Function() flowAlarmShows("N"), 15000)
        Finally
            ' Updating stops and the flow is restored. Then both logs are closed, the alarm log
            ' through mnuFile_Read and the PI log through ToolStripMenuItem1, before the files are
            ' read.
            host.OnUi(Sub() form.ToolStripButton4.PerformClick())
            SimControl("11 flow 100")
            WaitIdle()
            host.OnUi(Sub()
                          form.mnuFile_Read.PerformClick()
                          form.ToolStripMenuItem1.PerformClick()
                      End Sub)
        End Try
        Dim alarms() As String = IO.File.ReadAllLines(alarmLog)
        ' An alarm log line ends with " Flow Alarm: ", a tab and the state letter, and both states
        ' must appear.
        Assert.Contains(alarms, Function(l) l.EndsWith(" Flow Alarm: " & vbTab & "L"))
        Assert.Contains(alarms, Function(l) l.EndsWith(" Flow Alarm: " & vbTab & "N"))
        Assert.Contains(IO.File.ReadAllLines(piLog), Function(l) l.StartsWith("Date and Time"))
        IO.File.Delete(alarmLog)
        IO.File.Delete(piLog)
    End Sub

    <Fact>
    Public Sub RunUpdateListsALatchedAlarmEventAndItsResetClearsItOnTheMeter()
        Dim form = host.Form
        WaitIdle()
        host.OnUi(Sub() form.ToolStripButton4.PerformClick())
        Try
            ' Flow alarm off, so its range bits stay clear; the Flow Above Limit event (bit 6) latches.
            host.OnUi(Sub()
                          ' Queued straight into the transmit queue, as if the program had sent
                          ' them. The event mask 0x0040 is 1 shifted left 6, so only bit 6 is
                          ' enabled.
                          BelreDor.ComPorts.SendComandToTxQueue("fa,D")
                          BelreDor.ComPorts.SendComandToTxQueue("ae,l,0x0040")
                      End Sub)
            ' A flow of 120 is above the limit, which sets the event.
            SimControl("11 flow 120")
            ProgramHost.WaitFor(Function() host.OnUi(Function() form.txtEvRegister.Visible AndAlso form.txtEvRegister.Text.Contains("Flow Above Limit")), 15000)
            ' The flow returns to 50 and the test waits 1.5 s. The event must still be listed
            ' after its cause is gone, showing it latched.
            SimControl("11 flow 50")
            Thread.Sleep(1500)
            Assert.True(host.OnUi(Function() form.txtEvRegister.Visible AndAlso form.cmdResetDER.Visible))
            Dim mark As Long = SimLogLength()
            host.OnUi(Sub() form.cmdResetDER.PerformClick())
            ' The reset must reach the meter as "ae,r", and then both the register text and its
            ' reset button are hidden.
            ProgramHost.WaitFor(Function() SimReplyTo("!11,ae,r", mark) IsNot Nothing, 15000)
            ProgramHost.WaitFor(Function() Not host.OnUi(Function() form.txtEvRegister.Visible OrElse form.cmdResetDER.Visible), 15000)
        Finally
            ' Updating stops, then the flow alarm is turned on again, the event mask cleared and
            ' the flow put back to 100.
            host.OnUi(Sub() form.ToolStripButton4.PerformClick())
            host.OnUi(Sub()
                          BelreDor.ComPorts.SendComandToTxQueue("fa,E")
                          BelreDor.ComPorts.SendComandToTxQueue("ae,l,0x0000")
                      End Sub)
            SimControl("11 flow 100")
            WaitIdle()
        End Try
    End Sub

    ' ----- 8. Logs -----

    <Fact>
    Public Sub DataLogRecordsTheRepliesWhileItIsOpen()
        Dim form = host.Form
        WaitIdle()
        Dim path As String = TempFile(".cdl")
        ' Post, because the menu item opens a file dialog that AcceptFileDialog answers.
        host.Post(Sub() form.ToolStripMenuItem3.PerformClick())
        AcceptFileDialog(host, path)
        ProgramHost.WaitFor(Function() host.OnUi(Function() form.DRCLogFileOpened))
        Assert.Equal("Close Data Log File", host.OnUi(Function() form.ToolStripMenuItem3.Text))

        Dim mark As Long = SimLogLength()
        ReadFlowAndWait()
        host.OnUi(Sub() form.ToolStripMenuItem3.PerformClick())
        Assert.False(host.OnUi(Function() form.DRCLogFileOpened))
        ' The data log must hold the exact reply line of the read made while it was open.
        Assert.Contains(SimReplyTo("!11,f", mark), IO.File.ReadAllLines(path))
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub PILogGetsItsHeaderAndRecordsWhileThePIUpdateRuns()
        Dim form = host.Form
        WaitIdle()
        Dim path As String = TempFile(".dpi")
        host.Post(Sub() form.OpenToolStripButton.PerformClick())
        AcceptFileDialog(host, path)
        ProgramHost.WaitFor(Function() host.OnUi(Function() form.PILogFileOpened))
        Assert.Equal("Close PI Log File", host.OnUi(Function() form.ToolStripMenuItem1.Text))

        host.OnUi(Sub() form.RunPIUpdateAllToolStripMenuItem.PerformClick())
        Try
            ' The PI log button must be visible and sync-all finished before logging is toggled.
            ProgramHost.WaitFor(Function() host.OnUi(Function() form.btnPILogControl.Visible AndAlso Not form.SyncAllActive), 15000)
            ' The button is clicked, and after 2.5 s clicked again. Records are written in
            ' between, while the PI update runs.
            host.OnUi(Sub() form.btnPILogControl.PerformClick())
            Thread.Sleep(2500)
            host.OnUi(Sub() form.btnPILogControl.PerformClick())
        Finally
            ' The same menu item stops the update for all meters.
            host.OnUi(Sub() form.RunPIUpdateAllToolStripMenuItem.PerformClick())
            WaitIdle()
        End Try
        ' Closing through ToolStripMenuItem1 resets the toolbar button's text to "OpenPI".
        host.OnUi(Sub() form.ToolStripMenuItem1.PerformClick())
        Assert.False(host.OnUi(Function() form.PILogFileOpened))
        Assert.Equal("OpenPI", host.OnUi(Function() form.OpenToolStripButton.Text))

        Dim lines() As String = IO.File.ReadAllLines(path)
        Assert.Contains(lines, Function(l) l.StartsWith("Date and Time"))
        ' Records start with the date in MM/dd/yyyy form.
        Assert.Contains(lines, Function(l) l.StartsWith(Date.Now.ToString("MM/dd/yyyy")))
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub AlarmLogFileOpensFromToolbar11AndClosesFromTheFileMenu()
        Dim form = host.Form
        Dim path As String = TempFile(".dal")
        host.Post(Sub() form.ToolStripButton11.PerformClick())
        AcceptFileDialog(host, path)
        ProgramHost.WaitFor(Function() host.OnUi(Function() form.AlarmLogFileOpened))
        Assert.Equal("Close Alarm Log File", host.OnUi(Function() form.mnuFile_Read.Text))
        ' The toolbar button shows as checked while the alarm log is open.
        Assert.True(host.OnUi(Function() form.ToolStripButton11.Checked))
        Assert.True(IO.File.Exists(path))

        host.OnUi(Sub() form.mnuFile_Read.PerformClick())
        Assert.False(host.OnUi(Function() form.AlarmLogFileOpened))
        Assert.Equal("Open Alarm Log File", host.OnUi(Function() form.mnuFile_Read.Text))
        Assert.False(host.OnUi(Function() form.ToolStripButton11.Checked))
        IO.File.Delete(path)
    End Sub

    ' ----- 9. Exit and closing the window -----

    <Fact>
    Public Sub ExitAndClosingTheWindowCloseThePortsAndSaveThePreferences()
        Dim form = host.Form
        ReadFlowAndWait()
        ' The main window is shared by every test: its closing is cancelled after the program's
        ' own FormClosing handler (attached first) has run.
        Dim keepOpen As FormClosingEventHandler = Sub(s, e) e.Cancel = True
        host.OnUi(Sub() AddHandler form.FormClosing, keepOpen)
        Try
            ' 42 is a marker value. On exit the program must save its own error limit, 3, over it.
            BelreDor.Settings.Default.NumOfErrors = 42
            host.OnUi(Sub() form.ExitToolStripMenuItem1.PerformClick())
            Assert.False(host.OnUi(Function() form.UserPort1.SelectedPort.IsOpen))
            Assert.Equal(3, BelreDor.Settings.Default.NumOfErrors)
            ' The saved port is the line port the tests use.
            Assert.Equal(LinePort, BelreDor.Settings.Default.ComPort)

            ' The port is opened again with a read, so the window-close path also has an open port
            ' to close.
            ReadFlowAndWait()
            BelreDor.Settings.Default.NumOfErrors = 42
            host.OnUi(Sub() form.Close())
            Assert.False(host.OnUi(Function() form.UserPort1.SelectedPort.IsOpen))
            Assert.Equal(3, BelreDor.Settings.Default.NumOfErrors)
        Finally
            host.OnUi(Sub() RemoveHandler form.FormClosing, keepOpen)
        End Try
        ' The added handler cancelled the close, so the shared window is still visible for the
        ' other tests.
        Assert.True(host.OnUi(Function() form.Visible))
    End Sub

    ' ----- 10. Utility port -----

    <Fact>
    Public Sub UtilityPortItemsSitBesideTheirTwinsAndItsSettingsDialogAppliesAndSaves()
        Dim form = host.Form
        host.OnUi(Sub()
                      Dim props = form.PropertiesToolStripMenuItem.DropDownItems
                      ' Each utility item must sit directly after its twin for the line port.
                      Assert.Equal(props.IndexOf(form.mnuProperties_PortSettings1) + 1, props.IndexOf(form.UtilityPortSettingsToolStripMenuItem))
                      Dim commands = form.mnuCommands_OpenOrClosePort1.Owner.Items
                      Assert.Equal(commands.IndexOf(form.mnuCommands_OpenOrClosePort1) + 1, commands.IndexOf(form.mnuCommands_OpenOrClosePort2))
                      Assert.Equal(commands.IndexOf(form.mnu_Commands_OpenTerminal) + 1, commands.IndexOf(form.mnu_Commands_OpenUtilTerminal))
                  End Sub)

        host.Post(Sub() form.UtilityPortSettingsToolStripMenuItem.PerformClick())
        Dim dialog = host.WaitForForm(Of BelreDor.UtilPortSettingDialog)()
        ' The current bit rate is saved, so it can be written back at the end.
        Dim before As Integer = host.OnUi(Function() form.UserPort2.SelectedPort.BaudRate)
        host.OnUi(Sub()
                      Assert.Equal(BelreDor.UtilComPorts.myPortNames, dialog.cmbPort.Items.Cast(Of String)().ToArray())
                      dialog.SelectBitRate(19200)
                      ' Address 7 must be saved as UtiDevAddress.
                      dialog.txtUtiDevAddress.Text = "7"
                  End Sub)
        PressAndWaitClosed(dialog, dialog.btnOK)
        Assert.Equal(19200, host.OnUi(Function() form.UserPort2.SelectedPort.BaudRate))
        Assert.Equal(19200, BelreDor.Settings.Default.UtilBitRate)
        Assert.Equal(7, BelreDor.Settings.Default.UtiDevAddress)

        host.Post(Sub() form.UtilityPortSettingsToolStripMenuItem.PerformClick())
        dialog = host.WaitForForm(Of BelreDor.UtilPortSettingDialog)()
        host.OnUi(Sub()
                      dialog.SelectBitRate(before)
                      ' The bit rate and address 1 are put back through the dialog, as a user
                      ' would.
                      dialog.txtUtiDevAddress.Text = "1"
                  End Sub)
        PressAndWaitClosed(dialog, dialog.btnOK)
        Assert.Equal(before, host.OnUi(Function() form.UserPort2.SelectedPort.BaudRate))
    End Sub

    ' ----- rules the jobs rest on -----

    <Fact>
    Public Sub AFullTransmitQueueRefusesThe21stCommand()
        Dim form = host.Form
        WaitIdle()
        Dim queued As Integer = host.OnUi(Function()
                                              ' 21 clicks before the queue timer can send one.
                                              For i As Integer = 1 To 21
                                                  form.ReadFlowToolStripMenuItem.PerformClick()
                                              Next
                                              Dim count As Integer = BelreDor.ComPorts.TxQueueTailIndex
                                              ' The tail is reset to 0 so the queued reads are
                                              ' dropped. A tail of exactly 20 shows the 21st was
                                              ' refused.
                                              BelreDor.ComPorts.TxQueueTailIndex = 0
                                              Return count
                                          End Function)
        Assert.Equal(20, queued)
    End Sub

    <Fact>
    Public Sub AMissingReplyCountsAnErrorAndTheLimitIsReported()
        Dim form = host.Form
        WaitIdle()
        ' ActuallyOnBus is saved here because the missing replies may change it, and it is
        ' restored in Finally.
        Dim onBus As Boolean = BelreDor.ComPorts.allPiDevices(0).ActuallyOnBus
        ' A short reply time-out and a limit of 2, set as the user does.
        Dim dialog = OpenPortSettings(form.mnuProperties_PortSettings1)
        host.OnUi(Sub()
                      ' A 300 ms time-out and an error limit of 2 make the failure surface
                      ' quickly.
                      dialog.txtRxTimeOut.Text = "300"
                      dialog.numErrEventLimit.Value = 2
                  End Sub)
        PressAndWaitClosed(dialog, dialog.btnOK)
        ' From here, meter 11 stops answering.
        SimControl("11 absent 1")
        Try
            host.OnUi(Sub() form.SynchroniseCurrentToolStripMenuItem.PerformClick())
            ' The sync's first unanswered frame raises the count to EC:1. The report is expected
            ' to be waiting by then.
            ProgramHost.WaitFor(Function() host.OnUi(Function() form.ToolStripStatusLabel5.Text) = "EC:1")
            Dim report As String = host.CloseMessageBox()
            Assert.Contains("No Responce from Slave Device", report)
            Assert.Contains("Address: 11", report)
            ' Closing the report must clear the count and end the sync.
            Assert.Equal("EC:0", host.OnUi(Function() form.ToolStripStatusLabel5.Text))
            Assert.False(host.OnUi(Function() form.SyncCurrentActive))
        Finally
            SimControl("11 absent 0")
            BelreDor.ComPorts.allPiDevices(0).ActuallyOnBus = onBus
            ' Commands still waiting for the absent meter are dropped.
            host.OnUi(Sub() BelreDor.ComPorts.TxQueueTailIndex = 0)
            dialog = OpenPortSettings(form.mnuProperties_PortSettings1)
            host.OnUi(Sub()
                          ' The earlier 2000 ms time-out and limit of 3 are restored through the
                          ' dialog.
                          dialog.txtRxTimeOut.Text = "2000"
                          dialog.numErrEventLimit.Value = 3
                      End Sub)
            PressAndWaitClosed(dialog, dialog.btnOK)
        End Try
        ' A read that completes proves the line works again.
        ReadFlowAndWait()
    End Sub

    <Fact>
    Public Sub Rs232FramesCarryNoAddress()
        Dim form = host.Form
        WaitIdle()
        Dim dialog = OpenPortSettings(form.mnuProperties_PortSettings1)
        ' False chooses RS-232, and the True in Finally chooses RS-485 again.
        host.OnUi(Sub() dialog.SelectInterfaceType(False))
        PressAndWaitClosed(dialog, dialog.btnOK)
        Try
            Assert.True(host.OnUi(Function() form.RS232))
            Dim mark As Long = SimLogLength()
            host.OnUi(Sub()
                          ' MassFlow is cleared in the same call as the read. The wait below can
                          ' then be satisfied only by this reply.
                          BelreDor.ComPorts.allPiDevices(form.CurDevInd).MassFlow = Nothing
                          form.ReadFlowToolStripMenuItem.PerformClick()
                      End Sub)
            ' Over RS-232 the frame reaches the simulator as a bare "f".
            ProgramHost.WaitFor(Function() SimReplyTo("f", mark) IsNot Nothing)
            Dim reply As String = SimReplyTo("f", mark)
            ' No "!" anywhere in the log since the mark means neither frames nor replies carried
            ' an address.
            Assert.DoesNotContain("!", SimLog(mark))
            ProgramHost.WaitFor(Function() host.OnUi(Function() BelreDor.ComPorts.allPiDevices(form.CurDevInd).MassFlow) IsNot Nothing)
            ' The first field of the reply is taken as mass flow.
            Assert.Equal(reply.Split(","c)(0), host.OnUi(Function() BelreDor.ComPorts.allPiDevices(form.CurDevInd).MassFlow))
        Finally
            ' Waits for the line to be idle before switching the interface back, so no frame is
            ' left in flight.
            WaitIdle()
            dialog = OpenPortSettings(form.mnuProperties_PortSettings1)
            host.OnUi(Sub() dialog.SelectInterfaceType(True))
            PressAndWaitClosed(dialog, dialog.btnOK)
        End Try
        Assert.False(host.OnUi(Function() form.RS232))
    End Sub
End Class
