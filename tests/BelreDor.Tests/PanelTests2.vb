''' <summary>
''' Device Settings, second half of the tree: outputs, display, status LED, event registers with
''' their live polling, signal conditioner, STP/NTP conditions and the ModBus interface.
''' </summary>
<Collection("Program")>
Public Class PanelTests2
    ''' <summary>
    ''' The ProgramHost shared by all tests in the "Program" collection.
    ''' </summary>
    Private ReadOnly host As ProgramHost

    Public Sub New(host As ProgramHost)
        Me.host = host
    End Sub

    ''' <summary>A pick in a list as the user makes it (SelectionChangeCommitted follows the pick).</summary>
    Private Sub Pick(list As ComboBox, index As Integer)
        host.OnUi(Sub()
                      ' Setting SelectedIndex in code raises SelectedIndexChanged but not
                      ' SelectionChangeCommitted, which WinForms raises only for a user's pick.
                      list.SelectedIndex = index
                      ' The protected OnSelectionChangeCommitted is called by reflection, so
                      ' handlers that write only on a committed pick run as they would for a user.
                      list.GetType().GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, New Object() {EventArgs.Empty})
                  End Sub)
        ' Lets the write that the pick queued reach the simulator before the caller reads the log.
        WaitIdle(host)
    End Sub

    <Fact>
    Public Sub RelayAssignmentShowsAndWritesTheMetersRelayAndAnalogOutput()
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.OptOutPanel)(host, "Analog Output & Relay Assignment", dialog)
        Try
            Assert.Equal(0, host.OnUi(Function() panel.cmbOptOut1.SelectedIndex))
            Dim mark = SimLogMark()
            ' Index 8 of the relay list is expected to produce the R:TH reply. After a re-read it
            ' shows as "High Temperature Alarm".
            Pick(panel.cmbOptOut1, 8)
            ' Index 1 of the analog output list is expected to give AOM:1, shown after a re-read
            ' as "0-10 Vdc".
            Pick(panel.cmbOptOut2, 1)
            Assert.Contains("-> !11,R:TH", SimLogSince(mark))
            Assert.Contains("-> !11,AOM:1", SimLogSince(mark))
            ' Reset Values reads the meter's relay mode, analog output mode and status again.
            host.OnUi(Sub()
                          ' Plain SelectedIndex assignments, without the commit, put the lists
                          ' back to 0 without writing. Together with the blanked status,
                          ' everything after Reset Values must then come from the meter.
                          panel.cmbOptOut1.SelectedIndex = 0
                          panel.cmbOptOut2.SelectedIndex = 0
                          panel.lblAOutStatus.Text = ""
                      End Sub)
            mark = SimLogMark()
            Click(host, panel.ResetValuesButton)
            Assert.Equal("High Temperature Alarm", host.OnUi(Function() CStr(panel.cmbOptOut1.SelectedItem)))
            Assert.Equal("0-10 Vdc", host.OnUi(Function() CStr(panel.cmbOptOut2.SelectedItem)))
            Dim status As String = host.OnUi(Function() panel.lblAOutStatus.Text)
            ' The analog output status is a single N or Y.
            Assert.Matches("^[NY]$", status)
            ' The status must match the meter's own AOS reply from this read, not a value kept
            ' from before.
            Assert.Contains("-> !11,AOS:" & status, SimLogSince(mark))
            ' Pick with its commit writes index 0 back to the meter for both outputs.
            Pick(panel.cmbOptOut1, 0)
            Pick(panel.cmbOptOut2, 0)
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub OledSettingsShowAndWriteTheMetersDisplay()
        ' Blanks a stale instance's dead band, so the 0.5 below must be read on opening.
        host.OnUi(Sub() If BelreDor.LCD_Panel.panelInstance IsNot Nothing Then BelreDor.LCD_Panel.panelInstance.txtDeadBand.Text = "")
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.LCD_Panel)(host, "OLED & PI Settings", dialog)
        Try
            Assert.Equal("0.5", host.OnUi(Function() panel.txtDeadBand.Text))
            Assert.Equal(64D, host.OnUi(Function() panel.NumLCD_BL.Value))
            Assert.Equal(0, host.OnUi(Function() panel.ComboBox1.SelectedIndex))
            Dim mark = SimLogMark()
            host.OnUi(Sub()
                          ' Both the backlight and the list are changed before a single Execute.
                          ' The log below shows that one click writes both settings.
                          panel.NumLCD_BL.Value = 80
                          panel.ComboBox1.SelectedIndex = 1
                      End Sub)
            Click(host, panel.ExececuteMethodButton)
            Dim log = SimLogSince(mark)
            Assert.Contains("-> !11,LB:80", log)
            Assert.Contains("-> !11,LM:R", log)
            host.OnUi(Sub()
                          panel.NumLCD_BL.Value = 64
                          panel.ComboBox1.SelectedIndex = 0
                      End Sub)
            Click(host, panel.ExececuteMethodButton)
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub OledScreenSaverShowsAndWritesTheMetersScreenSaver()
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.PresAlarmPanel)(host, "OLED Screen Saver", dialog)
        Try
            ' 300 s: five minutes.
            Assert.Equal(5D, host.OnUi(Function() panel.NumericUpDown1.Value))
            Assert.True(host.OnUi(Function() panel.RadioButton2.Checked))
            Dim mark = SimLogMark()
            ' Here NumLCD_BL goes out as LC, not as the LB used on the OLED & PI panel.
            host.OnUi(Sub() panel.NumLCD_BL.Value = 70)
            Click(host, panel.ExececuteMethodButton)
            Assert.Contains("-> !11,LC:70", SimLogSince(mark))
            host.OnUi(Sub() panel.NumLCD_BL.Value = 64)
            Click(host, panel.ExececuteMethodButton)
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub StatusLedPanelShowsTheTimersAndWritesTheLedAssignment()
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.FUC_Panel)(host, "Status LED & Maintenance Timer", dialog)
        Try
            ' Only the start of the maintenance timer is checked, so any text after the number
            ' does not matter.
            Assert.StartsWith("123", host.OnUi(Function() panel.lblMaintTimer.Text))
            ' The power-up timer changes over time, so only its being numeric is checked.
            Assert.True(IsNumeric(host.OnUi(Function() panel.lblPowerUpTimer.Text)))
            Dim mark = SimLogMark()
            ' With RadioButton3 chosen, Execute is expected to send the LED assignment frame s,2.
            host.OnUi(Sub() panel.RadioButton3.Checked = True)
            Click(host, panel.ExececuteMethodButton)
            Assert.Contains("s,2", SentSince(mark))
        Finally
            ' The radio button is unchecked in Finally, whatever the outcome.
            host.OnUi(Sub() panel.RadioButton3.Checked = False)
            ' The meter takes s,<n> as its setpoint too; let the line's flow pass again.
            SimControl("11 setpoint -")
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub AlarmEventsPanelPollsAndWritesTheMask()
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.AER_Panel)(host, "Alarm Events Register", dialog)
        Try
            ' Mask 01FF: bits 0 to 8.
            Assert.True(host.OnUi(Function() panel.chkMask(8).Checked))
            Assert.False(host.OnUi(Function() panel.chkMask(9).Checked))
            Dim mark = SimLogMark()
            ' CheckBox1 starts the live polling of the register. The 1.5 s sleep gives it time for
            ' more than one read.
            host.OnUi(Sub() panel.CheckBox1.Checked = True)
            Thread.Sleep(1500)
            host.OnUi(Sub() panel.CheckBox1.Checked = False)
            WaitIdle(host)
            ' At least two "ae" frames show the panel polls repeatedly rather than reading once.
            Assert.True(SentSince(mark).Count(Function(f) f = "ae") >= 2)
            mark = SimLogMark()
            ' The mask 01FF with bit 0 cleared is 01FE (0x1FF - 0x001). That is the value the
            ' meter must answer with.
            host.OnUi(Sub() panel.chkMask(0).Checked = False)
            Click(host, panel.Button1)
            Assert.Contains("-> !11,AEM:01FE", SimLogSince(mark))
            ' Bit 0 is set again and saved, putting the mask back to 01FF.
            host.OnUi(Sub() panel.chkMask(0).Checked = True)
            Click(host, panel.Button1)
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub DiagnosticEventsPanelPollsAndWritesTheMask()
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.SEM_Panel)(host, "Diagnostic Events Register", dialog)
        Try
            ' Mask 07FF: bits 0 to 10.
            Assert.True(host.OnUi(Function() panel.chkMask(10).Checked))
            Assert.False(host.OnUi(Function() panel.chkMask(11).Checked))
            Dim mark = SimLogMark()
            ' Same live-poll check as for the alarm register, counting "de" frames.
            host.OnUi(Sub() panel.CheckBox1.Checked = True)
            Thread.Sleep(1500)
            host.OnUi(Sub() panel.CheckBox1.Checked = False)
            WaitIdle(host)
            Assert.True(SentSince(mark).Count(Function(f) f = "de") >= 2)
            mark = SimLogMark()
            ' The mask 07FF less bit 0 gives 07FE. cmdSet is this panel's save button.
            host.OnUi(Sub() panel.chkMask(0).Checked = False)
            Click(host, panel.cmdSet)
            Assert.Contains("-> !11,DEM:07FE", SimLogSince(mark))
            host.OnUi(Sub() panel.chkMask(0).Checked = True)
            Click(host, panel.cmdSet)
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub SignalConditionerShowsAndWritesTheDamping()
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.PWM_DSP_Panel)(host, "Signal Conditioner", dialog)
        Try
            Assert.Equal(10D, host.OnUi(Function() panel.NumericUpDown1.Value))
            Assert.Equal("0.25", host.OnUi(Function() panel.txtA0.Text))
            Dim mark = SimLogMark()
            ' The value 12 from the NumericUpDown is written as SCR:12. The test then puts back
            ' the 10 it read.
            host.OnUi(Sub() panel.NumericUpDown1.Value = 12)
            Click(host, panel.ExececuteMethodButton)
            Assert.Contains("-> !11,SCR:12", SimLogSince(mark))
            host.OnUi(Sub() panel.NumericUpDown1.Value = 10)
            Click(host, panel.ExececuteMethodButton)
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub StpAndNtpConditionsShowAndWriteAfterTheWarning()
        host.OnUi(Sub() If BelreDor.NG_Panel.panelInstance IsNot Nothing Then BelreDor.NG_Panel.panelInstance.txtSTD_Temp.Text = "")
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.NG_Panel)(host, "STP and NTP Conditions", dialog)
        Try
            Assert.Equal("21.11", host.OnUi(Function() panel.txtSTD_Temp.Text))
            Assert.Equal("14.696", host.OnUi(Function() panel.txtNormPressure.Text))
            ' The condition inputs start disabled and are enabled only after the warning is
            ' accepted.
            Assert.False(host.OnUi(Function() panel.GroupBox4.Enabled))
            ' Post, because Button1 opens a modal warning that AnswerMessageBox must press OK on.
            host.Post(Sub() panel.Button1.PerformClick())
            AnswerMessageBox(host, "OK")
            ProgramHost.WaitFor(Function() host.OnUi(Function() panel.GroupBox4.Enabled))
            Dim mark = SimLogMark()
            host.OnUi(Sub() panel.txtNormTemp.Text = "20")
            Click(host, panel.ExececuteMethodButton)
            ' Only the normal temperature was changed. The write still carries the pressure read
            ' on opening, 14.696, as its second field.
            Assert.Contains("-> !11,CN:20,14.696", SimLogSince(mark))
            ' The earlier normal temperature is written back as "0.0".
            host.OnUi(Sub() panel.txtNormTemp.Text = "0.0")
            Click(host, panel.ExececuteMethodButton)
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub ModBusInterfaceShowsAndWritesTheSlaveAddress()
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.Oil_Panel)(host, "ModBus Interface", dialog)
        Try
            ' Meter 11 (hex) answers slave address 17.
            Assert.Equal(17D, host.OnUi(Function() panel.NumericUpDown1.Value))
            Dim mark = SimLogMark()
            ' The slave address goes out in decimal as MBA:18, then 17 is written back.
            host.OnUi(Sub() panel.NumericUpDown1.Value = 18)
            Click(host, panel.ExececuteMethodButton)
            Assert.Contains("-> !11,MBA:18", SimLogSince(mark))
            host.OnUi(Sub() panel.NumericUpDown1.Value = 17)
            Click(host, panel.ExececuteMethodButton)
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub
End Class
