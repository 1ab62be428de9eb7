''' <summary>
''' Shows a device settings dialog whose tree, built on load, picks which panel fills the right side
''' of a split container. InitializeTreeView fixes the node order that Load relies on to expand
''' branches by index. TreeView1_AfterSelect maps each node's text to a panel taken from that panel
''' class's GetInstance. Before each switch, the signal conditioner and STP/NTP panels are disabled
''' or stopped if they already exist. Leaving or cancelling the dialog stops the two event register
''' panels' timers.
''' </summary>
Public Class MeterSettingsDialog
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click


        ' Stops the two event register panels' timers and unchecks their boxes before the dialog
        ' closes.
        SEM_Panel.GetInstance().Timer1.Stop()
        SEM_Panel.GetInstance().CheckBox1.Checked = False

        AER_Panel.GetInstance().Timer1.Stop()
        AER_Panel.GetInstance().CheckBox1.Checked = False

        Me.Close()
        ' The tree is emptied because InitializeTreeView appends to it on every Load; left in
        ' place, Nodes(0) would still be the old root and the new branches would be added under it
        ' as duplicates.
        Me.TreeView1.Nodes.Clear()
    End Sub

    Private Sub MeterSettingsDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load

        If MainForm.RS232 Then
            ' Device number is shown 1-based, e.g. CurDevInd 0 shows as 1; RS-232 has no address,
            ' so only RS-485 shows strCurrentAddress.
            Me.Text = "DPM Settings: Device Number: " & (MainForm.CurDevInd + 1) & "    RS-232 Address: N/A"
        Else
            Me.Text = "DPM Settings: Device Number: " & (MainForm.CurDevInd + 1) & "    RS-485 Address: " & MainForm.strCurrentAddress
        End If
        InitializeTreeView()

        ' Indexes 3 and 4 are the Alarms Settings and Totalizers & Pulse Output branches, so these
        ' lines depend on the node order built in InitializeTreeView.
        Me.TreeView1.Nodes(0).Expand()
        Me.TreeView1.Nodes(0).Nodes(4).Expand()
        Me.TreeView1.Nodes(0).Nodes(3).Expand()


    End Sub

    Private Sub InitializeTreeView()

        ' BeginUpdate and EndUpdate hold off redrawing while the nodes are added one by one.
        TreeView1.BeginUpdate()
        'Add main node
        Me.TreeView1.Nodes.Add("Device Parameters")


        'Add first level nodes
        Me.TreeView1.Nodes(0).Nodes.Add("General Info")
        Me.TreeView1.Nodes(0).Nodes.Add("Measuring Units")
        Me.TreeView1.Nodes(0).Nodes.Add("Select Gas")
        Me.TreeView1.Nodes(0).Nodes.Add("Alarms Settings")
        ' Children are added by position: Nodes(3), Nodes(4) and Nodes(6) must be the branch just
        ' added, so inserting a branch earlier shifts these and the expansions in Load.
        Me.TreeView1.Nodes(0).Nodes(3).Nodes.Add("Flow Alarm")
        Me.TreeView1.Nodes(0).Nodes(3).Nodes.Add("Temperature Alarm")
        Me.TreeView1.Nodes(0).Nodes(3).Nodes.Add("Pressure Alarm")


        Me.TreeView1.Nodes(0).Nodes.Add("Totalizers & Pulse Output")
        Me.TreeView1.Nodes(0).Nodes(4).Nodes.Add("Totalizer #1")
        Me.TreeView1.Nodes(0).Nodes(4).Nodes.Add("Totalizer #2")
        Me.TreeView1.Nodes(0).Nodes(4).Nodes.Add("Pulse Output")


        Me.TreeView1.Nodes(0).Nodes.Add("Analog Output & Relay Assignment")


        Me.TreeView1.Nodes(0).Nodes.Add("Local Display & PI Screens")
        Me.TreeView1.Nodes(0).Nodes(6).Nodes.Add("OLED & PI Settings")
        Me.TreeView1.Nodes(0).Nodes(6).Nodes.Add("OLED Screen Saver")

        Me.TreeView1.Nodes(0).Nodes.Add("Status LED & Maintenance Timer")

        Me.TreeView1.Nodes(0).Nodes.Add("Alarm Events Register")
        Me.TreeView1.Nodes(0).Nodes.Add("Diagnostic Events Register")

        Me.TreeView1.Nodes(0).Nodes.Add("Signal Conditioner")
        Me.TreeView1.Nodes(0).Nodes.Add("STP and NTP Conditions")

        Me.TreeView1.Nodes(0).Nodes.Add("ModBus Interface")

        Me.TreeView1.Nodes(0).Nodes.Add("Advanced Calibration Access")
        TreeView1.EndUpdate()
        ' The two device commands are queued only after the tree is complete.
        ComPorts.SendComandToTxQueue("l")
        ComPorts.SendComandToTxQueue("di")

    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect

        ' Each flag is True when that panel has no instance, so the blocks below touch only panels
        ' that already exist.
        Dim flagPWM_DSPpanelOpen As Boolean = False
        Dim flagTempAlarmPanelOpen As Boolean = False
        Dim flagNG_PanelOpen As Boolean = False

        flagPWM_DSPpanelOpen = (PWM_DSP_Panel.panelInstance Is Nothing)
        flagTempAlarmPanelOpen = (TempAlarmPanel.panelInstance Is Nothing)
        flagNG_PanelOpen = (NG_Panel.panelInstance Is Nothing)

        If Not flagPWM_DSPpanelOpen Then
            PWM_DSP_Panel.GetInstance().GroupBox3.Enabled = False
        End If

        ' The STP/NTP panel's timer is stopped and its group disabled on any selection, including
        ' reselecting the same node.
        If Not flagNG_PanelOpen Then
            NG_Panel.GetInstance().Timer1.Stop()
            NG_Panel.GetInstance().GroupBox4.Enabled = False
        End If

        ' Matching is on node text, so a case label must equal the text added in
        ' InitializeTreeView; branch nodes such as Alarms Settings have no case and leave the
        ' right pane unchanged.
        Select Case e.Node.Text
            Case "General Info"
                ' Each case clears the pane before adding, so only one panel is shown at a time.
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(CopyFilePanel.GetInstance())

            Case "Measuring Units"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(FindDirectoriesPanel.GetInstance())

            Case "Select Gas"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(GasTablePanel.GetInstance())

            Case "Flow Alarm"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(FlowAlarmPanel.GetInstance())

            Case "Temperature Alarm"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(TempAlarmPanel.GetInstance())


            Case "Pressure Alarm"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(GD_Panel.GetInstance())

            Case "Totalizer #1"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(Total1Panel.GetInstance())

            Case "Totalizer #2"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(Total2Panel.GetInstance())

            Case "Pulse Output"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(PulseOutput.GetInstance())

            Case "Analog Output & Relay Assignment"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(OptOutPanel.GetInstance())

            Case "OLED & PI Settings"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(LCD_Panel.GetInstance())

            Case "OLED Screen Saver"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(PresAlarmPanel.GetInstance())

            Case "Status LED & Maintenance Timer"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(FUC_Panel.GetInstance())

            Case "Alarm Events Register"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(AER_Panel.GetInstance())

            Case "Diagnostic Events Register"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(SEM_Panel.GetInstance())

            Case "Signal Conditioner"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(PWM_DSP_Panel.GetInstance())

            Case "STP and NTP Conditions"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(NG_Panel.GetInstance())

            Case "ModBus Interface"
                ' ModBusStatus 0 is the only value that shows Oil_Panel; any other value, e.g. 1,
                ' leaves the previous panel in place.
                Dim oilVersion As Boolean = (CInt(ComPorts.allGiDevices(MainForm.CurDevInd).ModBusStatus) = 0)

                If oilVersion Then
                    Me.SplitContainer1.Panel2.Controls.Clear()
                    Me.SplitContainer1.Panel2.Controls.Add(Oil_Panel.GetInstance())
                End If

            Case "Advanced Calibration Access"
                Me.SplitContainer1.Panel2.Controls.Clear()
                Me.SplitContainer1.Panel2.Controls.Add(DT_Panel.GetInstance())

        End Select

    End Sub

    ''' <summary>
    ''' Does the same timer shutdown as Cancel without closing the dialog or clearing the tree.
    ''' </summary>
    Private Sub MeterSettingsDialog_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave


        SEM_Panel.GetInstance().Timer1.Stop()
        SEM_Panel.GetInstance().CheckBox1.Checked = False

        AER_Panel.GetInstance().Timer1.Stop()
        AER_Panel.GetInstance().CheckBox1.Checked = False

    End Sub

End Class
