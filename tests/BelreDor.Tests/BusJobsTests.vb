''' <summary>
''' The RS-485 bus jobs (11-16): bus table, device database, device combo, Synchronize All, Run PI
''' Update (All), Commands > Global and H/W RS485 Address, against the simulated meters 11 and 12.
''' Tests that need both meters active set the bus table through BusSettingsDialog and put the
''' default table (only meter 11 active) back afterwards.
''' </summary>
<Collection("Program")>
Public Class BusJobsTests
    Private ReadOnly host As ProgramHost
    Private ReadOnly form As BelreDor.MainForm

    ''' <summary>
    ''' xUnit hands every test in the "Program" collection the same ProgramHost, so the main form
    ''' and its settings carry over from test to test; waiting for idle here means a test never
    ''' starts while the previous one still has a synchronization or a queued frame running.
    ''' </summary>
    Public Sub New(host As ProgramHost)
        Me.host = host
        Me.form = host.Form
        WaitIdle()
    End Sub

    ' ---- helpers ----

    ''' <summary>The simulator's log from the given line on: every frame ("&lt;- ") and reply ("-&gt; ").</summary>
    Private Shared Function SimLogLines(Optional fromLine As Integer = 0) As List(Of String)
        ' FileShare.ReadWrite lets the log be read while the simulator still holds it open for
        ' writing; every call rereads the whole file.
        Using reader As New IO.StreamReader(New IO.FileStream(SimLogPath(), IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite))
            ' Splitting on LF alone leaves an empty last element when the log ends in a newline:
            ' "a\nb\n" gives {"a", "b", ""}.
            Return reader.ReadToEnd().Split(New Char() {ChrW(10)}).Skip(fromLine).ToList()
        End Using
    End Function

    Private Shared Function LogMark() As Integer
        ' The index of that empty tail element works as a mark: with "a\nb\n" the mark is 2, and
        ' once the log reads "a\nb\nc\n", SimLogLines(2) gives {"c", ""}, which is only what came
        ' after the mark.
        Return SimLogLines().Count - 1
    End Function

    ''' <summary>Waits until no synchronization runs and the transmit queue is empty.</summary>
    Private Sub WaitIdle(Optional timeoutMs As Integer = 15000)
        Try
            ' All six conditions are read together in one UI-thread call, so they describe the
            ' same moment: no sync flag, transmit queue tail at 0, menu strip enabled, and the
            ' port either ready to transmit or closed.
            ProgramHost.WaitFor(Function() host.OnUi(Function() Not form.SyncCurrentActive AndAlso Not form.SyncAllActive AndAlso
                                                         BelreDor.ComPorts.TxQueueTailIndex = 0 AndAlso form.MenuStrip1.Enabled AndAlso
                                                         (form.UserPort1.ReadyToTransmit OrElse Not form.UserPort1.PortOpen)), timeoutMs)
        Catch ex As TimeoutException
            ' On timeout the same state is read again, with the type, visibility and modality of
            ' every open form, so a failure shows which part stayed busy, for example a modal
            ' message box nobody answered.
            Throw New TimeoutException(host.OnUi(Function() String.Format("not idle: sync {0}/{1} queue {2} menu {3} ready {4} open {5} form {6} forms {7}",
                form.SyncCurrentActive, form.SyncAllActive, BelreDor.ComPorts.TxQueueTailIndex, form.MenuStrip1.Enabled,
                form.UserPort1.ReadyToTransmit, form.UserPort1.PortOpen, form.Enabled,
                String.Join(";", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.GetType().Name & ":" & f.Visible & ":" & f.Modal)))))
        End Try
    End Sub

    ''' <summary>Properties > RS485 Bus Config.: sets the Active column of rows 1.. and saves, as a user would.</summary>
    Private Sub SetBusActive(ParamArray active() As String)
        ' The click is posted instead of run through OnUi, so this thread is free to wait for the
        ' dialog the click opens.
        host.Post(Sub() form.RS485BusConfigurationToolStripMenuItem.PerformClick())
        Dim dialog = host.WaitForForm(Of BelreDor.BusSettingsDialog)()
        host.OnUi(Sub()
                      ' Values fill rows 0, 1, 2... in order; "1" marks a row active and "0"
                      ' inactive, and rows past the array keep their value.
                      For i As Integer = 0 To active.Length - 1
                          dialog.DataGridView1.Rows(i).Cells("Active").Value = active(i)
                      Next
                      dialog.btnOK.PerformClick()
                  End Sub)
        ' The dialog has to be gone before WaitIdle, because WaitIdle needs the menu strip
        ' enabled.
        ProgramHost.WaitFor(Function() host.OnUi(Function() Not dialog.Visible))
        WaitIdle()
    End Sub

    Private Sub RestoreDefaultBus()
        ' This is the default table that CreateRs485DbResetsTheBusTable checks for: four meters,
        ' only row 1 (address 11) active.
        SetBusActive("1", "0", "0", "0")
    End Sub

    Private Sub StopPIUpdateAll()
        ' The item is clicked only while RunAllPIupdateActive is set, so calling this when the
        ' update is already off leaves it off.
        host.OnUi(Sub() If form.RunAllPIupdateActive Then form.RunPIUpdateAllToolStripMenuItem.PerformClick())
        WaitIdle()
    End Sub

    ' ---- jobs ----

    <Fact>
    Public Sub BusConfigDialogSavesTableAndDeviceComboFollows()
        Try
            ' ToolStripButton5 opens the same BusSettingsDialog as the Properties menu item, so
            ' this test covers the toolbar path.
            host.Post(Sub() form.ToolStripButton5.PerformClick())
            Dim dialog = host.WaitForForm(Of BelreDor.BusSettingsDialog)()
            ' The table comes from My.Settings.RS485Bus: the default four meters, only the first active.
            Assert.Equal(4, host.OnUi(Function() dialog.DataGridView1.Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow)))
            ' In the default table, row index 1 is meter 12.
            Assert.Equal("12", host.OnUi(Function() CStr(dialog.DataGridView1.Rows(1).Cells("Address").Value)))
            host.OnUi(Sub()
                          dialog.DataGridView1.Rows(1).Cells("Name").Value = "Line B"
                          dialog.DataGridView1.Rows(1).Cells("Active").Value = "1"
                          dialog.btnOK.PerformClick()
                      End Sub)
            WaitIdle()
            ' Each RS485Bus entry reads row,address,name,active; changing only the name and the
            ' active flag of row 2 gives "2,12,Line B,1".
            Assert.Equal("2,12,Line B,1", host.OnUi(Function() BelreDor.Settings.Default.RS485Bus(1)))
            ' What the next start reads: the table as saved in user.config.
            Assert.Equal("2,12,Line B,1", host.OnUi(Function() New BelreDor.Settings().RS485Bus(1)))
            ' The count after the slash follows the active rows: 4/1 by default, 4/2 here, and 4/3
            ' with three rows active in CreateRs485DbResetsTheBusTable.
            Assert.Equal("Total Devices: 4/2", host.OnUi(Function() form.ToolStripStatusLabel8.Text))
            Assert.Equal("CD: 1", host.OnUi(Function() form.ToolStripStatusLabel7.Text))
            Assert.Equal({"11", "12", "13", "14"}, host.OnUi(Function() form.ToolStripComboBox1.Items.Cast(Of String)().ToArray()))
            ' allGiDevices(1) is the second table row, meter 12, which turned present once it was
            ' made active.
            Assert.True(host.OnUi(Function() BelreDor.ComPorts.allGiDevices(1).PresentOnBus))
            Assert.Equal("Line B", host.OnUi(Function() form.myDeviceName(1)))
        Finally
            ' RestoreDefaultBus sets only the Active column, so the original name of row 2 is
            ' written back to Settings directly afterwards.
            RestoreDefaultBus()
            host.OnUi(Sub() BelreDor.Settings.Default.RS485Bus(1) = "2,12,DPM #2,0")
        End Try
        ' Once restored, only meter 11 counts as active again.
        Assert.Equal("Total Devices: 4/1", host.OnUi(Function() form.ToolStripStatusLabel8.Text))
    End Sub

    <Fact>
    Public Sub BusConfigDialogAddsAMeterInTheNewRow()
        host.Post(Sub() form.RS485BusConfigurationToolStripMenuItem.PerformClick())
        Dim dialog = host.WaitForForm(Of BelreDor.BusSettingsDialog)()
        Try
            ' The user clicks into the grid's new row and types the meter's fields, moving on after each.
            host.OnUi(Sub()
                          Dim values() As String = {"5", "15", "Line E", "0"}
                          For column As Integer = 0 To 3
                              ' Row 4 is the grid's new row below the four default rows. Moving
                              ' CurrentCell to the next column ends the edit of the cell before
                              ' it, the way a user moving on would.
                              dialog.DataGridView1.CurrentCell = dialog.DataGridView1.Rows(4).Cells(column)
                              dialog.DataGridView1.BeginEdit(True)
                              ' The four columns get row number, address, name and active flag, in
                              ' that order, which is saved as "5,15,Line E,0".
                              dialog.DataGridView1.EditingControl.Text = values(column)
                          Next
                          dialog.btnOK.PerformClick()
                      End Sub)
            WaitIdle()
            Assert.Equal("5,15,Line E,0", host.OnUi(Function() BelreDor.Settings.Default.RS485Bus(4)))
            Assert.Equal({"11", "12", "13", "14", "15"}, host.OnUi(Function() form.ToolStripComboBox1.Items.Cast(Of String)().ToArray()))
            ' The table grows to five meters, but the count of active ones stays at 1 because the
            ' new row is inactive.
            Assert.Equal("Total Devices: 5/1", host.OnUi(Function() form.ToolStripStatusLabel8.Text))
        Finally
            host.Post(Sub() form.RS485BusConfigurationToolStripMenuItem.PerformClick())
            dialog = host.WaitForForm(Of BelreDor.BusSettingsDialog)()
            host.OnUi(Sub()
                          ' Rows.Count includes the new row, so more than 5 means the added meter
                          ' is still at index 4. If the test failed before saving, the count is 5
                          ' and nothing is removed.
                          If dialog.DataGridView1.Rows.Count > 5 Then dialog.DataGridView1.Rows.RemoveAt(4)
                          dialog.btnOK.PerformClick()
                      End Sub)
            WaitIdle()
        End Try
        Assert.Equal(4, host.OnUi(Function() form.ToolStripComboBox1.Items.Count))
    End Sub

    <Fact>
    Public Sub CreateRs485DbResetsTheBusTable()
        ' Making three rows active first (4/3) shows that the button below really resets the table
        ' rather than finding it already at the default.
        SetBusActive("1", "1", "1", "0")
        Assert.Equal("Total Devices: 4/3", host.OnUi(Function() form.ToolStripStatusLabel8.Text))
        ' ToolStripButton1 asks for confirmation in a message box before it acts; the box is
        ' answered OK.
        host.Post(Sub() form.ToolStripButton1.PerformClick())
        AnswerMessageBox(host, "OK")
        WaitIdle()
        ' After the reset, all four entries are back to their default names and addresses, and
        ' only row 1 is active.
        Assert.Equal({"1,11,DPM #1,1", "2,12,DPM #2,0", "3,13,DPM #3,0", "4,14,DPM #4,0"},
                     host.OnUi(Function() BelreDor.Settings.Default.RS485Bus.Cast(Of String)().ToArray()))
        Assert.Equal("Total Devices: 4/1", host.OnUi(Function() form.ToolStripStatusLabel8.Text))
        Assert.False(host.OnUi(Function() BelreDor.ComPorts.allGiDevices(1).PresentOnBus))
        Assert.Equal(4, host.OnUi(Function() form.ToolStripComboBox1.Items.Count))
    End Sub

    <Fact>
    Public Sub DeviceComboSwitchesTheMeterTalkedTo()
        SetBusActive("1", "1", "0", "0")
        Try
            Dim mark As Integer = LogMark()
            ' Index 1 in the device combo is the second table row, meter 12.
            host.OnUi(Sub() form.ToolStripComboBox1.SelectedIndex = 1)
            WaitIdle()
            Assert.Equal("12", host.OnUi(Function() form.strCurrentAddress))
            Assert.Equal("CD: 2", host.OnUi(Function() form.ToolStripStatusLabel7.Text))
            ' Choosing the meter synchronizes it: its replies come from address 12.
            Assert.Contains("-> !12,S:", String.Join(ChrW(10), SimLogLines(mark)))
            host.OnUi(Sub() form.ToolStripComboBox1.SelectedIndex = 0)
            WaitIdle()
            ' Index 0 switches back to meter 11, so later tests start on it.
            Assert.Equal("11", host.OnUi(Function() form.strCurrentAddress))
        Finally
            RestoreDefaultBus()
        End Try
    End Sub

    <Fact>
    Public Sub SynchronizeAllReadsEachActiveMeterInTurnOnItsT2SReply()
        SetBusActive("1", "1", "0", "0")
        Try
            Dim mark As Integer = LogMark()
            host.OnUi(Sub() form.SynchroniseAllToolStripMenuItem.PerformClick())
            WaitIdle()
            ' allPiDevices(0) and (1) are meters 11 and 12; both have to be found on the bus.
            Assert.True(host.OnUi(Function() BelreDor.ComPorts.allPiDevices(0).ActuallyOnBus AndAlso BelreDor.ComPorts.allPiDevices(1).ActuallyOnBus))
            Assert.Equal("11", host.OnUi(Function() form.strCurrentAddress))
            ' Meter 12 gets its first command only after meter 11 answered t,2,s.
            Dim log = SimLogLines(mark)
            ' "-> " lines are the simulator's replies and "<- " lines the frames it received. The
            ' index of meter 11's T2S reply has to come before the first frame sent to meter 12.
            Dim t2s As Integer = log.FindIndex(Function(l) l.StartsWith("-> !11,T2S:"))
            Dim first12 As Integer = log.FindIndex(Function(l) l.StartsWith("<- !12,"))
            Assert.InRange(t2s, 0, Integer.MaxValue)
            Assert.True(first12 > t2s, "meter 12 was addressed before meter 11's T2S reply")
            ' The first frame meter 12 receives is mr,1.
            Assert.Equal("<- !12,mr,1", log(first12))

            ' Meter 12 stays silent through its last command and the user answers No: meter 12, not meter 11, leaves the bus.
            Dim portSettings = Sub(limit As Integer, rxTimeOut As String)
                                   ' This lambda sets the error-event limit and the receive
                                   ' timeout through the Port Settings dialog, the same way a user
                                   ' would.
                                   host.Post(Sub() form.mnuProperties_PortSettings1.PerformClick())
                                   Dim dialog = host.WaitForForm(Of BelreDor.PortSettingsDialog)()
                                   host.OnUi(Sub()
                                                 dialog.numErrEventLimit.Value = limit
                                                 dialog.txtRxTimeOut.Text = rxTimeOut
                                                 dialog.btnOK.PerformClick()
                                             End Sub)
                                   ' The dialog was opened by a posted click, so the wait is for
                                   ' it to be neither visible nor modal.
                                   ProgramHost.WaitFor(Function() Not host.OnUi(Function() dialog.Visible OrElse dialog.Modal))
                               End Sub
            ' A 300 ms receive timeout instead of the 2000 ms restored below shortens each wait on
            ' the silent meter 12.
            portSettings(6, "300")
            SimControl("12 absent 1")
            Try
                host.OnUi(Sub() form.SynchroniseAllToolStripMenuItem.PerformClick())
                ' The error message names address 12. Answering No is what takes that meter off
                ' the bus, as the assertions below check.
                Assert.Contains("Address: 12", AnswerMessageBox(host, "No", 20000))
                WaitIdle()
                Assert.True(host.OnUi(Function() BelreDor.ComPorts.allPiDevices(0).ActuallyOnBus), "meter 11 was taken off the bus")
                Assert.False(host.OnUi(Function() BelreDor.ComPorts.allPiDevices(1).ActuallyOnBus))
            Finally
                SimControl("12 absent 0")
                ' Puts back the limit of 3 and the 2000 ms timeout that the other tests run with.
                portSettings(3, "2000")
            End Try
        Finally
            RestoreDefaultBus()
        End Try
    End Sub

    <Fact>
    Public Sub InactiveTableRowIsNotPolled()
        ' Default table: meter 12 (row 2) is on the line but not active.
        Dim mark As Integer = LogMark()
        ' With the default table, only meter 11 should be addressed.
        host.OnUi(Sub() form.SynchroniseAllToolStripMenuItem.PerformClick())
        WaitIdle()
        Dim log = SimLogLines(mark)
        Assert.Contains("<- !11,t,2,s", log)
        Assert.DoesNotContain(log, Function(l) l.StartsWith("<- !12,"))
        Assert.False(host.OnUi(Function() BelreDor.ComPorts.allPiDevices(1).ActuallyOnBus))
    End Sub

    <Fact>
    Public Sub RunPIUpdateAllPollsEachMeterAndItsButtonsSwitchThatMeter()
        SetBusActive("1", "1", "0", "0")
        Try
            Dim mark As Integer = LogMark()
            host.OnUi(Sub() form.RunPIUpdateAllToolStripMenuItem.PerformClick())
            ' Each meter in turn is asked for its PI data and its row of the table is filled.
            ProgramHost.WaitFor(Function() SimLogLines(mark).Contains("<- !12,pi") AndAlso SimLogLines(mark).Where(Function(l) l = "<- !11,pi").Count() >= 2, 20000)
            ' Two active meters are counted, and the second row of the table shows device number
            ' 2.
            Assert.Equal(2, host.OnUi(Function() form.TotalPIDev))
            Assert.Equal("2", host.OnUi(Function() form.DeviceNum(1).Text))
            Assert.EndsWith(" SL/min", host.OnUi(Function() form.FlowRate(1).Text))
            ' Meter 11's flow rate begins with a number followed by a space.
            Assert.Matches("^[0-9.]+ ", host.OnUi(Function() form.FlowRate(0).Text))

            ' Meter 12's flow alarm button goes to meter 12 only, and its row shows the new state.
            Dim before As String = host.OnUi(Function() form.AlmOnOff(1).Text)
            ' The button toggles between D and E, so the expected text is the opposite of the
            ' current one.
            Dim wanted As String = If(before = "D", "E", "D")
            mark = LogMark()
            host.OnUi(Sub()
                          form.AlmOnOff(1).Focus()
                          form.AlmOnOff(1).PerformClick()
                      End Sub)
            ' Meter 12's reply confirms the new flow alarm state, and the next assertion checks
            ' that no fa frame went to meter 11.
            ProgramHost.WaitFor(Function() SimLogLines(mark).Contains("-> !12,FA:" & wanted))
            Assert.DoesNotContain("<- !11,fa," & wanted, SimLogLines(mark))
            ProgramHost.WaitFor(Function() host.OnUi(Function() form.AlmOnOff(1).Text) = wanted)
            ' Meter 11's totalizer #1 button likewise.
            Dim tot As String = If(host.OnUi(Function() form.Tot1OnOff(0).Text) = "D", "E", "D")
            host.OnUi(Sub()
                          form.Tot1OnOff(0).Focus()
                          form.Tot1OnOff(0).PerformClick()
                      End Sub)
            ' The totalizer command reaches meter 11 as t,1,E or t,1,D. The mark taken before the
            ' alarm click still covers this frame.
            ProgramHost.WaitFor(Function() SimLogLines(mark).Contains("<- !11,t,1," & tot))
            ProgramHost.WaitFor(Function() host.OnUi(Function() form.Tot1OnOff(0).Text) = tot)
            ' Put both back.
            host.OnUi(Sub()
                          form.AlmOnOff(1).Focus()
                          form.AlmOnOff(1).PerformClick()
                      End Sub)
            ' A second click on the same button sets the alarm back to the text it had before the
            ' test.
            ProgramHost.WaitFor(Function() host.OnUi(Function() form.AlmOnOff(1).Text) = before)
            host.OnUi(Sub()
                          form.Tot1OnOff(0).Focus()
                          form.Tot1OnOff(0).PerformClick()
                      End Sub)
            ' The wait ends once the text is no longer the toggled value, that is, once it is back
            ' to its start.
            ProgramHost.WaitFor(Function() host.OnUi(Function() form.Tot1OnOff(0).Text) <> tot)
        Finally
            StopPIUpdateAll()
            RestoreDefaultBus()
        End Try
        Assert.Equal("11", host.OnUi(Function() form.strCurrentAddress))
    End Sub

    ''' <summary>The temperature alarm field of each PI reply from a meter after the given frame.</summary>
    Private Shared Function PITempAlarms(log As List(Of String), after As String, address As String) As List(Of String)
        ' SkipWhile drops every line before the given frame; if the frame never appears, the
        ' result is empty. Only lines that split into exactly 12 fields and start with "-> !" plus
        ' the address count, and their field 8 is taken.
        Return log.SkipWhile(Function(l) l <> after).Select(Function(l) l.Split(","c)).
            Where(Function(f) f.Length = 12 AndAlso f(0) = "-> !" & address).Select(Function(f) f(8)).ToList()
    End Function

    <Fact>
    Public Sub GlobalTempAlarmEnableReachesEveryMeter()
        SetBusActive("1", "1", "0", "0")
        Try
            host.OnUi(Sub() form.RunPIUpdateAllToolStripMenuItem.PerformClick())
            ' The test starts from a known state: all meters synchronized and meter 12's
            ' temperature alarm showing D.
            ProgramHost.WaitFor(Function() host.OnUi(Function() form.AllDevSynchronized AndAlso form.TAlmOnOff(1).Text = "D"), 20000)
            Dim mark As Integer = LogMark()
            ' Enable sends one ta,E frame to address 00, which every meter takes.
            host.OnUi(Sub() form.EnableToolStripMenuItem1.PerformClick())
            ProgramHost.WaitFor(Function() SimLogLines(mark).Contains("<- !00,ta,E"))
            ' Both meters now report their temperature alarm (N: in range) in their PI data, and
            ' the table shows it enabled.
            ProgramHost.WaitFor(Function() PITempAlarms(SimLogLines(mark), "<- !00,ta,E", "11").Contains("N") AndAlso
                                           PITempAlarms(SimLogLines(mark), "<- !00,ta,E", "12").Contains("N"), 10000)
            ProgramHost.WaitFor(Function() host.OnUi(Function() form.TAlmOnOff(0).Text = "E" AndAlso form.TAlmOnOff(1).Text = "E"))
            host.OnUi(Sub() form.DisableToolStripMenuItem3.PerformClick())
            ' Disabling is checked the same way, counting only the PI replies after the ta,D
            ' frame.
            ProgramHost.WaitFor(Function() PITempAlarms(SimLogLines(mark), "<- !00,ta,D", "11").Contains("D") AndAlso
                                           PITempAlarms(SimLogLines(mark), "<- !00,ta,D", "12").Contains("D"), 10000)
            ProgramHost.WaitFor(Function() host.OnUi(Function() form.TAlmOnOff(0).Text = "D" AndAlso form.TAlmOnOff(1).Text = "D"))
        Finally
            StopPIUpdateAll()
            RestoreDefaultBus()
        End Try
    End Sub

    <Fact>
    Public Sub BroadcastWaitsForNoReply()
        ' The error counter's text is saved so the end of the test can show the broadcast added no
        ' error.
        Dim errors As String = host.OnUi(Function() form.ToolStripStatusLabel5.Text)
        Dim mark As Integer = LogMark()
        host.OnUi(Sub() form.EnableToolStripMenuItem2.PerformClick())
        ProgramHost.WaitFor(Function() SimLogLines(mark).Contains("<- !00,pa,E"))
        ' No reply timeout is armed for it and it is sent once: the queue is free at once.
        ProgramHost.WaitFor(Function() host.OnUi(Function() BelreDor.ComPorts.TxQueueTailIndex = 0 AndAlso form.UserPort1.ReadyToTransmit), 1000)
        Assert.False(host.OnUi(Function() form.tmrRxTimeOut.Enabled))
        ' The 600 ms pause gives any resend or reply time to reach the log before it is counted.
        Thread.Sleep(600)
        Dim log = SimLogLines(mark)
        ' Exactly one pa,E frame was sent, and no "-> " reply line follows it.
        Assert.Equal(1, log.Where(Function(l) l.EndsWith(",pa,E")).Count())
        Assert.DoesNotContain(log, Function(l) l.StartsWith("-> "))
        Assert.Equal(errors, host.OnUi(Function() form.ToolStripStatusLabel5.Text))
        ' Put the simulated meters' pressure alarm back to its default (disabled).
        host.OnUi(Sub() form.DisableToolStripMenuItem4.PerformClick())
        ProgramHost.WaitFor(Function() SimLogLines(mark).Contains("<- !00,pa,D"))
        WaitIdle()
    End Sub

    ' ---- H/W RS485 Address ----

    Private Function OpenAddressDialog() As BelreDor.HW_RS485Find
        ' The menu item shows a message box first and opens the address dialog only once it is
        ' answered OK.
        host.Post(Sub() form.HWRS485AddressToolStripMenuItem.PerformClick())
        AnswerMessageBox(host, "OK")
        Return host.WaitForForm(Of BelreDor.HW_RS485Find)()
    End Function

    Private Sub CloseAddressDialog(dialog As BelreDor.HW_RS485Find)
        ' Cancel closes the dialog; the program is then left to settle before the next step.
        host.OnUi(Sub() dialog.btnCancel.PerformClick())
        ProgramHost.WaitFor(Function() host.OnUi(Function() Not dialog.Visible))
        WaitIdle()
    End Sub

    Private Sub ChangeAddress(dialog As BelreDor.HW_RS485Find, newAddress As String)
        host.OnUi(Sub()
                      dialog.txtNewAddress.Text = newAddress
                      dialog.btnChangeAddress.PerformClick()
                  End Sub)
        ' A change counts as finished when the notice is visible and Timer2 has stopped, within 5
        ' s.
        ProgramHost.WaitFor(Function() host.OnUi(Function() dialog.lblNotify1.Visible AndAlso Not dialog.Timer2.Enabled), 5000)
        Assert.Equal("Success: new address is " & newAddress, host.OnUi(Function() dialog.lblNotify1.Text))
    End Sub

    <Fact>
    Public Sub HardwareAddressIsFoundAndChanged()
        ' With meter 12 silenced, only meter 11 can answer the search.
        SimControl("12 absent 1")
        Try
            Dim dialog = OpenAddressDialog()
            Try
                host.OnUi(Sub() dialog.btnStartSearch.PerformClick())
                ProgramHost.WaitFor(Function() host.OnUi(Function() Not dialog.SearchAddress_Active), 20000)
                Assert.Equal("Success: SMVI H/W Address is FOUND!", host.OnUi(Function() dialog.lblNotify.Text))
                Assert.Equal("11", host.OnUi(Function() dialog.lblAsqAddress.Text))

                Dim mark As Integer = LogMark()
                ChangeAddress(dialog, "21")
                ' The change goes out as a broadcast mw,43 with the new address, and the meter
                ' then answers from address 21.
                Assert.Contains("<- !00,mw,43,21", SimLogLines(mark))
                Assert.Contains("-> !21,CM:1", SimLogLines(mark))
                ' Setting the address back to 11 keeps the meter where the other tests expect it.
                ChangeAddress(dialog, "11")

                ' The user clicks Change Address and Cancel at once: the program stays on address 11.
                host.OnUi(Sub()
                              dialog.txtNewAddress.Text = "21"
                              dialog.btnChangeAddress.PerformClick()
                              dialog.btnCancel.PerformClick()
                          End Sub)
                ' The 1.5 s pause gives a change that was already started time to finish before
                ' the current address is read.
                Thread.Sleep(1500)
                Dim afterCancel As String = host.OnUi(Function() form.strCurrentAddress)
                ' The canceled dialog has to stop being modal before the address dialog can be
                ' opened again.
                ProgramHost.WaitFor(Function() host.OnUi(Function() Not dialog.Modal))
                dialog = OpenAddressDialog()
                ' If the canceled change did reach the meter, this puts it back on 11.
                ChangeAddress(dialog, "11")
                Assert.Equal("11", afterCancel)
            Finally
                ' Whichever dialog is current at this point, the first one or the reopened one, is
                ' closed.
                CloseAddressDialog(dialog)
            End Try
            Assert.Equal("11", host.OnUi(Function() form.strCurrentAddress))
        Finally
            SimControl("12 absent 0")
        End Try
    End Sub

    <Fact>
    Public Sub SearchOverAnEmptyBusReportsNotFound()
        ' "*" silences every simulated meter, so the search can find nothing.
        SimControl("* absent 1")
        Try
            Dim dialog = OpenAddressDialog()
            Try
                host.OnUi(Sub() dialog.btnStartSearch.PerformClick())
                ' The search runs 01..FF at 500 ms each; skip to the last few addresses.
                host.OnUi(Sub() dialog.intAddress = 250)
                ' From 250 to FF (255), six addresses at 500 ms each take about 3 s, well inside
                ' the 15 s wait.
                ProgramHost.WaitFor(Function() host.OnUi(Function() Not dialog.SearchAddress_Active), 15000)
                Assert.Equal("Failure: SMVI H/W Address is NOT FOUND!", host.OnUi(Function() dialog.lblNotify.Text))
            Finally
                CloseAddressDialog(dialog)
            End Try
        Finally
            ' Brings every simulated meter back for the tests that follow.
            SimControl("* absent 0")
        End Try
    End Sub
End Class
