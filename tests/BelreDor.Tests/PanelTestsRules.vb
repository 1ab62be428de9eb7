''' <summary>
''' The rules the Device Settings panels rest on: an unchanged panel writes nothing, an entry out of
''' range is refused, and the advanced calibration items stay locked behind the key check.
''' </summary>
<Collection("Program")>
Public Class PanelTestsRules
    Private ReadOnly host As ProgramHost

    Public Sub New(host As ProgramHost)
        Me.host = host
    End Sub

    <Fact>
    Public Sub AnUnchangedPanelSendsNothing()
        Dim nodes() As String = {"Measuring Units", "Select Gas", "Flow Alarm", "Temperature Alarm", "Pressure Alarm", "Totalizer #1",
                                 "Totalizer #2", "Pulse Output", "OLED & PI Settings", "OLED Screen Saver",
                                 "Alarm Events Register", "Diagnostic Events Register", "Signal Conditioner", "STP and NTP Conditions", "ModBus Interface"}
        Dim dialog = OpenSettings(host)
        Try
            For Each node In nodes
                Dim opened = SimLogMark()
                SelectNode(host, dialog, node)
                ' A panel shown before does not read again on its node; Reset Values does.
                Dim reset = host.OnUi(Function() ShownPanel(host, dialog).Controls.Find("ResetValuesButton", True).OfType(Of Button)().First())
                Click(host, reset)
                Dim reads = SentSince(opened)
                Dim mark = SimLogMark()
                ' Execute, and the register panels' save buttons.
                For Each name In {"ExececuteMethodButton", "Button1", "cmdSet"}
                    Dim button = host.OnUi(Function() ShownPanel(host, dialog).Controls.Find(name, True).OfType(Of Button)().FirstOrDefault())
                    If button Is Nothing OrElse Not host.OnUi(Function() button.Visible) Then Continue For
                    If name = "Button1" AndAlso node <> "Alarm Events Register" Then Continue For
                    Click(host, button)
                Next
                ' Select Gas reads its gas back a second after Execute; that is a read, not a write.
                Thread.Sleep(1200)
                WaitIdle(host)
                Dim writes = SentSince(mark).Where(Function(f) Not reads.Contains(f)).ToArray()
                Assert.True(writes.Length = 0, node & " sent " & String.Join(" ", writes))
            Next
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub AFlowAlarmLimitOutOfRangeIsRefused()
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.FlowAlarmPanel)(host, "Flow Alarm", dialog)
        Try
            Dim mark = SimLogMark()
            host.OnUi(Sub() panel.txtAlarmHFL.Text = "150")
            host.Post(Sub() panel.ExececuteMethodButton.PerformClick())
            Assert.Contains("more than 110 %FS", host.CloseMessageBox())
            WaitIdle(host)
            Assert.DoesNotContain(SentSince(mark), Function(f) f.StartsWith("fa,c"))
            ' Reading again puts the meter's limit back in the box.
            Click(host, panel.ResetValuesButton)
            Assert.Equal(100.0, Val(host.OnUi(Function() panel.txtAlarmHFL.Text)))
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub

    <Fact>
    Public Sub AWrongKeyLeavesTheCalibrationItemsDisabled()
        Dim endDate As Date = host.OnUi(Function() BelreDor.My.Settings.AFendDateTime)
        Dim dialog As BelreDor.MeterSettingsDialog = Nothing
        Dim panel = OpenPanel(Of BelreDor.DT_Panel)(host, "Advanced Calibration Access", dialog)
        Try
            Assert.True(host.OnUi(Function() panel.GroupBox4.Enabled))
            host.OnUi(Sub()
                          panel.txtLK.Text = "WRONG-KEY"
                          panel.txtAC.Text = "WRONG-CODE"
                      End Sub)
            host.Post(Sub() panel.Button1.PerformClick())
            Assert.Contains("Wrong License Key", host.CloseMessageBox())
            Assert.Equal(endDate, host.OnUi(Function() BelreDor.My.Settings.AFendDateTime))
            Assert.False(host.OnUi(Function() host.Form.GasFlowSpanToolStripMenuItem.Enabled))
            Assert.False(host.OnUi(Function() host.Form.TemperatureSensorToolStripMenuItem.Enabled))
            Assert.False(host.OnUi(Function() host.Form.LinearizationTableToolStripMenuItem.Enabled))
        Finally
            CloseSettings(host, dialog)
        End Try
    End Sub
End Class
