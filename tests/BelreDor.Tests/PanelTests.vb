''' <summary>
''' Device Settings, first half of the tree: each panel shows what it read from meter 11 when it
''' opened, and its execute button (or its list) writes a change that the meter then answers.
''' </summary>
<Collection("Program")>
Public Class PanelTests
    ''' <summary>
    ''' The shared ProgramHost that xUnit passes to every test in the "Program" collection. Each
    ''' test reaches the program's controls through its OnUi and Post calls.
    ''' </summary>
    Private ReadOnly host As ProgramHost

    Public Sub New(host As ProgramHost)
        Me.host = host
    End Sub

    <Fact>
    Public Sub GeneralInfoShowsTheMetersSerialAndModelAndResetReadsAgain()
        ' Blanks the label on a panel instance left over from an earlier test. The check below can
        ' then pass only if opening the panel fills it from the meter again.
        host.OnUi(Sub() If BelreDor.CopyFilePanel.panelInstance IsNot Nothing Then BelreDor.CopyFilePanel.panelInstance.lblSerialNumber.Text = "")
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        ' OpenPanel hands back the settings dialog through this variable, so the Finally block can
        ' close it even when an assertion fails first.
        Dim panel = OpenPanel(Of BelreDor.CopyFilePanel)(host, "General Info", dialog)
        Try
            Assert.Equal("ZFM100-001247", host.OnUi(Function() panel.lblSerialNumber.Text))
            Assert.Equal("ZFM-100-N2-SLPM", host.OnUi(Function() panel.lblModelNumber.Text))
            ' Marks the current end of the simulator log. SentSince and SimLogSince then see only
            ' the traffic after this point, not frames from earlier tests.
            Dim mark = SimLogMark()
            ' With the label blanked, the serial number that comes back after Reset Values must
            ' come from a new read.
            host.OnUi(Sub() panel.lblSerialNumber.Text = "")
            Click(host, panel.ResetValuesButton)
            ' Reset Values is expected to send the mr,1 query before the label is refilled.
            Assert.Contains("mr,1", SentSince(mark))
            Assert.Equal("ZFM100-001247", host.OnUi(Function() panel.lblSerialNumber.Text))
        Finally
            ' Closing in Finally keeps the dialog from staying open over the shared main window
            ' for the next test.
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub DeviceSettingsDrawsTheSerialNumberAndItsCancelGivesBackAWorkingMainWindow()
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.CopyFilePanel)(host, "General Info", dialog)
        ' The label as the screen shows it: inside its border, the text is drawn in dark pixels on white.
        Dim darkPixels As Integer = host.OnUi(Function()
                                                 ' DrawToBitmap renders the label as it would appear
                                                 ' on screen. The text can then be checked as pixels
                                                 ' rather than as a Text property.
                                                 Dim label As Label = panel.lblSerialNumber
                                                 Dim image As New Drawing.Bitmap(label.Width, label.Height)
                                                 label.DrawToBitmap(image, New Drawing.Rectangle(0, 0, label.Width, label.Height))
                                                 Dim dark As Integer = 0
                                                 ' The loops start at 2 and stop at Width - 3 and
                                                 ' Height - 3. This leaves out a two-pixel margin, so
                                                 ' the label's border is not counted as text.
                                                 For x As Integer = 2 To image.Width - 3
                                                     For y As Integer = 2 To image.Height - 3
                                                         ' GetBrightness gives 0 for black and 1 for white.
                                                         ' Anything under 0.4 counts as a dark text pixel.
                                                         If image.GetPixel(x, y).GetBrightness() < 0.4 Then dark += 1
                                                     Next
                                                 Next
                                                 Return dark
                                             End Function)
        ' More than 20 dark pixels inside the border is taken to mean the serial number was
        ' actually drawn.
        Assert.True(darkPixels > 20, "the serial number is not drawn")
        CloseSettings(host, dialog)
        ' After the dialog closes, the main window must be enabled again, or the rest of the
        ' program would be unusable.
        Assert.True(host.OnUi(Function() host.Form.Enabled))
        ' The menu opens the dialog again.
        CloseSettings(host, OpenSettings(host))
    End Sub

    <Fact>
    Public Sub MeasuringUnitsShowsAndChangesTheVolumeUnit()
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.FindDirectoriesPanel)(host, "Measuring Units", dialog)
        Try
            Assert.Equal("L/min", host.OnUi(Function() CStr(panel.cmbVolumUnits.SelectedItem)))
            Dim mark = SimLogMark()
            ' No execute button is pressed. Changing the list's selection alone is expected to
            ' send the write.
            host.OnUi(Sub() panel.cmbVolumUnits.SelectedItem = "mL/min")
            WaitIdle(host)
            ' Lines starting "-> " are the simulator's replies, so this checks that the meter
            ' answered with the new unit.
            Assert.Contains("-> !11,VU:mL/min", SimLogSince(mark))
            ' Reading again shows the meter's new unit; then the old one is put back.
            host.OnUi(Sub() panel.cmbVolumUnits.SelectedIndex = -1)
            Click(host, panel.ResetValuesButton)
            Assert.Equal("mL/min", host.OnUi(Function() CStr(panel.cmbVolumUnits.SelectedItem)))
            ' L/min is put back because the simulated meter keeps its state for the tests that
            ' follow.
            host.OnUi(Sub() panel.cmbVolumUnits.SelectedItem = "L/min")
            WaitIdle(host)
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub SelectGasShowsAndSelectsTheMetersGas()
        ' Same clean start as above: a stale gas name from an earlier test cannot satisfy the
        ' first assertion.
        host.OnUi(Sub() If BelreDor.GasTablePanel.panelInstance IsNot Nothing Then BelreDor.GasTablePanel.panelInstance.lbGasTableName.Text = "")
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.GasTablePanel)(host, "Select Gas", dialog)
        Try
            Assert.Equal("Nitrogen", host.OnUi(Function() panel.lbGasTableName.Text))
            Dim mark = SimLogMark()
            ' Gas index 5 goes out in a G:5 write. The reply checked below has a trailing comma
            ' after the index.
            host.OnUi(Sub() panel.txtNewGasIndex.Text = "5")
            Click(host, panel.ExececuteMethodButton)
            Assert.Contains("-> !11,G:5,", SimLogSince(mark))
            ' The panel reads the gas back a second later.
            ProgramHost.WaitFor(Function() host.OnUi(Function() panel.lbGasStdDensity.Text) = "5")
            host.OnUi(Sub() panel.txtNewGasIndex.Text = "3")
            Click(host, panel.ExececuteMethodButton)
            ' The read-back for the second Execute must be over before the label is checked.
            ' Waiting until Timer1 is disabled and the line is idle stops the check from seeing
            ' the earlier 5.
            ProgramHost.WaitFor(Function() Not host.OnUi(Function() panel.Timer1.Enabled))
            WaitIdle(host)
            Assert.Equal("3", host.OnUi(Function() panel.lbGasStdDensity.Text))
            ' An index out of range, executed without Enter, is refused.
            mark = SimLogMark()
            host.OnUi(Sub() panel.txtNewGasIndex.Text = "150")
            ' Post queues the click instead of running it through OnUi. The click opens a modal
            ' message box, and this leaves the test thread free to answer it.
            host.Post(Sub() panel.ExececuteMethodButton.PerformClick())
            ' AnswerMessageBox presses OK and returns the box's text, which must name the range
            ' error.
            Assert.Contains("out of range", AnswerMessageBox(host, "OK"))
            WaitIdle(host)
            ' After the refusal, no lower-case g,150 frame may reach the meter.
            Assert.DoesNotContain("!11,g,150", SimLogSince(mark))
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub FlowAlarmShowsAndWritesTheMetersFlowAlarm()
        host.OnUi(Sub() If BelreDor.FlowAlarmPanel.panelInstance IsNot Nothing Then BelreDor.FlowAlarmPanel.panelInstance.txtAlarmLFL.Text = "")
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.FlowAlarmPanel)(host, "Flow Alarm", dialog)
        Try
            ' Val reads the leading number and is not affected by culture. So "10" and "10.0" both
            ' compare equal to 10.
            Assert.Equal(10.0, Val(host.OnUi(Function() panel.txtAlarmLFL.Text)))
            ' NumericUpDown.Value is a Decimal, so the expected value is written 5D to make
            ' Assert.Equal compare like types.
            Assert.Equal(5D, host.OnUi(Function() panel.NumericUpDown1.Value))
            Dim mark = SimLogMark()
            host.OnUi(Sub() panel.NumericUpDown1.Value = 7)
            Click(host, panel.ExececuteMethodButton)
            Assert.Contains("-> !11,FAA:7", SimLogSince(mark))
            ' The original 5 is written back so later tests find the meter as they expect it.
            host.OnUi(Sub() panel.NumericUpDown1.Value = 5)
            Click(host, panel.ExececuteMethodButton)
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub TemperatureAlarmShowsAndWritesTheMetersTemperatureAlarm()
        host.OnUi(Sub() If BelreDor.TempAlarmPanel.panelInstance IsNot Nothing Then BelreDor.TempAlarmPanel.panelInstance.txtAlarmHTL.Text = "")
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.TempAlarmPanel)(host, "Temperature Alarm", dialog)
        Try
            ' Val again lets the check ignore how many decimals the panel shows for the read
            ' value.
            Assert.Equal(313.15, Val(host.OnUi(Function() panel.txtAlarmHTL.Text)))
            Dim mark = SimLogMark()
            host.OnUi(Sub() panel.NumericUpDown1.Value = 7)
            Click(host, panel.ExececuteMethodButton)
            Assert.Contains("-> !11,TAA:7", SimLogSince(mark))
            host.OnUi(Sub() panel.NumericUpDown1.Value = 5)
            Click(host, panel.ExececuteMethodButton)
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub PressureAlarmShowsAndWritesTheMetersPressureAlarm()
        host.OnUi(Sub() If BelreDor.GD_Panel.panelInstance IsNot Nothing Then BelreDor.GD_Panel.panelInstance.txtAlarmHPL.Text = "")
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.GD_Panel)(host, "Pressure Alarm", dialog)
        Try
            Assert.Equal(50.0, Val(host.OnUi(Function() panel.txtAlarmHPL.Text)))
            Dim mark = SimLogMark()
            host.OnUi(Sub() panel.NumericUpDown1.Value = 7)
            Click(host, panel.ExececuteMethodButton)
            Assert.Contains("-> !11,PAA:7", SimLogSince(mark))
            host.OnUi(Sub() panel.NumericUpDown1.Value = 5)
            Click(host, panel.ExececuteMethodButton)
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub Totalizer1ShowsAndWritesTheMetersTotalizer1()
        host.OnUi(Sub() If BelreDor.Total1Panel.panelInstance IsNot Nothing Then BelreDor.Total1Panel.panelInstance.txtAlarmLFL.Text = "")
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.Total1Panel)(host, "Totalizer #1", dialog)
        Try
            Assert.Equal("1000", host.OnUi(Function() panel.txtAlarmLFL.Text))
            Dim mark = SimLogMark()
            ' The value in txtPODelay is what goes out as T1P. The meter's reply echoes it.
            host.OnUi(Sub() panel.txtPODelay.Text = "12")
            Click(host, panel.ExececuteMethodButton)
            Assert.Contains("-> !11,T1P:12", SimLogSince(mark))
            host.OnUi(Sub() panel.txtPODelay.Text = "0")
            Click(host, panel.ExececuteMethodButton)
            ' A German user enters start flow 12.5: the meter must get 12.5, not "12,5" split in two.
            mark = SimLogMark()
            ' The start flow is typed with a dot, as the meter expects it.
            host.OnUi(Sub() panel.txtAlarmHFL.Text = "12.5")
            host.OnUi(Sub()
                          ' The culture is changed on the UI thread inside the same OnUi call as
                          ' the click. The Execute handler therefore formats its numbers under
                          ' de-DE, where the decimal separator is a comma.
                          Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                          panel.ExececuteMethodButton.PerformClick()
                      End Sub)
            WaitIdle(host)
            ' "<- " marks a frame the program sent. The frame must carry 12.5 with a dot, followed
            ' by the next field's comma.
            Assert.Contains("<- !11,t,1,c,12.5,", SimLogSince(mark))
        Finally
            ' The panel is reloaded from the meter, then the start flow 5.0 and the 1000 are
            ' executed back. The meter ends as the other tests expect.
            Click(host, panel.ResetValuesButton)
            host.OnUi(Sub()
                          panel.txtAlarmHFL.Text = "5.0"
                          panel.txtAlarmLFL.Text = "1000"
                      End Sub)
            Click(host, panel.ExececuteMethodButton)
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub Totalizer2ShowsAndWritesTheMetersTotalizer2()
        host.OnUi(Sub() If BelreDor.Total2Panel.panelInstance IsNot Nothing Then BelreDor.Total2Panel.panelInstance.txtAlarmLFL.Text = "")
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.Total2Panel)(host, "Totalizer #2", dialog)
        Try
            Assert.Equal("5000", host.OnUi(Function() panel.txtAlarmLFL.Text))
            ' The radio button selection is also filled from the meter's read.
            Assert.True(host.OnUi(Function() panel.RadioButton2.Checked))
            Dim mark = SimLogMark()
            host.OnUi(Sub() panel.txtPODelay.Text = "12")
            Click(host, panel.ExececuteMethodButton)
            Assert.Contains("-> !11,T2P:12", SimLogSince(mark))
            host.OnUi(Sub() panel.txtPODelay.Text = "0")
            Click(host, panel.ExececuteMethodButton)
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub PulseOutputShowsAndWritesTheMetersPulseOutput()
        host.OnUi(Sub() If BelreDor.PulseOutput.panelInstance IsNot Nothing Then BelreDor.PulseOutput.panelInstance.txtAlarmLFL.Text = "")
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.PulseOutput)(host, "Pulse Output", dialog)
        Try
            Assert.Equal("100", host.OnUi(Function() panel.txtAlarmLFL.Text))
            Assert.Equal("1.0", host.OnUi(Function() panel.txtAlarmHFL.Text))
            Dim mark = SimLogMark()
            ' The value written from txtAlarmLFL comes back in the PT reply.
            host.OnUi(Sub() panel.txtAlarmLFL.Text = "150")
            Click(host, panel.ExececuteMethodButton)
            Assert.Contains("-> !11,PT:150", SimLogSince(mark))
            host.OnUi(Sub() panel.txtAlarmLFL.Text = "100")
            Click(host, panel.ExececuteMethodButton)
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub
End Class
