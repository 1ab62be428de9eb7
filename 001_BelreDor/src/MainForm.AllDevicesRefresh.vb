' Refreshes a table of per-device labels and E/D buttons from the readings in
' ComPorts.allPiDevices and the settings in ComPorts.allGiDevices, and appends lines to two text
' logs. GetAllPITable walks the display rows, maps each one to a device through AllPIDevIndexes,
' and writes values with units and alarm colours. When the alarm log is open and AllPIallRead is
' set, it also logs alarm changes and the first crossing of a totalizer limit. It then applies any
' pending global E/D request to every row and clears it. The tmrAllPIRecord_Tick handler
' separately writes one tab-separated line per tick to the PI log, holding the fields chosen by
' savedPIlogMask for every row. Both methods assume TotalPIDev rows, with each row index valid for
' AllPIDevIndexes and the control arrays.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.IO.Ports
Imports System.Math

Partial Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Gates alarm-log writing in GetAllPITable: while False, labels are still refreshed but no
    ''' alarm or totalizer lines are written and no hold or latch values change.
    ''' </summary>
    Friend AllPIallRead As Boolean

    ''' <summary>
    ''' Each Global*Request holds "D", "E" or an empty string. A non-empty value is applied to the
    ''' matching button column of every row on the next GetAllPITable call, then reset to empty so
    ''' it acts only once. Any other non-empty value is cleared without changing a button.
    ''' </summary>
    Friend GlobalAlarmRequest As String
    Friend GlobalTAlarmRequest As String
    Friend GlobalPAlarmRequest As String
    ''' <summary>
    ''' The two totalizer requests also rewrite ToolStripStatusLabel15 when applied. If both are
    ''' pending in the same refresh, the Totalizer2 text is written last and is the one that stays.
    ''' </summary>
    Friend GlobalTotalizerRequest As String
    Friend GlobalTotalizer2Request As String

    ''' <summary>
    ''' The upper bound 64 gives 65 slots, indices 0 to 64. These arrays are indexed by display row
    ''' (ind), not by device number; row ind shows device AllPIDevIndexes(ind).
    ''' </summary>
    Friend DeviceNum(64) As Label
    Friend TagName(64) As Label
    Friend FlowRate(64) As Label
    Friend VolFlowRate(64) As Label
    Friend Totalizer2(64) As Label
    Friend GasTemp(64) As Label
    Friend GasPres(64) As Label
    Friend FlowAlarm(64) As Label
    Friend TempAlarm(64) As Label
    Friend PresAlarm(64) As Label
    Friend DiagEvents(64) As Label
    Friend DiagSysEvents(64) As Label
    ''' <summary>
    ''' Each button shows "E" on a GreenYellow background or "D" on a Red background. GetAllPITable
    ''' sets both together, so text and colour stay in step.
    ''' </summary>
    Friend Tot1OnOff(64) As Button
    Friend Tot2OnOff(64) As Button
    Friend AlmOnOff(64) As Button
    Friend TAlmOnOff(64) As Button
    Friend PAlmOnOff(64) As Button
    ''' <summary>
    ''' ALsw is written only while AlarmLogFileOpened is True, so the flag must not be set before
    ''' the writer exists.
    ''' </summary>
    Friend AlarmLogFileOpened As Boolean
    Friend ALsw As StreamWriter
    Friend Total1HitLimit As Boolean
    Friend Total2HitLimit As Boolean
    Friend WithEvents ToolStripStatusLabel15 As ToolStripStatusLabel

    ''' <summary>
    ''' Fills the row controls and writes the alarm log, then applies pending global requests. The
    ''' returned DataTable is the one created on entry; nothing here adds columns or rows to it.
    ''' </summary>
    Public Function GetAllPITable() As DataTable
        Dim TempIndBank(,) As String
        Dim ind As Integer
        Dim CurrentTotalAUnits As String
        Dim AllPITable As New DataTable
        Dim i As Integer
        Dim IndexNumPI As Integer
        Dim p As Integer
        Dim Device As String

        ReDim TempIndBank(1, 1)

        ' Runs once per display row. With TotalPIDev of 0 the loop body is skipped and only the
        ' global requests below are processed.
        For ind = 0 To TotalPIDev - 1

            IndexNumPI = AllPIDevIndexes(ind)
            ' A negative entry in AllPIDevIndexes leaves that row's labels and buttons unchanged.
            If IndexNumPI >= 0 Then

                p = 0
                ' The device number shown is one-based: index 4 is displayed as 5. Option Strict
                ' Off allows the Integer result to be assigned to Text directly.
                DeviceNum(ind).Text = (IndexNumPI + 1)
                TagName(ind).Text = myDeviceName(IndexNumPI)

                ' Values come from the reading record (allPiDevices) and units from the settings
                ' record (allGiDevices) at the same device index, joined by one space.
                FlowRate(ind).Text = ComPorts.allPiDevices(IndexNumPI).MassFlow & " " & _
                                     ComPorts.allGiDevices(IndexNumPI).MassFlowUnits
                VolFlowRate(ind).Text = ComPorts.allPiDevices(IndexNumPI).VolFlow & " " & _
                                     ComPorts.allGiDevices(IndexNumPI).VolFlowUnits
                ' Both totalizer labels use the unit text from GetTotalUnitsAllPI, which is
                ' fetched once per row.
                CurrentTotalAUnits = GetTotalUnitsAllPI(IndexNumPI)
                Totalizer(ind).Text = ComPorts.allPiDevices(IndexNumPI).Total1Reading & " " & CurrentTotalAUnits
                Totalizer2(ind).Text = ComPorts.allPiDevices(IndexNumPI).Total2Reading & " " & CurrentTotalAUnits
                GasTemp(ind).Text = ComPorts.allPiDevices(IndexNumPI).GasTemperature & " " & ComPorts.allGiDevices(IndexNumPI).TemperatureUnits
                GasPres(ind).Text = ComPorts.allPiDevices(IndexNumPI).GasPressure & " " & ComPorts.allGiDevices(IndexNumPI).PressureUnits
                FlowAlarm(ind).Text = ComPorts.allPiDevices(IndexNumPI).FlowAlarmReading
                TempAlarm(ind).Text = ComPorts.allPiDevices(IndexNumPI).TempAlarmReading
                PresAlarm(ind).Text = ComPorts.allPiDevices(IndexNumPI).PresAlarmReading
                DiagEvents(ind).Text = ComPorts.allPiDevices(IndexNumPI).AlarmEventReg
                ' The event register is a hex string. Prefixing "&H" lets CInt parse it, so "0000"
                ' gives 0 (black) and "0010" gives 16 (red). An empty string keeps the previous
                ' colour. Text that is not valid hex makes CInt throw.
                If Len(ComPorts.allPiDevices(IndexNumPI).AlarmEventReg) > 0 Then
                    If CInt("&H" & ComPorts.allPiDevices(IndexNumPI).AlarmEventReg) > 0 Then
                        DiagEvents(ind).ForeColor = Color.Red
                    Else
                        DiagEvents(ind).ForeColor = Color.Black
                    End If
                End If
                DiagSysEvents(ind).Text = ComPorts.allPiDevices(IndexNumPI).DiagnosticEventReg
                If Len(ComPorts.allPiDevices(IndexNumPI).DiagnosticEventReg) > 0 Then
                    If CInt("&H" & ComPorts.allPiDevices(IndexNumPI).DiagnosticEventReg) > 0 Then
                        DiagSysEvents(ind).ForeColor = Color.Red
                    Else
                        DiagSysEvents(ind).ForeColor = Color.Black
                    End If
                End If

                ' Only "L", "H" or "N" paint the reading red and show the alarm button as "E". Any
                ' other non-empty reading paints it black and shows "D". An empty reading leaves
                ' both controls as they were. The temperature and pressure blocks below follow the
                ' same rule.
                If Len(ComPorts.allPiDevices(IndexNumPI).FlowAlarmReading) > 0 Then
                    If ComPorts.allPiDevices(IndexNumPI).FlowAlarmReading = "L" Or _
                    ComPorts.allPiDevices(IndexNumPI).FlowAlarmReading = "H" Or _
                    ComPorts.allPiDevices(IndexNumPI).FlowAlarmReading = "N" Then
                        FlowAlarm(ind).ForeColor = Color.Red
                        AlmOnOff(ind).BackColor = Color.GreenYellow
                        AlmOnOff(ind).Text = "E"
                    Else
                        FlowAlarm(ind).ForeColor = Color.Black
                        AlmOnOff(ind).BackColor = Color.Red
                        AlmOnOff(ind).Text = "D"
                    End If
                End If

                If Len(ComPorts.allPiDevices(IndexNumPI).TempAlarmReading) > 0 Then
                    If ComPorts.allPiDevices(IndexNumPI).TempAlarmReading = "L" Or _
                    ComPorts.allPiDevices(IndexNumPI).TempAlarmReading = "H" Or _
                    ComPorts.allPiDevices(IndexNumPI).TempAlarmReading = "N" Then
                        TempAlarm(ind).ForeColor = Color.Red
                        TAlmOnOff(ind).BackColor = Color.GreenYellow
                        TAlmOnOff(ind).Text = "E"
                    Else
                        TempAlarm(ind).ForeColor = Color.Black
                        TAlmOnOff(ind).BackColor = Color.Red
                        TAlmOnOff(ind).Text = "D"
                    End If
                End If

                If Len(ComPorts.allPiDevices(IndexNumPI).PresAlarmReading) > 0 Then
                    If ComPorts.allPiDevices(IndexNumPI).PresAlarmReading = "L" Or _
                    ComPorts.allPiDevices(IndexNumPI).PresAlarmReading = "H" Or _
                    ComPorts.allPiDevices(IndexNumPI).PresAlarmReading = "N" Then
                        PresAlarm(ind).ForeColor = Color.Red
                        PAlmOnOff(ind).BackColor = Color.GreenYellow
                        PAlmOnOff(ind).Text = "E"
                    Else
                        PresAlarm(ind).ForeColor = Color.Black
                        PAlmOnOff(ind).BackColor = Color.Red
                        PAlmOnOff(ind).Text = "D"
                    End If
                End If

            End If

            '***********Alarm Log Record*************************************
            If AlarmLogFileOpened Then

                ' Everything below is edge-triggered against the per-device hold and latch fields,
                ' so a status that stays the same is logged once, not once per refresh.
                If AllPIallRead Then

                    '******************Alarm Flow************

                    If ComPorts.allPiDevices(IndexNumPI).FlowAlarmStatusHold <> ComPorts.allPiDevices(IndexNumPI).FlowAlarmReading Then

                        ' Each record is tab-separated: device number (one-based), timestamp, a
                        ' label and the new value, for example "Device: 3", the time, " Flow
                        ' Alarm: " and "H".
                        Device = ("Device: " & (IndexNumPI + 1).ToString()) & vbTab
                        Device = Device & DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab
                        Device = Device & " Flow Alarm: " & vbTab & ComPorts.allPiDevices(IndexNumPI).FlowAlarmReading
                        ALsw.WriteLine(Device)

                        ' Copying the reading into the hold field stops the same status from being
                        ' logged again until the reading changes. Whatever the hold held before
                        ' the first comparison decides whether the first status is logged.
                        ComPorts.allPiDevices(IndexNumPI).FlowAlarmStatusHold = ComPorts.allPiDevices(IndexNumPI).FlowAlarmReading
                    End If
                    '******************Alarm TExperatore************
                    If ComPorts.allPiDevices(IndexNumPI).TempAlarmStatusHold <> ComPorts.allPiDevices(IndexNumPI).TempAlarmReading Then

                        ' Same record layout as the flow alarm, with a temperature label.
                        Device = ("Device: " & (IndexNumPI + 1).ToString()) & vbTab
                        Device = Device & DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab
                        Device = Device & " Temp Alarm: " & vbTab & ComPorts.allPiDevices(IndexNumPI).TempAlarmReading
                        ALsw.WriteLine(Device)

                        ' Updated only after the line is written, so a status is logged once per
                        ' change.
                        ComPorts.allPiDevices(IndexNumPI).TempAlarmStatusHold = ComPorts.allPiDevices(IndexNumPI).TempAlarmReading
                    End If
                    '******************Alarm Preasure************
                    If ComPorts.allPiDevices(IndexNumPI).PresAlarmStatusHold <> ComPorts.allPiDevices(IndexNumPI).PresAlarmReading Then

                        ' Same record layout, labelled for pressure.
                        Device = ("Device: " & (IndexNumPI + 1).ToString()) & vbTab
                        Device = Device & DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab
                        Device = Device & " Presp Alarm: " & vbTab & ComPorts.allPiDevices(IndexNumPI).PresAlarmReading
                        ALsw.WriteLine(Device)

                        ComPorts.allPiDevices(IndexNumPI).PresAlarmStatusHold = ComPorts.allPiDevices(IndexNumPI).PresAlarmReading
                    End If
                    '******************Total 1 check************
                    If ComPorts.allGiDevices(IndexNumPI).Total1Mode = "E" Then
                        ' Limit checks run only when Total1Mode is "E" and a positive limit is
                        ' set. A limit of 0 or below turns this check off.
                        If ComPorts.allGiDevices(IndexNumPI).Total1VolLimit > 0 Then
                            ' Val reads the leading number of the reading string, and non-numeric
                            ' text gives 0. With a limit of 1000, a reading of "1000.5" logs one
                            ' line and sets the latch. Later readings such as 1200 log nothing
                            ' while the latch is set.
                            If Val(ComPorts.allPiDevices(IndexNumPI).Total1Reading) >= ComPorts.allGiDevices(IndexNumPI).Total1VolLimit And ComPorts.allPiDevices(IndexNumPI).Total1HitLimit = False Then
                                Device = ("Device: " & (IndexNumPI + 1).ToString()) & vbTab
                                Device = Device & DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab
                                Device = Device & " Total#1: " & vbTab & ComPorts.allPiDevices(IndexNumPI).Total1Reading
                                ALsw.WriteLine(Device)

                                ComPorts.allPiDevices(IndexNumPI).Total1HitLimit = True
                            End If
                            ' The latch clears only when the reading falls back below the limit
                            ' (for example to 0 after the totalizer is reset). Then the next
                            ' crossing is logged again. A reading equal to the limit keeps the
                            ' latch set.
                            If ComPorts.allPiDevices(IndexNumPI).Total1HitLimit = True Then
                                If Val(ComPorts.allPiDevices(IndexNumPI).Total1Reading) < ComPorts.allGiDevices(IndexNumPI).Total1VolLimit Then
                                    ComPorts.allPiDevices(IndexNumPI).Total1HitLimit = False
                                End If
                            End If
                        End If
                    End If
                    '******************Total 2 check************
                    If ComPorts.allGiDevices(IndexNumPI).Total2Mode = "E" Then
                        ' Same positive-limit rule as totalizer 1, using the second totalizer's
                        ' mode, limit and latch.
                        If ComPorts.allGiDevices(IndexNumPI).Total2VolLimit > 0 Then
                            ' Same one-shot crossing logic as totalizer 1: a line is logged only
                            ' on the refresh where the reading first reaches Total2VolLimit.
                            If Val(ComPorts.allPiDevices(IndexNumPI).Total2Reading) >= ComPorts.allGiDevices(IndexNumPI).Total2VolLimit And ComPorts.allPiDevices(IndexNumPI).Total2HitLimit = False Then
                                Device = ("Device: " & (IndexNumPI + 1).ToString()) & vbTab
                                Device = Device & DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab
                                Device = Device & " Total#2: " & vbTab & ComPorts.allPiDevices(IndexNumPI).Total2Reading
                                ALsw.WriteLine(Device)

                                ComPorts.allPiDevices(IndexNumPI).Total2HitLimit = True
                            End If
                            ' Re-arms the totalizer 2 alarm once its reading drops back below the
                            ' limit.
                            If ComPorts.allPiDevices(IndexNumPI).Total2HitLimit = True Then
                                If Val(ComPorts.allPiDevices(IndexNumPI).Total2Reading) < ComPorts.allGiDevices(IndexNumPI).Total2VolLimit Then
                                    ComPorts.allPiDevices(IndexNumPI).Total2HitLimit = False
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        Next ind

        ' Global requests override whatever the per-row alarm logic above just set, because they
        ' are applied after the row loop in the same refresh.
        If GlobalAlarmRequest <> "" Then

            For i = 0 To TotalPIDev - 1

                If GlobalAlarmRequest = "D" Then
                    AlmOnOff(i).BackColor = Color.Red
                    AlmOnOff(i).Text = "D"
                ElseIf GlobalAlarmRequest = "E" Then
                    AlmOnOff(i).BackColor = Color.GreenYellow
                    AlmOnOff(i).Text = "E"
                End If

            Next i

            ' Clearing the request makes this a one-shot override. Later refreshes use the per-row
            ' alarm readings again.
            GlobalAlarmRequest = ""
        End If

        ' Temperature alarm column; same apply-then-clear pattern as the flow alarm request.
        If GlobalTAlarmRequest <> "" Then
            For i = 0 To TotalPIDev - 1

                If GlobalTAlarmRequest = "D" Then
                    TAlmOnOff(i).BackColor = Color.Red
                    TAlmOnOff(i).Text = "D"
                ElseIf GlobalTAlarmRequest = "E" Then
                    TAlmOnOff(i).BackColor = Color.GreenYellow
                    TAlmOnOff(i).Text = "E"
                End If

            Next i

            GlobalTAlarmRequest = ""
        End If

        ' Pressure alarm column; same apply-then-clear pattern.
        If GlobalPAlarmRequest <> "" Then
            For i = 0 To TotalPIDev - 1

                If GlobalPAlarmRequest = "D" Then
                    PAlmOnOff(i).BackColor = Color.Red
                    PAlmOnOff(i).Text = "D"
                ElseIf GlobalPAlarmRequest = "E" Then
                    PAlmOnOff(i).BackColor = Color.GreenYellow
                    PAlmOnOff(i).Text = "E"
                End If

            Next i

            GlobalPAlarmRequest = ""
        End If

        ' Totalizer 1 buttons have no per-row logic above, so this request is the only code here
        ' that changes them.
        If GlobalTotalizerRequest <> "" Then
            For i = 0 To TotalPIDev - 1

                If GlobalTotalizerRequest = "D" Then
                    Tot1OnOff(i).BackColor = Color.Red
                    Tot1OnOff(i).Text = "D"
                ElseIf GlobalTotalizerRequest = "E" Then
                    Tot1OnOff(i).BackColor = Color.GreenYellow
                    Tot1OnOff(i).Text = "E"
                End If

            Next i
            ' The status text combines the request letter with the start-at-flow setting of device
            ' CurDevIndexTmp, for example "T:E,5%FS" when that setting is 5.
            ToolStripStatusLabel15.Text = "T:" & GlobalTotalizerRequest & "," & _
                                        ComPorts.allGiDevices(CurDevIndexTmp).StartTotal1atFlow & "%FS"
            GlobalTotalizerRequest = ""
        End If

        ' Totalizer 2 buttons follow the same apply-then-clear pattern as totalizer 1.
        If GlobalTotalizer2Request <> "" Then
            For i = 0 To TotalPIDev - 1

                If GlobalTotalizer2Request = "D" Then
                    Tot2OnOff(i).BackColor = Color.Red
                    Tot2OnOff(i).Text = "D"
                ElseIf GlobalTotalizer2Request = "E" Then
                    Tot2OnOff(i).BackColor = Color.GreenYellow
                    Tot2OnOff(i).Text = "E"
                End If

            Next i
            ' Writes to the same status label as the totalizer 1 request, with the second
            ' start-at-flow setting.
            ToolStripStatusLabel15.Text = "T:" & GlobalTotalizer2Request & "," & _
                                        ComPorts.allGiDevices(CurDevIndexTmp).StartTotal2atFlow & "%FS"
            GlobalTotalizer2Request = ""
        End If

        ' The table is returned empty; callers get the refreshed data from the controls and the
        ' log file.
        Return AllPITable

    End Function

    ''' <summary>
    ''' On each tick, builds one PI log line from the current readings of every row. The line is
    ''' written only when the log is open, recording is active and the stream exists.
    ''' </summary>
    Private Sub tmrAllPIRecord_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrAllPIRecord.Tick

        Const Mask As Integer = 1
        Dim Test1 As Integer
        Dim result As Integer
        Dim RecCount As Integer
        Dim RecString As String
        Dim RecLeadString As String
        Dim tmp As Integer
        Dim StLenghtTmp As Integer
        Dim PlvFl As Integer
        Dim PlvFlSt As Integer

        ' All three conditions must hold. If the file is marked open and recording is active but
        ' PIlogStream is Nothing, the Else branch shows a message box on every tick.
        If PILogFileOpened = True Then
            If AllPILogRecActive = True Then
                If PIlogStream IsNot Nothing Then
                    RecCount = 0
                    RecString = ""
                    ' Every line starts with the tick time and one tab. The record fields follow.
                    RecLeadString = DateTime.Now.ToString("MM/dd/yyyy HH:mm:ss") & vbTab
                    ' Fields are written device by device, and within each device in bit order 0
                    ' to 5. The column layout therefore depends on both TotalPIDev and
                    ' savedPIlogMask.
                    For tmp = 0 To TotalPIDev - 1
                        PlvFlSt = 0
                        For PlvFl = 0 To 5
                            ' Shifting 1 left by 0 to 5 gives the masks 1, 2, 4, 8, 16 and 32, one
                            ' per loggable field.
                            Test1 = Mask << PlvFl
                            '--------Compare bit value-----------------------
                            result = Test1 And savedPIlogMask
                            ' The And leaves the tested bit alone. With savedPIlogMask = 5 (binary
                            ' 101), bits 0 and 2 pass, so each device logs mass flow and totalizer
                            ' 1.
                            If result > 0 Then

                                ' Bit 0 logs mass flow, 1 volume flow, 2 totalizer 1, 3 totalizer
                                ' 2, 4 gas temperature and 5 gas pressure. Each value is written
                                ' without its units.
                                Select Case (PlvFl)
                                    Case 0
                                        StLenghtTmp = Len(ComPorts.allPiDevices(AllPIDevIndexes(tmp)).MassFlow)
                                        RecString = RecString & ComPorts.allPiDevices(AllPIDevIndexes(tmp)).MassFlow
                                        ' Padding depends on the value's length and
                                        ' TotalRecPVNumber. Below 9 characters: three tabs when
                                        ' TotalRecPVNumber is 1, otherwise two. At 9 or more: two
                                        ' or one. For example, "12.345" (6 characters) with
                                        ' TotalRecPVNumber = 2 is followed by two tabs.
                                        If TotalRecPVNumber = 1 Then
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab & vbTab
                                            End If
                                        ElseIf TotalRecPVNumber = 2 Then
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab
                                            End If

                                        Else
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab
                                            End If
                                        End If

                                    Case 1
                                        ' Volume flow uses the same length and TotalRecPVNumber
                                        ' padding rule as mass flow.
                                        StLenghtTmp = Len(ComPorts.allPiDevices(AllPIDevIndexes(tmp)).VolFlow)
                                        RecString = RecString & ComPorts.allPiDevices(AllPIDevIndexes(tmp)).VolFlow
                                        If TotalRecPVNumber = 1 Then
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab & vbTab
                                            End If
                                        ElseIf TotalRecPVNumber = 2 Then
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab
                                            End If

                                        Else
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab
                                            End If
                                        End If

                                    Case 2
                                        ' Totalizer 1 reading; same padding rule.
                                        StLenghtTmp = Len(ComPorts.allPiDevices(AllPIDevIndexes(tmp)).Total1Reading)
                                        RecString = RecString & ComPorts.allPiDevices(AllPIDevIndexes(tmp)).Total1Reading
                                        If TotalRecPVNumber = 1 Then
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab & vbTab
                                            End If
                                        ElseIf TotalRecPVNumber = 2 Then
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab
                                            End If
                                        Else
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab
                                            End If
                                        End If

                                    Case 3
                                        ' Totalizer 2 reading; same padding rule.
                                        StLenghtTmp = Len(ComPorts.allPiDevices(AllPIDevIndexes(tmp)).Total2Reading)
                                        RecString = RecString & ComPorts.allPiDevices(AllPIDevIndexes(tmp)).Total2Reading
                                        If TotalRecPVNumber = 1 Then
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab & vbTab
                                            End If
                                        ElseIf TotalRecPVNumber = 2 Then
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab
                                            End If
                                        Else
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab
                                            End If
                                        End If

                                    Case 4
                                        ' Gas temperature; same padding rule.
                                        StLenghtTmp = Len(ComPorts.allPiDevices(AllPIDevIndexes(tmp)).GasTemperature)
                                        RecString = RecString & ComPorts.allPiDevices(AllPIDevIndexes(tmp)).GasTemperature
                                        If TotalRecPVNumber = 1 Then
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab & vbTab
                                            End If
                                        ElseIf TotalRecPVNumber = 2 Then
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab
                                            End If
                                        Else
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab
                                            End If
                                        End If

                                    Case 5
                                        ' Gas pressure; same padding rule.
                                        StLenghtTmp = Len(ComPorts.allPiDevices(AllPIDevIndexes(tmp)).GasPressure)
                                        RecString = RecString & ComPorts.allPiDevices(AllPIDevIndexes(tmp)).GasPressure
                                        If TotalRecPVNumber = 1 Then
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab & vbTab
                                            End If
                                        ElseIf TotalRecPVNumber = 2 Then
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab
                                            End If
                                        Else
                                            If StLenghtTmp < 9 Then
                                                RecString = RecString & vbTab & vbTab
                                            Else
                                                RecString = RecString & vbTab
                                            End If
                                        End If

                                End Select
                                ' Counts the fields appended in this tick, across all devices.
                                RecCount = RecCount + 1
                                PlvFlSt = PlvFlSt + 1
                            End If

                        Next PlvFl
                    Next tmp
                    ' If no fields were appended (no rows, or none of mask bits 0 to 5 set),
                    ' nothing is written, so the log gets no timestamp-only lines.
                    If RecCount > 0 Then
                        RecString = RecLeadString & RecString
                        ' The line ends with the padding tabs of its last field. WriteLine then
                        ' adds the line terminator.
                        PIsw.WriteLine(RecString)
                    End If
                Else
                    ' Shown when the log is marked open and recording is active but PIlogStream is
                    ' Nothing. PILogFileName gives the path that was expected.
                    MessageBox.Show("Error when writing to File: " & PILogFileName & _
                                    "   File does not exist!")
                End If
            End If
        End If
    End Sub

End Class
