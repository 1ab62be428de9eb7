' Rebuilds the all-devices grid in TableLayoutPanel1 and handles Enter in the set point text
' boxes. InitializeTableLayout discards the old cells, then fills one 24-pixel row per entry of
' AllPIDevIndexes (TotalPIDev rows) across thirteen columns, reading values from allPiDevices and
' units and modes from allGiDevices at the device index stored for that row. The totalizer and
' alarm cells are panels that pair a reading label with a D/E button, and each button gets a
' TabIndex of 51 to 55 plus four times its row. SetPText_KeyPress turns the focused control's
' TabIndex back into a row with the inverse formula, then stores that device's index, address and
' value and raises AllPISPRequest. SetPText_KeyPressCurrent instead writes the set point of the
' device at CurDevInd and queues an "s," command, and FindFocussedControl supplies the focused
' control for the first handler.
Imports System.IO.Ports
Imports System.Security.Permissions

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Friend Sub InitializeTableLayout()
        Dim PIDInd As Integer
        Dim totalUnits As String = ""

        GroupBox1.Visible = True
        ' Paired with ResumeLayout at the end, so the panel does not re-run its layout for each of
        ' the many cells added below.
        TableLayoutPanel1.SuspendLayout()
        With TableLayoutPanel1
            .Size = New Size(910, 25)
            ' Columns are absolute widths totalling 850 px, so the 910 px width leaves room for
            ' the double outset cell borders; the height may grow up to 325 px.
            .MaximumSize = New Size(920, 325)
        End With

        Label10.Visible = True
        Label10.Location = New Point(790, 13)
        Label11.Visible = True
        Label11.Location = New Point(845, 13)
        ' Clear only detaches children, so the old cells are first copied into an array and
        ' disposed afterward; with no children the upper bound is -1, which gives an empty array
        ' and an empty loop.
        Dim oldControls(TableLayoutPanel1.Controls.Count - 1) As Control
        TableLayoutPanel1.Controls.CopyTo(oldControls, 0)
        TableLayoutPanel1.Controls.Clear()
        For Each oldCtl As Control In oldControls
            oldCtl.Dispose()
        Next
        ' Thirteen columns, matching the thirteen ColumnStyles added below and the column indexes
        ' 0 to 12 used when cells are placed.
        TableLayoutPanel1.ColumnCount = 13
        ' One row per device in the list; AllPIDevIndexes and every per-row control array must
        ' hold at least TotalPIDev entries, since each loop indexes them from 0 to RowCount - 1.
        TableLayoutPanel1.RowCount = TotalPIDev
        TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.OutsetDouble

        ' Cleared first because this method can run again, and otherwise the styles from the
        ' earlier build would stay ahead of the new ones.
        TableLayoutPanel1.ColumnStyles.Clear()
        ' create the table format
        Dim columnStyle_idev = New ColumnStyle()
        With columnStyle_idev
            .SizeType = SizeType.Absolute
            .Width = 20
        End With
        TableLayoutPanel1.ColumnStyles.Add(columnStyle_idev)

        Dim columnStyle_tag_name = New ColumnStyle()
        With columnStyle_tag_name
            .SizeType = SizeType.Absolute
            .Width = 60
        End With
        TableLayoutPanel1.ColumnStyles.Add(columnStyle_tag_name)

        Dim columnStyle_flow_rate = New ColumnStyle()
        With columnStyle_flow_rate
            .SizeType = SizeType.Absolute
            .Width = 90
        End With
        TableLayoutPanel1.ColumnStyles.Add(columnStyle_flow_rate)

        Dim columnStyle_Vol_flow = New ColumnStyle()
        With columnStyle_Vol_flow
            .SizeType = SizeType.Absolute
            .Width = 85
        End With
        TableLayoutPanel1.ColumnStyles.Add(columnStyle_Vol_flow)

        Dim columnStyle_Tot_1 = New ColumnStyle()
        With columnStyle_Tot_1
            .SizeType = SizeType.Absolute
            .Width = 120
        End With
        TableLayoutPanel1.ColumnStyles.Add(columnStyle_Tot_1)

        Dim columnStyle_Tot_2 = New ColumnStyle()
        With columnStyle_Tot_2
            .SizeType = SizeType.Absolute
            .Width = 120
        End With
        TableLayoutPanel1.ColumnStyles.Add(columnStyle_Tot_2)

        Dim columnStyle_gas_temp = New ColumnStyle()
        With columnStyle_gas_temp
            .SizeType = SizeType.Absolute
            .Width = 55
        End With
        TableLayoutPanel1.ColumnStyles.Add(columnStyle_gas_temp)

        Dim columnStyle_gas_press = New ColumnStyle()
        With columnStyle_gas_press
            .SizeType = SizeType.Absolute
            .Width = 80
        End With
        TableLayoutPanel1.ColumnStyles.Add(columnStyle_gas_press)

        Dim columnStyle_Falm = New ColumnStyle()
        With columnStyle_Falm
            .SizeType = SizeType.Absolute
            .Width = 40
        End With
        TableLayoutPanel1.ColumnStyles.Add(columnStyle_Falm)

        Dim columnStyle_Temp_alm = New ColumnStyle()
        With columnStyle_Temp_alm
            .SizeType = SizeType.Absolute
            .Width = 40
        End With
        TableLayoutPanel1.ColumnStyles.Add(columnStyle_Temp_alm)

        Dim columnStyle_Pres_alm = New ColumnStyle()
        With columnStyle_Pres_alm
            .SizeType = SizeType.Absolute
            .Width = 40
        End With
        TableLayoutPanel1.ColumnStyles.Add(columnStyle_Pres_alm)

        Dim columnStyle_Alarm_Events = New ColumnStyle()
        With columnStyle_Alarm_Events
            .SizeType = SizeType.Absolute
            .Width = 50
        End With
        TableLayoutPanel1.ColumnStyles.Add(columnStyle_Alarm_Events)

        Dim columnStyle_Diag_Events = New ColumnStyle()
        With columnStyle_Diag_Events
            .SizeType = SizeType.Absolute
            .Width = 50
        End With
        TableLayoutPanel1.ColumnStyles.Add(columnStyle_Diag_Events)

        ' Rows get the same treatment as columns: the old styles are cleared, then each row is
        ' fixed at 24 px.
        TableLayoutPanel1.RowStyles.Clear()
        For i As Integer = 0 To TableLayoutPanel1.RowCount - 1
            Dim rowStyle_ = New RowStyle()
            rowStyle_.SizeType = SizeType.Absolute
            rowStyle_.Height = 24
            TableLayoutPanel1.RowStyles.Add(rowStyle_)
        Next

        ' now fill the table cells with labels and the associated panel with 2 buttons each
        For i As Integer = 0 To TableLayoutPanel1.RowCount - 1
            ' Row i shows the device whose index is AllPIDevIndexes(i); a negative entry leaves
            ' the row's reading labels blank, and each of the later loops looks it up the same
            ' way.
            PIDInd = AllPIDevIndexes(i)
            DeviceNum(i) = New Label()
            DeviceNum(i).Size = New Size(18, 14)
            DeviceNum(i).TextAlign = ContentAlignment.BottomLeft
            Dim Margenes As Padding = DeviceNum(i).Margin
            ' Keeps the label's existing left, right and bottom margins and sets the top margin to
            ' 4, the same top offset used by the other text cells in the row.
            DeviceNum(i).Margin = New Padding(Margenes.Left, 4, Margenes.Right, Margenes.Bottom)
            ' Shows a 1-based device number, so device index 0 appears as 1; the integer is
            ' converted to text implicitly.
            If PIDInd >= 0 Then DeviceNum(i).Text = (PIDInd + 1)
            TableLayoutPanel1.Controls.Add(DeviceNum(i), 0, i)
        Next

        For i As Integer = 0 To TableLayoutPanel1.RowCount - 1
            PIDInd = AllPIDevIndexes(i)
            TagName(i) = New Label()
            TagName(i).Size = New Size(58, 14)
            TagName(i).TextAlign = ContentAlignment.BottomLeft
            TagName(i).Margin = New Padding(0, 4, 0, 0)
            If PIDInd >= 0 Then TagName(i).Text = myDeviceName(PIDInd)
            TableLayoutPanel1.Controls.Add(TagName(i), 1, i)
        Next

        For i As Integer = 0 To TableLayoutPanel1.RowCount - 1
            PIDInd = AllPIDevIndexes(i)
            FlowRate(i) = New Label()
            FlowRate(i).Size = New Size(89, 14)
            FlowRate(i).TextAlign = ContentAlignment.BottomLeft
            FlowRate(i).Margin = New Padding(0, 4, 0, 0)
            ' Readings come from allPiDevices and unit text from allGiDevices, both at the same
            ' index, so the two lists must stay aligned by device.
            If PIDInd >= 0 Then FlowRate(i).Text = allPiDevices(PIDInd).MassFlow & " " & allGiDevices(PIDInd).MassFlowUnits  ' formats with dynamic kg/h, etc.
            TableLayoutPanel1.Controls.Add(FlowRate(i), 2, i)
        Next

        For i As Integer = 0 To TableLayoutPanel1.RowCount - 1
            PIDInd = AllPIDevIndexes(i)
            VolFlowRate(i) = New Label()
            VolFlowRate(i).Size = New Size(84, 14)
            VolFlowRate(i).TextAlign = ContentAlignment.BottomLeft
            VolFlowRate(i).Margin = New Padding(0, 4, 0, 0)
            If PIDInd >= 0 Then VolFlowRate(i).Text = allPiDevices(PIDInd).VolFlow & " " & allGiDevices(PIDInd).VolFlowUnits      ' formats with dynamic Slpm, etc.
            TableLayoutPanel1.Controls.Add(VolFlowRate(i), 3, i)
        Next

        For i As Integer = 0 To TableLayoutPanel1.RowCount - 1
            PIDInd = AllPIDevIndexes(i)
            Totalizer(i) = New Label()
            Totalizer(i).Size = New Size(90, 14)
            Totalizer(i).TextAlign = ContentAlignment.BottomLeft
            Totalizer(i).Margin = New Padding(0, 4, 0, 0)
            Totalizer(i).Anchor = AnchorStyles.Left
            ' Inside the 117 x 20 panel the 90 px label sits at x = 0, y = 2, and the 20 px button
            ' at x = 97 fills 97 to 117, so the two never overlap.
            Totalizer(i).Location = New System.Drawing.Point(0, 2)
            If PIDInd >= 0 Then                                                             ' formats with dynamic kg, Sm3, etc.
                ' The same total units string is used for both totalizer columns of a device.
                totalUnits = GetTotalUnitsAllPI(PIDInd)
                Totalizer(i).Text = allPiDevices(PIDInd).Total1Reading & " " & totalUnits
            End If

            Tot1Panel(i) = New Panel()                                          ' to hold both total labels and buttons
            Tot1Panel(i).Size = New Size(117, 20)

            Tot1OnOff(i) = New Button()
            Tot1OnOff(i).Size = New Size(20, 20)                                                ' Create a new Button for Totalizer#1
            Tot1OnOff(i).TextAlign = ContentAlignment.MiddleCenter
            Tot1OnOff(i).Margin = New Padding(0, 0, 0, 0)
            ' Mode "D" gives a red button labelled D; any other mode value, including an empty
            ' one, gives a green-yellow button labelled E.
            If allGiDevices(PIDInd).Total1Mode = "D" Then
                Tot1OnOff(i).BackColor = Color.Red                                               ' create ON/OFF button for Totalizer#1
                Tot1OnOff(i).Text = "D"
            Else
                Tot1OnOff(i).BackColor = Color.GreenYellow
                Tot1OnOff(i).Text = "E"
            End If
            Tot1OnOff(i).Anchor = AnchorStyles.Right
            Tot1OnOff(i).Location = New System.Drawing.Point(97, 0)
            ' Buttons in row i use TabIndex 51 + 4i through 55 + 4i across the five button
            ' columns; for row 2 that is 59 to 63.
            Tot1OnOff(i).TabIndex = ((i * 4) + 51)
            ' Each row's button is wired to one shared handler, which must work out the row from
            ' the sender.
            AddHandler Tot1OnOff(i).Click, AddressOf Tot1_OnOff_All_Click
            Tot1Panel(i).Controls.Add(Totalizer(i))
            Tot1Panel(i).Controls.Add(Tot1OnOff(i))
            toolTip1.SetToolTip(Tot1OnOff(i), "Totalizer On/Off control")
            TableLayoutPanel1.Controls.Add(Tot1Panel(i), 4, i)

        Next

        For i As Integer = 0 To TableLayoutPanel1.RowCount - 1
            PIDInd = AllPIDevIndexes(i)
            Totalizer2(i) = New Label()
            Totalizer2(i).Size = New Size(90, 14)
            Totalizer2(i).TextAlign = ContentAlignment.BottomLeft
            Totalizer2(i).Margin = New Padding(0, 4, 0, 0)
            Totalizer2(i).Anchor = AnchorStyles.Left
            Totalizer2(i).Location = New System.Drawing.Point(0, 2)
            If PIDInd >= 0 Then
                totalUnits = GetTotalUnitsAllPI(PIDInd)
                Totalizer2(i).Text = allPiDevices(PIDInd).Total2Reading & " " & totalUnits
            End If

            Tot2Panel(i) = New Panel()                                          ' to hold both total labels and buttons OF Totalizer#2
            Tot2Panel(i).Size = New Size(117, 20)

            Tot2OnOff(i) = New Button()
            Tot2OnOff(i).Size = New Size(20, 20)                                                                ' Create a new Button
            Tot2OnOff(i).TextAlign = ContentAlignment.MiddleCenter
            Tot2OnOff(i).Margin = New Padding(0, 0, 0, 0)
            ' Totalizer 2 follows the same D/E rule, but reads Total2Mode instead.
            If allGiDevices(PIDInd).Total2Mode = "D" Then
                Tot2OnOff(i).BackColor = Color.Red                                                             ' create ON/OFF button for Totalizer#2
                Tot2OnOff(i).Text = "D"
            Else
                Tot2OnOff(i).BackColor = Color.GreenYellow
                Tot2OnOff(i).Text = "E"
            End If
            Tot2OnOff(i).Anchor = AnchorStyles.Right
            Tot2OnOff(i).Location = New System.Drawing.Point(97, 0)
            Tot2OnOff(i).TabIndex = ((i * 4) + 52)
            AddHandler Tot2OnOff(i).Click, AddressOf Tot2_OnOff_All_Click
            Tot2Panel(i).Controls.Add(Totalizer2(i))
            Tot2Panel(i).Controls.Add(Tot2OnOff(i))
            toolTip1.SetToolTip(Tot2OnOff(i), "Totalizer#2 On/Off control")
            TableLayoutPanel1.Controls.Add(Tot2Panel(i), 5, i)

        Next

        For i As Integer = 0 To TableLayoutPanel1.RowCount - 1
            PIDInd = AllPIDevIndexes(i)
            GasTemp(i) = New Label()
            GasTemp(i).Size = New Size(54, 14)
            GasTemp(i).TextAlign = ContentAlignment.BottomLeft
            GasTemp(i).Margin = New Padding(0, 4, 0, 0)
            If PIDInd >= 0 Then GasTemp(i).Text = allPiDevices(PIDInd).GasTemperature & " " & allGiDevices(PIDInd).TemperatureUnits             ' formats with dynamic °C, °F, etc.

            TableLayoutPanel1.Controls.Add(GasTemp(i), 6, i)
        Next

        For i As Integer = 0 To TableLayoutPanel1.RowCount - 1
            PIDInd = AllPIDevIndexes(i)
            GasPres(i) = New Label()
            GasPres(i).Size = New Size(79, 14)
            GasPres(i).TextAlign = ContentAlignment.BottomLeft
            GasPres(i).Margin = New Padding(0, 4, 0, 0)
            If PIDInd >= 0 Then GasPres(i).Text = allPiDevices(PIDInd).GasPressure & " " & allGiDevices(PIDInd).PressureUnits        ' formats with dynamic barA, psiA, etc.

            TableLayoutPanel1.Controls.Add(GasPres(i), 7, i)
        Next

        For i As Integer = 0 To TableLayoutPanel1.RowCount - 1
            PIDInd = AllPIDevIndexes(i)
            FlowAlarm(i) = New Label()
            FlowAlarm(i).Size = New Size(14, 14)
            FlowAlarm(i).TextAlign = ContentAlignment.BottomLeft
            FlowAlarm(i).Margin = New Padding(0, 0, 0, 0)
            If PIDInd >= 0 Then FlowAlarm(i).Text = allPiDevices(PIDInd).FlowAlarmReading

            AlmPanel(i) = New Panel()                                          ' to hold both flow alarm labels and buttons
            AlmPanel(i).Size = New Size(39, 20)

            AlmOnOff(i) = New Button()
            AlmOnOff(i).Size = New Size(20, 20)                                                                ' Create a new Button
            AlmOnOff(i).TextAlign = ContentAlignment.MiddleCenter
            AlmOnOff(i).Margin = New Padding(0, 0, 0, 0)
            If allGiDevices(PIDInd).FlowAlarmMode = "D" Then
                AlmOnOff(i).BackColor = Color.Red
                AlmOnOff(i).Text = "D"
            Else
                AlmOnOff(i).BackColor = Color.GreenYellow
                AlmOnOff(i).Text = "E"
            End If
            AlmOnOff(i).Anchor = AnchorStyles.Right
            ' The alarm panels are only 39 px wide, so the 14 px reading label sits at the left
            ' and the button starts at x = 20.
            AlmOnOff(i).Location = New System.Drawing.Point(20, 0)
            AlmOnOff(i).TabIndex = ((i * 4) + 53)
            AddHandler AlmOnOff(i).Click, AddressOf Alm_OnOff_All_Click
            AlmPanel(i).Controls.Add(FlowAlarm(i))
            AlmPanel(i).Controls.Add(AlmOnOff(i))

            toolTip1.SetToolTip(AlmOnOff(i), "Flow Alarm On/Off control")
            TableLayoutPanel1.Controls.Add(AlmPanel(i), 8, i)
        Next

        For i As Integer = 0 To TableLayoutPanel1.RowCount - 1
            PIDInd = AllPIDevIndexes(i)
            TempAlarm(i) = New Label()
            TempAlarm(i).Size = New Size(14, 14)
            TempAlarm(i).TextAlign = ContentAlignment.BottomLeft
            TempAlarm(i).Margin = New Padding(0, 0, 0, 0)
            If PIDInd >= 0 Then TempAlarm(i).Text = allPiDevices(PIDInd).TempAlarmReading

            TAlmPanel(i) = New Panel()                                          ' to hold both temp. alarm labels and buttons
            TAlmPanel(i).Size = New Size(39, 20)

            TAlmOnOff(i) = New Button()
            TAlmOnOff(i).Size = New Size(20, 20)                                                                ' Create a new Button
            TAlmOnOff(i).TextAlign = ContentAlignment.MiddleCenter
            TAlmOnOff(i).Margin = New Padding(0, 0, 0, 0)
            If allGiDevices(PIDInd).TempAlarmMode = "D" Then
                TAlmOnOff(i).BackColor = Color.Red
                TAlmOnOff(i).Text = "D"
            Else
                TAlmOnOff(i).BackColor = Color.GreenYellow
                TAlmOnOff(i).Text = "E"
            End If
            TAlmOnOff(i).Anchor = AnchorStyles.Right
            TAlmOnOff(i).Location = New System.Drawing.Point(20, 0)
            TAlmOnOff(i).TabIndex = ((i * 4) + 54)
            AddHandler TAlmOnOff(i).Click, AddressOf TAlm_OnOff_All_Click
            TAlmPanel(i).Controls.Add(TempAlarm(i))
            TAlmPanel(i).Controls.Add(TAlmOnOff(i))

            toolTip1.SetToolTip(TAlmOnOff(i), "Temp. Alarm On/Off control")
            TableLayoutPanel1.Controls.Add(TAlmPanel(i), 9, i)
        Next

        For i As Integer = 0 To TableLayoutPanel1.RowCount - 1
            PIDInd = AllPIDevIndexes(i)
            PresAlarm(i) = New Label()
            PresAlarm(i).Size = New Size(14, 14)
            PresAlarm(i).TextAlign = ContentAlignment.BottomLeft
            PresAlarm(i).Margin = New Padding(0, 0, 0, 0)
            If PIDInd >= 0 Then PresAlarm(i).Text = allPiDevices(PIDInd).PresAlarmReading

            PAlmPanel(i) = New Panel()                        ' to hold both pres. alarm labels and buttons
            PAlmPanel(i).Size = New Size(39, 20)

            PAlmOnOff(i) = New Button()
            PAlmOnOff(i).Size = New Size(20, 20)                                ' Create a new Button
            PAlmOnOff(i).TextAlign = ContentAlignment.MiddleCenter
            PAlmOnOff(i).Margin = New Padding(0, 0, 0, 0)
            If allGiDevices(PIDInd).PresAlarmMode = "D" Then
                PAlmOnOff(i).BackColor = Color.Red
                PAlmOnOff(i).Text = "D"
            Else
                PAlmOnOff(i).BackColor = Color.GreenYellow
                PAlmOnOff(i).Text = "E"
            End If
            PAlmOnOff(i).Anchor = AnchorStyles.Right
            PAlmOnOff(i).Location = New System.Drawing.Point(20, 0)                ' this is relative to panel location
            PAlmOnOff(i).TabIndex = ((i * 4) + 55)
            AddHandler PAlmOnOff(i).Click, AddressOf PAlm_OnOff_All_Click
            PAlmPanel(i).Controls.Add(PresAlarm(i))
            PAlmPanel(i).Controls.Add(PAlmOnOff(i))

            toolTip1.SetToolTip(PAlmOnOff(i), "Pres. Alarm On/Off control")
            TableLayoutPanel1.Controls.Add(PAlmPanel(i), 10, i)
        Next

        For i As Integer = 0 To TableLayoutPanel1.RowCount - 1
            PIDInd = AllPIDevIndexes(i)
            DiagEvents(i) = New Label()
            DiagEvents(i).Size = New Size(30, 14)
            DiagEvents(i).TextAlign = ContentAlignment.BottomLeft
            DiagEvents(i).Margin = New Padding(0, 4, 0, 0)
            If PIDInd >= 0 Then DiagEvents(i).Text = allPiDevices(PIDInd).AlarmEventReg
            TableLayoutPanel1.Controls.Add(DiagEvents(i), 11, i)

        Next

        For i As Integer = 0 To TableLayoutPanel1.RowCount - 1
            DiagSysEvents(i) = New Label()
            DiagSysEvents(i).Size = New Size(30, 14)
            DiagSysEvents(i).TextAlign = ContentAlignment.BottomLeft
            DiagSysEvents(i).Margin = New Padding(0, 4, 0, 0)
            ' Each row in this column shows the diagnostic register of the device at CurDevInd,
            ' not the row's device; when CurDevInd is negative the labels stay blank.
            If CurDevInd >= 0 Then DiagSysEvents(i).Text = allPiDevices(CurDevInd).DiagnosticEventReg
            TableLayoutPanel1.Controls.Add(DiagSysEvents(i), 12, i)

        Next


        ' When the unit combo boxes exist, the first of each kind is hidden while the grid is
        ' shown.
        If cboUnitsExist Then
            cboEngUnit(0).Visible = False
            cboVolEngUnit(0).Visible = False
            cboTempEngUnit(0).Visible = False
            cboPresEngUnit(0).Visible = False
        End If

        TableLayoutPanel1.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Accepts digits, Backspace (8) and the period (46), acts on Enter (13), and discards every
    ''' other key.
    ''' </summary>
    Friend Sub SetPText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim iKeyChar As Integer = Asc(e.KeyChar)
        Dim SetPointIndex As Integer

        Dim TempControl As Control
        Dim intTestIndex As Integer

        ' IsNumeric on a single character is True only for the digits 0 to 9, so anything else
        ' that is not Backspace or a period lands here.
        If (Not IsNumeric(Chr(iKeyChar)) And (iKeyChar <> 8) And (iKeyChar <> 46)) Then
            If iKeyChar = 13 Then
                ' The focused control is used instead of sender because the row is recovered from
                ' its TabIndex.
                TempControl = FindFocussedControl(Me)
                ' Only controls with TabIndex 50 or more belong to the grid's numbering; lower
                ' values are ignored, and Enter then does nothing.
                If TempControl.TabIndex >= 50 Then
                    ' Inverts the per-row TabIndex numbering: a TabIndex of 58 gives (58 - 50) / 4
                    ' = 2, so row 2. The division yields a Double and CInt rounds to nearest, with
                    ' halves to even, so 56 gives 1.5, which rounds to 2.
                    intTestIndex = CInt((TempControl.TabIndex - 50) / 4)
                    SetPointIndex = AllPIDevIndexes(intTestIndex)
                    ' An empty box sends nothing, so Val never turns an empty entry into a zero
                    ' set point.
                    If Len(SetPoint(intTestIndex).Text.ToString()) > 0 Then   ' ensure you catch the "Enter" key
                        ' Index, address and value are all stored before AllPISPRequest is set, so
                        ' all three are in place once the flag reads True.
                        AllPI_SP_Index = SetPointIndex
                        strAllPI_SP_Address = allGiDevices(SetPointIndex).RS845Address
                        ' Val reads only the leading numeric part of the text, so "12.5" gives
                        ' 12.5 and "1.2.3" gives 1.2.
                        AllPI_SP_Value = Val(SetPoint(intTestIndex).Text)
                        AllPISPRequest = True
                    End If
                Else
                End If
            Else
                ' Zero marks the key as rejected for the check below; Enter keeps its code, so it
                ' is not marked handled.
                iKeyChar = 0
            End If
        End If

        If iKeyChar = 0 Then
            ' Marking the event handled stops the rejected character from reaching the text box.
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Single-device form of the handler above, with the same key filter, but it always reads
    ''' SetPoint(0) and acts on the device at CurDevInd.
    ''' </summary>
    Friend Sub SetPText_KeyPressCurrent(sender As Object, e As KeyPressEventArgs)
        Dim iKeyChar As Integer = Asc(e.KeyChar)

        If (Not IsNumeric(Chr(iKeyChar)) And (iKeyChar <> 8) And (iKeyChar <> 46)) Then
            If iKeyChar = 13 Then
                If Len(SetPoint(0).Text.ToString()) > 0 Then   ' ensure you catch the "Enter" key
                    ' The new value is stored on the device object first, and the command string
                    ' is then built from that stored value; for example, 12.5 queues "s,12.5".
                    allPiDevices(CurDevInd).SetPoint = Val(SetPoint(0).Text)
                    ' strCurrentAddress is set before the command is queued, so the queue call
                    ' sees this device's address.
                    strCurrentAddress = allGiDevices(CurDevInd).RS845Address
                    SendComandToTxQueue("s," & allPiDevices(CurDevInd).SetPoint)
                End If
            Else
                iKeyChar = 0
            End If
        End If

        If iKeyChar = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Descends from ctr through the ActiveControl of each nested ContainerControl and returns the
    ''' first control that is not a container. Plain panels, including TableLayoutPanel, are not
    ''' ContainerControls, so a form's ActiveControl is already the focused text box or button
    ''' inside them.
    ''' </summary>
    Public Function FindFocussedControl(ctr As Control) As Control
        Dim container As ContainerControl

        container = TryCast(ctr, ContainerControl)

        Do While (container IsNot Nothing)
            ' If a container has no active control, ctr becomes Nothing, the TryCast below yields
            ' Nothing, the loop ends, and the function returns Nothing.
            ctr = container.ActiveControl
            container = TryCast(ctr, ContainerControl)
        Loop

        Return ctr

    End Function

End Class
