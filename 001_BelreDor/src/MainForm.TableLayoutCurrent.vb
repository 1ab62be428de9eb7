' Rebuilds the "Meter PI Data" grid inside GroupBox1 for the device selected by CurDevInd. The
' grid's old cell controls are disposed, then 13 fixed-width columns and TotalPIDev rows of 24
' pixels are defined, and row 0 is filled with labels that pair readings from allPiDevices with
' unit text from allGiDevices. Totalizer and alarm cells each hold a reading label and a small
' toggle button. The button's color and letter show the device's mode, and its Click goes to the
' matching handler elsewhere in the form. The unit combo boxes are created only on the first call,
' which sets the shared flag cboUnitsExist, and later calls just show them again. Every new
' control is stored at index 0 of a form-level array so other methods can reach it.
Imports System.IO.Ports


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form


#Region "Layout Grids"

    ''' <summary>
    ''' Calling this again refreshes the row, because the cell controls are rebuilt each time while
    ''' the unit combos persist. The button modes and combo selections index allGiDevices with
    ''' CurDevInd directly, so they need a valid index. Only the label texts are skipped when
    ''' CurDevInd is negative.
    ''' </summary>
    Friend Sub InitializeTableLayoutCurrent()
        Dim i As Integer
        Dim margin As Padding
        ' Scratch string, reused for the totalizer unit text and for the space-stripped unit
        ' strings that choose combo selections.
        Dim tmpStr As String = ""

        GroupBox1.Text = "Meter PI Data"
        GroupBox1.Visible = True
        ' Paired with ResumeLayout at the end, so the grid lays out once after all the changes
        ' instead of after every Add.
        TableLayoutPanel1.SuspendLayout()
        ' Disposing a child control removes it from its parent's Controls, which shifts the later
        ' indexes down. Walking from the last index to 0 makes each Dispose hit an element that is
        ' still there. With three children, a forward loop would dispose index 0, the other two
        ' would move to 0 and 1, and one of them would be skipped.
        For i = TableLayoutPanel1.Controls.Count - 1 To 0 Step -1
            TableLayoutPanel1.Controls(i).Dispose()
        Next
        TableLayoutPanel1.Controls.Clear()
        ' Column positions follow the order the ColumnStyles are added below, not the numbers in
        ' the variable names. The widths in order are 20, 60, 90, 85, 120, 120, 55, 80, 40, 40,
        ' 40, 50 and 50, which sum to 850 pixels.
        TableLayoutPanel1.ColumnCount = 13

        TableLayoutPanel1.Size = New Drawing.Size(910, 25)
        ' Set TableLayoutPanel1.Size Property to fixed value. This prevents the AutoSize of
        ' group 1 from interfering with AutoSize of Group 2.
        TableLayoutPanel1.MaximumSize = New Drawing.Size(920, 325)
        ' Label10 and Label11 are form-level labels put back at fixed GroupBox1 coordinates, over
        ' the right-hand end of the grid, each time the grid is rebuilt.
        Label10.Visible = True
        Label10.Location = New System.Drawing.Point(790, 13)
        Label11.Visible = True
        Label11.Location = New System.Drawing.Point(845, 13)

        ' The row count follows TotalPIDev, but this method places controls only in row 0.
        TableLayoutPanel1.RowCount = TotalPIDev
        TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.OutsetDouble
        TableLayoutPanel1.ColumnStyles.Clear()
        Dim columnStyle As ColumnStyle = New ColumnStyle()
        ' Absolute sizing keeps each column at its set width. Each cell's control is made 1 to 3
        ' pixels narrower than its column, for example FlowRate at 89 in the 90 column and
        ' Tot1Panel at 117 in a 120 column.
        columnStyle.SizeType = SizeType.Absolute
        columnStyle.Width = 20.0F
        TableLayoutPanel1.ColumnStyles.Add(columnStyle)
        Dim columnStyle4 As ColumnStyle = New ColumnStyle()
        columnStyle4.SizeType = SizeType.Absolute
        columnStyle4.Width = 60.0F
        TableLayoutPanel1.ColumnStyles.Add(columnStyle4)
        Dim columnStyle3 As ColumnStyle = New ColumnStyle()
        columnStyle3.SizeType = SizeType.Absolute
        columnStyle3.Width = 90.0F
        TableLayoutPanel1.ColumnStyles.Add(columnStyle3)
        Dim columnStyle9 As ColumnStyle = New ColumnStyle()
        columnStyle9.SizeType = SizeType.Absolute
        columnStyle9.Width = 85.0F
        TableLayoutPanel1.ColumnStyles.Add(columnStyle9)
        Dim columnStyle8 As ColumnStyle = New ColumnStyle()
        columnStyle8.SizeType = SizeType.Absolute
        columnStyle8.Width = 120.0F
        TableLayoutPanel1.ColumnStyles.Add(columnStyle8)
        Dim columnStyle7 As ColumnStyle = New ColumnStyle()
        columnStyle7.SizeType = SizeType.Absolute
        columnStyle7.Width = 120.0F
        TableLayoutPanel1.ColumnStyles.Add(columnStyle7)
        Dim columnStyle11 As ColumnStyle = New ColumnStyle()
        columnStyle11.SizeType = SizeType.Absolute
        columnStyle11.Width = 55.0F
        TableLayoutPanel1.ColumnStyles.Add(columnStyle11)
        Dim columnStyle10 As ColumnStyle = New ColumnStyle()
        columnStyle10.SizeType = SizeType.Absolute
        columnStyle10.Width = 80.0F
        TableLayoutPanel1.ColumnStyles.Add(columnStyle10)
        Dim columnStyle2 As ColumnStyle = New ColumnStyle()
        columnStyle2.SizeType = SizeType.Absolute
        columnStyle2.Width = 40.0F
        TableLayoutPanel1.ColumnStyles.Add(columnStyle2)
        Dim columnStyle5 As ColumnStyle = New ColumnStyle()
        columnStyle5.SizeType = SizeType.Absolute
        columnStyle5.Width = 40.0F
        TableLayoutPanel1.ColumnStyles.Add(columnStyle5)
        Dim columnStyle12 As ColumnStyle = New ColumnStyle()
        columnStyle12.SizeType = SizeType.Absolute
        columnStyle12.Width = 40.0F
        TableLayoutPanel1.ColumnStyles.Add(columnStyle12)
        Dim columnStyle6 As ColumnStyle = New ColumnStyle()
        columnStyle6.SizeType = SizeType.Absolute
        columnStyle6.Width = 50.0F
        TableLayoutPanel1.ColumnStyles.Add(columnStyle6)
        Dim columnStyle1 As ColumnStyle = New ColumnStyle()
        columnStyle1.SizeType = SizeType.Absolute
        columnStyle1.Width = 50.0F
        TableLayoutPanel1.ColumnStyles.Add(columnStyle1)

        ' Every row is an absolute 24 pixels high. The labels' top margin of 4 and their
        ' BottomLeft alignment place the text inside that height.
        TableLayoutPanel1.RowStyles.Clear()
        For i = 0 To TableLayoutPanel1.RowCount - 1
            Dim rowStyle As RowStyle = New RowStyle()
            rowStyle.SizeType = SizeType.Absolute
            rowStyle.Height = 24.0F
            TableLayoutPanel1.RowStyles.Add(rowStyle)
        Next

        ' Column 0 shows the 1-based device number, so CurDevInd 2 shows "3". Only the top margin
        ' is replaced; the label keeps its default left, right and bottom margins.
        DeviceNum(0) = New Label()
        DeviceNum(0).Size = New System.Drawing.Size(18, 14)
        DeviceNum(0).TextAlign = ContentAlignment.BottomLeft
        margin = DeviceNum(0).Margin
        DeviceNum(0).Margin = New System.Windows.Forms.Padding(margin.Left, 4, margin.Right, margin.Bottom)
        ' When CurDevInd is negative these checks leave the label texts empty.
        If CurDevInd >= 0 Then DeviceNum(0).Text = CStr(CurDevInd + 1)
        TableLayoutPanel1.Controls.Add(DeviceNum(0), 0, 0)

        TagName(0) = New Label()
        TagName(0).Size = New System.Drawing.Size(58, 14)
        TagName(0).TextAlign = ContentAlignment.BottomLeft
        TagName(0).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        If CurDevInd >= 0 Then TagName(0).Text = myDeviceName(CurDevInd)
        TableLayoutPanel1.Controls.Add(TagName(0), 1, 0)

        FlowRate(0) = New Label()
        FlowRate(0).Size = New System.Drawing.Size(89, 14)
        FlowRate(0).TextAlign = ContentAlignment.BottomLeft
        FlowRate(0).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        ' The value comes from allPiDevices and the unit text from allGiDevices, both indexed by
        ' the same CurDevInd. A MassFlow of "12.5" with units "SL/min" displays as "12.5 SL/min".
        If CurDevInd >= 0 Then FlowRate(0).Text = allPiDevices(CurDevInd).MassFlow & " " & allGiDevices(CurDevInd).MassFlowUnits
        TableLayoutPanel1.Controls.Add(FlowRate(0), 2, 0)

        VolFlowRate(0) = New Label()
        VolFlowRate(0).Size = New System.Drawing.Size(84, 14)
        VolFlowRate(0).TextAlign = ContentAlignment.BottomLeft
        VolFlowRate(0).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        If CurDevInd >= 0 Then VolFlowRate(0).Text = allPiDevices(CurDevInd).VolFlow & " " & allGiDevices(CurDevInd).VolFlowUnits
        TableLayoutPanel1.Controls.Add(VolFlowRate(0), 3, 0)

        ' This label is not added to the grid directly. It goes into Tot1Panel together with its
        ' toggle button so that both share column 4.
        Totalizer(0) = New Label()
        Totalizer(0).Size = New System.Drawing.Size(90, 14)
        Totalizer(0).TextAlign = ContentAlignment.BottomLeft
        Totalizer(0).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Totalizer(0).Anchor = AnchorStyles.Left
        Totalizer(0).Location = New Point(0, 2)
        If CurDevInd >= 0 Then
            ' GetTotalUnitsAllPI supplies the unit text, and the second totalizer makes the same
            ' call, so both totalizers show the same units.
            tmpStr = GetTotalUnitsAllPI(CurDevInd)
            Totalizer(0).Text = allPiDevices(CurDevInd).Total1Reading & " " & tmpStr
        End If

        ' The panel is 117 wide, and the 20-pixel button placed at x 97 ends exactly at its right
        ' edge. That leaves x 0 to 96 for the 90-pixel reading label at x 0.
        Tot1Panel(0) = New Panel()
        Tot1Panel(0).Size = New Size(117, 20)
        Tot1OnOff(0) = New Button()
        Tot1OnOff(0).Size = New Size(20, 20)
        Tot1OnOff(0).TextAlign = ContentAlignment.MiddleCenter
        Tot1OnOff(0).Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)

        ' A mode of "D" gives a red button lettered "D". Any other value, including an empty
        ' string, gives a GreenYellow button lettered "E".
        If allGiDevices(CurDevInd).Total1Mode = "D" Then
            Tot1OnOff(0).BackColor = Color.Red
            Tot1OnOff(0).Text = "D"
        Else
            Tot1OnOff(0).BackColor = Color.GreenYellow
            Tot1OnOff(0).Text = "E"
        End If

        Tot1OnOff(0).Anchor = AnchorStyles.Right
        Tot1OnOff(0).Location = New Point(97, 0)
        ' The toggle's Click goes to Tot1_OnOff_Click. Buttons from earlier builds were disposed
        ' at the top of this method along with the rest of the grid.
        AddHandler Tot1OnOff(0).Click, New System.EventHandler(AddressOf Tot1_OnOff_Click)
        Tot1Panel(0).Controls.Add(Totalizer(0))
        Tot1Panel(0).Controls.Add(Tot1OnOff(0))
        toolTip1.SetToolTip(Tot1OnOff(0), "Totalizer On/Off control")
        TableLayoutPanel1.Controls.Add(Tot1Panel(0), 4, 0)

        ' The second totalizer repeats the first one's steps in column 5, using Total2Reading,
        ' Total2Mode, its own panel and button, and Tot2_OnOff_Click.
        Totalizer2(0) = New Label()
        Totalizer2(0).Size = New System.Drawing.Size(90, 14)
        Totalizer2(0).TextAlign = ContentAlignment.BottomLeft
        Totalizer2(0).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        If CurDevInd >= 0 Then
            tmpStr = GetTotalUnitsAllPI(CurDevInd)
            Totalizer2(0).Text = allPiDevices(CurDevInd).Total2Reading & " " & tmpStr
        End If

        Tot2Panel(0) = New Panel()
        Tot2Panel(0).Size = New Size(117, 20)
        Tot2OnOff(0) = New Button()
        Tot2OnOff(0).Size = New Size(20, 20)
        Tot2OnOff(0).TextAlign = ContentAlignment.MiddleCenter
        Tot2OnOff(0).Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)

        If allGiDevices(CurDevInd).Total2Mode = "D" Then
            Tot2OnOff(0).BackColor = Color.Red
            Tot2OnOff(0).Text = "D"
        Else
            Tot2OnOff(0).BackColor = Color.GreenYellow
            Tot2OnOff(0).Text = "E"
        End If

        Tot2OnOff(0).Anchor = AnchorStyles.Right
        Tot2OnOff(0).Location = New Point(97, 0)
        AddHandler Tot2OnOff(0).Click, New System.EventHandler(AddressOf Tot2_OnOff_Click)
        Tot2Panel(0).Controls.Add(Totalizer2(0))
        Tot2Panel(0).Controls.Add(Tot2OnOff(0))
        toolTip1.SetToolTip(Tot2OnOff(0), "Totalizer#2 On/Off control")
        TableLayoutPanel1.Controls.Add(Tot2Panel(0), 5, 0)

        ' Columns 6 and 7 show the gas temperature and pressure readings, each followed by its
        ' unit text from allGiDevices.
        GasTemp(0) = New Label()
        GasTemp(0).Size = New System.Drawing.Size(54, 14)
        GasTemp(0).TextAlign = ContentAlignment.BottomLeft
        GasTemp(0).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        If CurDevInd >= 0 Then GasTemp(0).Text = allPiDevices(CurDevInd).GasTemperature & " " & allGiDevices(CurDevInd).TemperatureUnits
        TableLayoutPanel1.Controls.Add(GasTemp(0), 6, 0)

        GasPres(0) = New Label()
        GasPres(0).Size = New System.Drawing.Size(79, 14)
        GasPres(0).TextAlign = ContentAlignment.BottomLeft
        GasPres(0).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        If CurDevInd >= 0 Then GasPres(0).Text = allPiDevices(CurDevInd).GasPressure & " " & allGiDevices(CurDevInd).PressureUnits
        TableLayoutPanel1.Controls.Add(GasPres(0), 7, 0)

        ' Each alarm cell puts a 14-pixel reading label and a 20-pixel toggle at x 20 into a
        ' 39-wide panel. It uses the same "D" versus "E" mode rule as the totalizers, and columns
        ' 9 and 10 repeat this for temperature and pressure.
        FlowAlarm(0) = New Label()
        FlowAlarm(0).Size = New System.Drawing.Size(14, 14)
        FlowAlarm(0).TextAlign = ContentAlignment.BottomLeft
        FlowAlarm(0).Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        If CurDevInd >= 0 Then FlowAlarm(0).Text = allPiDevices(CurDevInd).FlowAlarmReading
        AlmPanel(0) = New Panel()
        AlmPanel(0).Size = New Size(39, 20)
        AlmOnOff(0) = New Button()
        AlmOnOff(0).Size = New Size(20, 20)
        AlmOnOff(0).TextAlign = ContentAlignment.MiddleCenter
        AlmOnOff(0).Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)

        If allGiDevices(CurDevInd).FlowAlarmMode = "D" Then
            AlmOnOff(0).BackColor = Color.Red
            AlmOnOff(0).Text = "D"
        Else
            AlmOnOff(0).BackColor = Color.GreenYellow
            AlmOnOff(0).Text = "E"
        End If

        AlmOnOff(0).Anchor = AnchorStyles.Right
        AlmOnOff(0).Location = New Point(20, 0)
        AddHandler AlmOnOff(0).Click, New System.EventHandler(AddressOf Alm_OnOff_Click)
        AlmPanel(0).Controls.Add(FlowAlarm(0))
        AlmPanel(0).Controls.Add(AlmOnOff(0))
        toolTip1.SetToolTip(AlmOnOff(0), "Alarm On/Off control")
        TableLayoutPanel1.Controls.Add(AlmPanel(0), 8, 0)

        TempAlarm(0) = New Label()
        TempAlarm(0).Size = New System.Drawing.Size(14, 14)
        TempAlarm(0).TextAlign = ContentAlignment.BottomLeft
        TempAlarm(0).Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        If CurDevInd >= 0 Then TempAlarm(0).Text = allPiDevices(CurDevInd).TempAlarmReading
        TAlmPanel(0) = New Panel()
        TAlmPanel(0).Size = New Size(39, 20)
        TAlmOnOff(0) = New Button()
        TAlmOnOff(0).Size = New Size(20, 20)
        TAlmOnOff(0).TextAlign = ContentAlignment.MiddleCenter
        TAlmOnOff(0).Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)

        If allGiDevices(CurDevInd).TempAlarmMode = "D" Then
            TAlmOnOff(0).BackColor = Color.Red
            TAlmOnOff(0).Text = "D"
        Else
            TAlmOnOff(0).BackColor = Color.GreenYellow
            TAlmOnOff(0).Text = "E"
        End If

        TAlmOnOff(0).Anchor = AnchorStyles.Right
        TAlmOnOff(0).Location = New Point(20, 0)
        AddHandler TAlmOnOff(0).Click, New System.EventHandler(AddressOf TAlm_OnOff_Click)
        TAlmPanel(0).Controls.Add(TempAlarm(0))
        TAlmPanel(0).Controls.Add(TAlmOnOff(0))
        toolTip1.SetToolTip(TAlmOnOff(0), "Temp Alarm On/Off control")
        TableLayoutPanel1.Controls.Add(TAlmPanel(0), 9, 0)

        PresAlarm(0) = New Label()
        PresAlarm(0).Size = New System.Drawing.Size(14, 14)
        PresAlarm(0).TextAlign = ContentAlignment.BottomLeft
        PresAlarm(0).Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        If CurDevInd >= 0 Then PresAlarm(0).Text = allPiDevices(CurDevInd).PresAlarmReading
        PAlmPanel(0) = New Panel()
        PAlmPanel(0).Size = New Size(39, 20)
        PAlmOnOff(0) = New Button()
        PAlmOnOff(0).Size = New Size(20, 20)
        PAlmOnOff(0).TextAlign = ContentAlignment.MiddleCenter
        PAlmOnOff(0).Margin = New System.Windows.Forms.Padding(0, 0, 0, 0)
        If allGiDevices(CurDevInd).PresAlarmMode = "D" Then
            PAlmOnOff(0).BackColor = Color.Red
            PAlmOnOff(0).Text = "D"
        Else
            PAlmOnOff(0).BackColor = Color.GreenYellow
            PAlmOnOff(0).Text = "E"
        End If

        PAlmOnOff(0).Anchor = AnchorStyles.Right
        PAlmOnOff(0).Location = New Point(20, 0)
        AddHandler PAlmOnOff(0).Click, New System.EventHandler(AddressOf PAlm_OnOff_Click)
        PAlmPanel(0).Controls.Add(PresAlarm(0))
        PAlmPanel(0).Controls.Add(PAlmOnOff(0))
        toolTip1.SetToolTip(PAlmOnOff(0), "Pres. Alarm On/Off control")
        TableLayoutPanel1.Controls.Add(PAlmPanel(0), 10, 0)

        ' Columns 11 and 12 show the AlarmEventReg and DiagnosticEventReg values as plain text.
        DiagEvents(0) = New Label()
        DiagEvents(0).Size = New System.Drawing.Size(30, 14)
        DiagEvents(0).TextAlign = ContentAlignment.BottomLeft
        DiagEvents(0).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        If CurDevInd >= 0 Then DiagEvents(0).Text = allPiDevices(CurDevInd).AlarmEventReg
        TableLayoutPanel1.Controls.Add(DiagEvents(0), 11, 0)

        DiagSysEvents(0) = New Label()
        DiagSysEvents(0).Size = New System.Drawing.Size(30, 14)
        DiagSysEvents(0).TextAlign = ContentAlignment.BottomLeft
        DiagSysEvents(0).Margin = New System.Windows.Forms.Padding(0, 4, 0, 0)
        If CurDevInd >= 0 Then DiagSysEvents(0).Text = allPiDevices(CurDevInd).DiagnosticEventReg
        TableLayoutPanel1.Controls.Add(DiagSysEvents(0), 12, 0)

        ' The four combos are children of GroupBox1, not TableLayoutPanel1, so the disposal loop
        ' at the top never reaches them. cboUnitsExist is set only after all four exist, which
        ' makes later calls take the Else branch.
        If Not cboUnitsExist Then

            cboEngUnit(0) = New ComboBox()
            cboEngUnit(0).Size = New Size(77, 10)
            cboEngUnit(0).DropDownStyle = ComboBoxStyle.DropDownList
            cboEngUnit(0).DropDownHeight = 280
            ' The handler is attached before the items are loaded and the selection is set.
            ' Because of that, the SelectedItem assignment below raises
            ' cboEngUnit_SelectedIndexChanged while this method is still running, whenever the
            ' value matches an item.
            AddHandler cboEngUnit(0).SelectedIndexChanged, New System.EventHandler(AddressOf Me.cboEngUnit_SelectedIndexChanged)
            cboEngUnit(0).Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
            ' A combo created just above always has zero items, so the list is always loaded and a
            ' selection chosen on this pass.
            If cboEngUnit(0).Items.Count = 0 Then
                cboEngUnit(0).Items.AddRange(New String() {"%FS",
                    "SuL/min",
                   "SmL/sec", "SmL/min", "SmL/hr",
                   "SL/sec", "SL/min", "SL/hr", "SL/day",
                   "Sm3/min", "Sm3/hr", "Sm3/day",
                   "Sf3/sec", "Sf3/min", "Sf3/hr", "Sf3/day",
                   "gr/sec", "gr/min", "gr/hr",
                   "gr/day", "kg/min", "kg/hr",
                   "kg/day", "lb/min", "lb/hr",
                   "lb/day", "oz/sec", "oz/min",
                   "NuL/min",
                   "NmL/sec", "NmL/min", "NmL/hr",
                   "NL/sec", "NL/min", "NL/hr", "NL/day",
                   "Nm3/min", "Nm3/hr", "Nm3/day",
                   "Nf3/sec", "Nf3/min", "Nf3/hr", "Nf3/day", "USER"})
                ' Get mass units from PI device
                If Len(allGiDevices(CurDevInd).MassFlowUnits) > 0 Then
                    ' The device's unit string can contain spaces that the list entries lack. Each
                    ' pass deletes one space: InStr is 1-based, Left keeps the characters before
                    ' it and Mid keeps those after. "SL / min" becomes "SL/ min", then "SL/min",
                    ' and the next InStr returns 0 and ends the loop.
                    tmpStr = allGiDevices(CurDevInd).MassFlowUnits
                    Do
                        i = InStr(tmpStr, " ")
                        If i <> 0 Then
                            tmpStr = Strings.Left(tmpStr, i - 1) & Mid(tmpStr, i + 1)
                        End If
                    Loop While i <> 0
                    ' The stripped text has to equal a list entry exactly, including case, to
                    ' become the selection. An empty unit string selects "%FS" instead.
                    cboEngUnit(0).SelectedItem = tmpStr
                Else
                    cboEngUnit(0).SelectedItem = "%FS"
                End If
            End If
            GroupBox1.Controls.Add(cboEngUnit(0))
            cboEngUnit(0).Location = New System.Drawing.Point(100, 65)



            ' The volume combo follows the same steps as the mass combo, using its own unit list,
            ' VolFlowUnits, its own handler and position.
            cboVolEngUnit(0) = New ComboBox()
            cboVolEngUnit(0).Size = New Size(77, 10)
            cboVolEngUnit(0).DropDownStyle = ComboBoxStyle.DropDownList
            cboVolEngUnit(0).DropDownHeight = 280
            AddHandler cboVolEngUnit(0).SelectedIndexChanged, New System.EventHandler(AddressOf Me.cboVolEngUnit_SelectedIndexChanged)
            cboVolEngUnit(0).Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
            If cboVolEngUnit(0).Items.Count = 0 Then
                cboVolEngUnit(0).Items.AddRange(New String() {"%FS", "uL/min", "mL/sec", "mL/min", "mL/hr",
                    "L/sec", "L/min", "L/hr", "L/day",
                "m3/min", "m3/hr", "m3/day",
                "f3/sec", "f3/min", "f3/hr", "f3/day"})
                ' Get volume units from PI device
                If Len(allGiDevices(CurDevInd).VolFlowUnits) > 0 Then
                    tmpStr = allGiDevices(CurDevInd).VolFlowUnits
                    Do
                        i = InStr(tmpStr, " ")
                        If i <> 0 Then
                            tmpStr = Strings.Left(tmpStr, i - 1) & Mid(tmpStr, i + 1)
                        End If
                    Loop While i <> 0
                    cboVolEngUnit(0).SelectedItem = tmpStr
                Else
                    cboVolEngUnit(0).SelectedItem = "%FS"
                End If
            End If
            GroupBox1.Controls.Add(cboVolEngUnit(0))
            cboVolEngUnit(0).Location = New System.Drawing.Point(190, 65)


            cboTempEngUnit(0) = New ComboBox()
            cboTempEngUnit(0).Size = New Size(65, 10)
            cboTempEngUnit(0).DropDownStyle = ComboBoxStyle.DropDownList
            cboTempEngUnit(0).DropDownHeight = 280
            AddHandler cboTempEngUnit(0).SelectedIndexChanged, New System.EventHandler(AddressOf Me.cboTempEngUnit_SelectedIndexChanged)
            cboTempEngUnit(0).Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)
            If cboTempEngUnit(0).Items.Count = 0 Then

                cboTempEngUnit(0).Items.AddRange(New String() {"Fahrenheit", "Celsius", "Kelvin", "Rankine"})
                ' Get temp units from PI device
                If Len(allGiDevices(CurDevInd).TemperatureUnits) > 0 Then
                    ' Device temperature units arrive as single-letter codes that are mapped to
                    ' the full names in the list. Any non-empty value other than F, C or K selects
                    ' Rankine, while an empty string selects Celsius.
                    tmpStr = allGiDevices(CurDevInd).TemperatureUnits
                    If tmpStr = "F" Then
                        cboTempEngUnit(0).SelectedItem = "Fahrenheit"
                    ElseIf tmpStr = "C" Then
                        cboTempEngUnit(0).SelectedItem = "Celsius"
                    ElseIf tmpStr = "K" Then
                        cboTempEngUnit(0).SelectedItem = "Kelvin"
                    Else
                        cboTempEngUnit(0).SelectedItem = "Rankine"
                    End If
                Else
                    cboTempEngUnit(0).SelectedItem = "Celsius"
                End If
            End If
            GroupBox1.Controls.Add(cboTempEngUnit(0))
            cboTempEngUnit(0).Location = New System.Drawing.Point(520, 65)



            ' The pressure combo strips spaces and matches entries like the mass combo does. Its
            ' fallback for empty PressureUnits is "%FS", which is the last item in this list.
            cboPresEngUnit(0) = New ComboBox()
            cboPresEngUnit(0).Size = New Size(60, 10)
            cboPresEngUnit(0).DropDownStyle = ComboBoxStyle.DropDownList
            cboPresEngUnit(0).DropDownHeight = 280
            AddHandler cboPresEngUnit(0).SelectedIndexChanged, New System.EventHandler(AddressOf Me.cboPresEngUnit_SelectedIndexChanged)
            cboPresEngUnit(0).Margin = New System.Windows.Forms.Padding(2, 0, 0, 0)

            If cboPresEngUnit(0).Items.Count = 0 Then

                cboPresEngUnit(0).Items.AddRange(New String() {"PSIA", "barA", "mbarA", "hPaA", "kPaA",
                    "MPaA", "atm", "g/cm2A", "kg/cmA", "inHgA", "mmHgA",
                    "cmH2OA", "inH2OA", "TorrA", "%FS"})
                ' Get pressure units from PI device
                If Len(allGiDevices(CurDevInd).PressureUnits) > 0 Then
                    tmpStr = allGiDevices(CurDevInd).PressureUnits

                    Do
                        i = InStr(tmpStr, " ")
                        If i <> 0 Then
                            tmpStr = Strings.Left(tmpStr, i - 1) & Mid(tmpStr, i + 1)
                        End If
                    Loop While i <> 0
                    cboPresEngUnit(0).SelectedItem = tmpStr
                Else
                    cboPresEngUnit(0).SelectedItem = "%FS"
                End If
            End If
            GroupBox1.Controls.Add(cboPresEngUnit(0))
            cboPresEngUnit(0).Location = New System.Drawing.Point(600, 65)
            ' Set only after all four combos are built and added, so later calls rely on every one
            ' of them existing.
            cboUnitsExist = True

        Else
            ' Later calls only make the combos visible again. Their selections stay as they were
            ' and are not re-read from the current device's units.
            cboEngUnit(0).Visible = True
            cboVolEngUnit(0).Visible = True
            cboTempEngUnit(0).Visible = True
            cboPresEngUnit(0).Visible = True

        End If
        ' Runs a single layout pass covering every change made since SuspendLayout.
        TableLayoutPanel1.ResumeLayout()

    End Sub


#End Region


End Class
