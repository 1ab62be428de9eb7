' Parses the device's replies to Total 1 commands and applies them to the program's state. The
' handler is chosen by the first argument of the command that was sent (myCommandInfo), not by the
' reply text, and the reply is then checked for the prefix that command should produce. Parsed
' values go into the per-device records in allGiDevices and allPiDevices at MainForm.CurDevInd, or
' at AllPI_TM1_Index during all-device polling. They are copied to MainForm's status bar and grid,
' and to Total1Panel when it is open. Some replies also restart MainForm's sync and polling
' timers, which is how the next query in a sequence is started.
Imports System.IO 'Library for file I/O
Imports System.IO.Ports 'Library for using comports
Imports System.Threading 'Multithread library
Imports System.Timers
Imports System.Data.OleDb
Imports System.Windows.Forms.DataVisualization.Charting


Imports Microsoft.VisualBasic.PowerPacks

Partial Public Class ComPorts

#Region "Variables"
    '==========================================

    ' Command data
    '==============================
#End Region

#Region "Message processing routines"
    ' Implement the device-specific logic to process the T - commands fromm the IMV128 device
    '=========================================================================================


    Friend Function Process_T_MessageOld(ByVal Reply As String) As Boolean

        ' Check for #1 in the reply Data Field and see if it is the same as requested
        Dim TmpStr As String = ""
        Dim TmpStr1 As String
        Dim TmpStr2 As String
        Dim pos1, pos2 As Integer
        ' Counts the reply fields that were parsed and applied; each case sets ExpectedLoopCounter
        ' to its own field count, and both start at 0.
        Dim LoopCounter As Integer
        Dim ExpectedLoopCounter As Integer
        Dim DelimiterChar As String = ""
        Dim TotalPanelClosed1, TotalPanelClosed2 As Boolean
        Dim ReplyArg As String

        ' The result starts as False and only the counter check at the end sets it True, so every
        ' Exit Function path reports failure.
        Process_T_MessageOld = False
        ' Only the "s" branch reassigns this, so the "w" branch still splits its reply on ":".
        DelimiterChar = ":"
        TotalPanelClosed1 = False
        TotalPanelClosed2 = False
        ' The open state of the panel is read once here; every later write to Total1Panel is
        ' guarded by this flag, so replies handled while the panel is closed only update the
        ' device records and MainForm.
        If Total1Panel.panelInstance Is Nothing Then
            TotalPanelClosed1 = True
        Else
            TotalPanelClosed1 = False
        End If
        If Total2Panel.panelInstance Is Nothing Then
            TotalPanelClosed2 = True
        Else
            TotalPanelClosed2 = False
        End If

        ' The reply is interpreted according to the pending command's first argument; a reply that
        ' does not match the expected prefix for that argument is logged and rejected.
        ReplyArg = myCommandInfo.Arguments(0)
        Select Case ReplyArg
            Case "s"
                ' Total 1 settup
                '================================
                If (myCommandInfo.NumOfArg = 1) Then
                    ' Three fields are counted: mode, volume limit and output delay. The flow
                    ' field is parsed but not counted.
                    ExpectedLoopCounter = 3
                    ' Worked trace: "TS:E,50,100,E" gives prefix "TS", then mode "E", flow 50,
                    ' volume limit 100 and delay "E", ending with LoopCounter 3 and a result of
                    ' True.
                    pos1 = InStr(Reply, DelimiterChar)
                    If (pos1 > 0) Then
                        TmpStr = Left(Reply, pos1 - 1)
                        If (TmpStr = "TS") Then
                            TmpStr1 = Mid(Reply, pos1 + 1)

                            '--- Total 1 Mode
                            DelimiterChar = ","
                            ' Each field is cut from the front of TmpStr1 with Mid(pos1 + 1), so
                            ' pos1 always refers to the current remainder, not to the whole reply.
                            pos1 = InStr(TmpStr1, DelimiterChar)
                            If (pos1 > 0) Then
                                TmpStr = Left(TmpStr1, pos1 - 1)
                                ' The mode is stored in both branches. The status label is only
                                ' overwritten outside sync-all, or when the device being synced is
                                ' the one on display (CurDevIndexTmp).
                                If (MainForm.SyncAllActive = False) Then
                                    allGiDevices(MainForm.CurDevInd).Total1Mode = TmpStr
                                    MainForm.ToolStripStatusLabel15.Text = "T:" & TmpStr
                                Else
                                    allGiDevices(MainForm.CurDevInd).Total1Mode = TmpStr
                                    If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                        MainForm.ToolStripStatusLabel15.Text = "T:" & TmpStr
                                    End If
                                End If
                                If (Not TotalPanelClosed1) Then
                                    ' Only "E" selects RadioButton1; any other mode text,
                                    ' including "D", selects RadioButton2.
                                    If (TmpStr = "E") Then
                                        Total1Panel.GetInstance.RadioButton1.Checked = True
                                    Else
                                        Total1Panel.GetInstance.RadioButton1.Checked = False
                                        Total1Panel.GetInstance.RadioButton2.Checked = True
                                    End If
                                End If
                                ' A TS reply completes a single-device sync: the flag is cleared
                                ' and the menu and toolbar are re-enabled. If PI updates are
                                ' running, polling resumes for one device, with the current
                                ' flow-alarm reading saved as the baseline.
                                If (MainForm.SyncCurrentActive) Then
                                    MainForm.SyncCurrentActive = False
                                    MainForm.MenuStrip1.Enabled = True
                                    MainForm.ToolStrip1.Enabled = True
                                    If (MainForm.RunPIupdateActive) Then
                                        MainForm.TotalPIDev = 1
                                        MainForm.tmrPIRead.Enabled = True
                                        MainForm.tmrPIRead.Start()
                                        MainForm.FAlarmStatusHold = allPiDevices(MainForm.CurDevInd).FlowAlarmReading
                                    End If
                                End If
                                ' During sync-all, the reply marks the device as present on the
                                ' bus. It also resets the device's alarm baseline and both
                                ' total-limit flags, then restarts tmrSincAll so the next device
                                ' can be queried.
                                If (MainForm.SyncAllActive) Then
                                    allPiDevices(MainForm.CurDevInd).ActuallyOnBus = True
                                    allPiDevices(MainForm.CurDevInd).FlowAlarmStatusHold = allPiDevices(MainForm.CurDevInd).FlowAlarmReading
                                    allPiDevices(MainForm.CurDevInd).Total1HitLimit = False
                                    allPiDevices(MainForm.CurDevInd).Total2HitLimit = False
                                    MainForm.tmrSincAll.Start()
                                End If

                                ' Drops the mode field; with the trace above, TmpStr1 becomes
                                ' "50,100,E" and LoopCounter becomes 1.
                                TmpStr1 = Mid(TmpStr1, pos1 + 1)
                                LoopCounter = LoopCounter + 1

                                ' Both
                                '--- Total 1 Flow (Hig Flow Limit in Engineering units USER/L,M,USG,%FS)
                                pos1 = InStr(TmpStr1, DelimiterChar)
                                If (pos1 > 0) Then
                                    TmpStr = Left(TmpStr1, pos1 - 1)
                                    If (MainForm.SyncAllActive = False) Then
                                        allGiDevices(MainForm.CurDevInd).StartTotal1atFlow = Val(TmpStr)
                                        MainForm.ToolStripStatusLabel15.Text = "T:" & allGiDevices(MainForm.CurDevInd).Total1Mode & "," & allGiDevices(MainForm.CurDevInd).StartTotal1atFlow & "%FS"
                                    Else
                                        allGiDevices(MainForm.CurDevInd).StartTotal1atFlow = Val(TmpStr)
                                        If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                            MainForm.ToolStripStatusLabel15.Text = "T:" & allGiDevices(MainForm.CurDevInd).Total1Mode & "," & allGiDevices(MainForm.CurDevInd).StartTotal1atFlow & "%FS"
                                        End If
                                    End If
                                    If (Not TotalPanelClosed1) Then
                                        Total1Panel.GetInstance.txtAlarmHFL.Text = allGiDevices(MainForm.CurDevInd).StartTotal1atFlow
                                    End If

                                    TmpStr1 = Mid(TmpStr1, pos1 + 1)
                                    ' Both
                                    '--- Total 1 Volume Alarm Limit (UNITS/,L,M,USG,PUL,UD)
                                    pos1 = InStr(TmpStr1, DelimiterChar)
                                    ' A comma must follow the volume-limit field, so the delay
                                    ' field must be present. For example, "TS:E,50,100" stops here
                                    ' with LoopCounter at 1 and returns False.
                                    If (pos1 > 0) Then
                                        TmpStr = Left(TmpStr1, pos1 - 1)
                                        LoopCounter = LoopCounter + 1

                                        ' Total 1 Volume Units (LRC, USER, %*s, L, M, USG)
                                        TmpStr2 = TmpStr1
                                        ' "/" is only used to split MassFlowUnits; nothing later
                                        ' in this branch searches with DelimiterChar.
                                        DelimiterChar = "/"
                                        allGiDevices(MainForm.CurDevInd).Total1VolLimit = Val(TmpStr)
                                        If (Not TotalPanelClosed1) Then
                                            Total1Panel.GetInstance.txtAlarmLFL.Text = TmpStr
                                            ' The volume unit label is the part of the device's
                                            ' mass flow units before "/", for example "USG/M"
                                            ' gives "USG". Text without a slash that equals "USER
                                            ' " exactly (two trailing spaces) shows "UD"; any
                                            ' other text without a slash shows "%*s".
                                            TmpStr1 = allGiDevices(MainForm.CurDevInd).MassFlowUnits
                                            pos2 = InStr(TmpStr1, DelimiterChar)
                                            If (pos2 > 0) Then
                                                TmpStr = Left(TmpStr1, pos2 - 1)
                                                Total1Panel.GetInstance.lblTVEU.Text = TmpStr
                                                Total1Panel.GetInstance.lblLFU.Text = TmpStr
                                            Else
                                                If (TmpStr1 = "USER  ") Then
                                                    Total1Panel.GetInstance.lblTVEU.Text = "UD"
                                                    Total1Panel.GetInstance.lblLFU.Text = "UD"
                                                Else
                                                    Total1Panel.GetInstance.lblTVEU.Text = "%*s"
                                                    Total1Panel.GetInstance.lblLFU.Text = "%*s"
                                                End If
                                            End If
                                        End If
                                        ' TmpStr1 is restored and pos1 still marks the comma after
                                        ' the volume limit, so all remaining text, including any
                                        ' further commas, becomes the delay value.
                                        TmpStr1 = TmpStr2
                                        TmpStr = Mid(TmpStr1, pos1 + 1)
                                        LoopCounter = LoopCounter + 1

                                        ' Both
                                        '--- Total 1 Output Delay
                                        allGiDevices(MainForm.CurDevInd).Total1PODelay = TmpStr
                                        If (Not TotalPanelClosed1) Then
                                            If (allGiDevices(MainForm.CurDevInd).Total1PODelay = "E") Then
                                                Total1Panel.GetInstance.CheckBox1.Checked = True
                                            Else
                                                Total1Panel.GetInstance.CheckBox1.Checked = False
                                            End If
                                        End If
                                    Else
                                        ' These diagnostic paths leave LoopCounter below 3, so the
                                        ' function returns False.
                                        Console.WriteLine("Third delimiter is missing")
                                    End If
                                Else
                                    Console.WriteLine("Second ',' delimiter is missing")
                                End If
                            Else
                                Console.WriteLine("First ',' delimiter is missing")
                            End If
                        Else
                            Console.WriteLine("Wrong argument #1")
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                    ' Leaves with the initial False result.
                    Exit Function
                End If

            Case "E", "D"
                ' Enable/Disable Total 1/2
                '==========================
                If (myCommandInfo.NumOfArg = 1) Then
                    ExpectedLoopCounter = 1

                    ' Only the exact replies "TD" and "TE" are accepted, so TmpStr is always a
                    ' single letter here and the length check below always passes.
                    If (Reply = "TD" Or Reply = "TE") Then
                        TmpStr = Mid(Reply, 2)

                        If (Len(TmpStr) > 0) Then
                            ' In all-device polling, a TD or TE reply is only applied when
                            ' AllPI_TM1_Request is pending. It updates device AllPI_TM1_Index and
                            ' grid row AllPI_TM1_RawIndex, then clears the flag. Without a pending
                            ' request nothing is stored, but the reply is still counted as
                            ' processed.
                            If (MainForm.RunAllPIupdateActive) Then
                                If (MainForm.AllPI_TM1_Request) Then
                                    allGiDevices(MainForm.AllPI_TM1_Index).Total1Mode = TmpStr ' = "D" or "E"
                                    If (TmpStr = "D") Then
                                        MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).BackColor = Color.Red
                                        MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).Text = "D"
                                    Else
                                        MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).BackColor = Color.GreenYellow
                                        MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).Text = "E"
                                    End If
                                    ' The status bar is refreshed only if the updated device is
                                    ' the one currently shown.
                                    If (MainForm.CurDevIndexTmp = MainForm.AllPI_TM1_Index) Then
                                        MainForm.ToolStripStatusLabel15.Text = "T:" & allGiDevices(MainForm.AllPI_TM1_Index).Total1Mode & "," & allGiDevices(MainForm.AllPI_TM1_Index).StartTotal1atFlow & "%FS"
                                    End If
                                    MainForm.AllPI_TM1_Request = False
                                End If
                            Else
                                ' Outside all-device polling, the current device receives the mode
                                ' and the status bar is always refreshed.
                                allGiDevices(MainForm.CurDevInd).Total1Mode = TmpStr ' = "D" or "E"
                                MainForm.ToolStripStatusLabel15.Text = "T:" & allGiDevices(MainForm.CurDevInd).Total1Mode & "," & allGiDevices(MainForm.CurDevInd).StartTotal1atFlow & "%FS"
                            End If
                            ' The panel shows the record at CurDevInd, which during all-device
                            ' polling may not be the AllPI_TM1_Index record just updated.
                            If (Not TotalPanelClosed1) Then
                                If (allGiDevices(MainForm.CurDevInd).Total1Mode = "E") Then
                                    Total1Panel.GetInstance.RadioButton1.Checked = True
                                Else
                                    Total1Panel.GetInstance.RadioButton1.Checked = False
                                    Total1Panel.GetInstance.RadioButton2.Checked = True
                                End If
                            End If
                            ' The single-device PI view uses row 0 of Tot1OnOff; this is skipped
                            ' while a single-device sync is running.
                            If (MainForm.RunPIupdateActive) Then
                                If (Not MainForm.SyncCurrentActive) Then
                                    If (TmpStr = "D") Then
                                        MainForm.Tot1OnOff(0).BackColor = Color.Red
                                        MainForm.Tot1OnOff(0).Text = "D"
                                    Else
                                        MainForm.Tot1OnOff(0).BackColor = Color.GreenYellow
                                        MainForm.Tot1OnOff(0).Text = "E"
                                    End If
                                End If
                            End If
                            LoopCounter = LoopCounter + 1
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Command is not: T,E or T,D")
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

            Case "r"
                ' Total 1 Reading
                '======================
                If (myCommandInfo.NumOfArg = 1) Then
                    ExpectedLoopCounter = 1

                    ' The reading is stored as the raw reply text, not converted to a number.
                    If (Len(Reply) > 0) Then
                        allPiDevices(MainForm.CurDevInd).Total1Reading = Reply
                        If (Not TotalPanelClosed1) Then
                            Total1Panel.GetInstance.lblToalReading.Text = Reply
                        End If

                        ' If single-device PI updates are running, their timer is restarted for
                        ' the next poll. Otherwise, unless all-device polling is active, the PI
                        ' display is taken down: the timer is disabled, the panels are hidden, the
                        ' form is narrowed to 825, and the event holds are zeroed.
                        If (MainForm.RunPIupdateActive) Then
                            MainForm.tmrPIRead.Start()
                        Else
                            If (Not MainForm.RunAllPIupdateActive) Then
                                MainForm.txtEvRegister.Visible = False
                                MainForm.txtDiagEventsReg.Visible = False
                                MainForm.tmrPIRead.Enabled = False
                                MainForm.Width = 825
                                MainForm.lblPIData.Visible = False
                                MainForm.lblDEventsList.Visible = False
                                MainForm.lblDERlist.Visible = False
                                MainForm.cmdResetDER.Visible = False
                                MainForm.cmdResetDiagEventsReg.Visible = False
                                MainForm.EventCodeHold = 0
                                MainForm.DiagEventCodeHold = 0
                                MainForm.btnPILogControl.Enabled = False
                            End If
                        End If

                        ' Moves on to the next device only when all-device polling is active and
                        ' every device has been synchronized.
                        If (MainForm.RunAllPIupdateActive) Then
                            If (MainForm.AllDevSynchronized) Then
                                ' The PI table is rebuilt between SuspendLayout and ResumeLayout,
                                ' so the layout is recalculated once instead of after each change.
                                MainForm.TableLayoutPanel1.SuspendLayout()
                                MainForm.PITable = MainForm.GetAllPITable
                                MainForm.TableLayoutPanel1.ResumeLayout()

                                ' Set all Device numbers the same color
                                Dim DefColor As Color = MainForm.TagName(0).BackColor
                                For i As Integer = 0 To MainForm.TableLayoutPanel1.RowCount - 1
                                    MainForm.DeviceNum(i).BackColor = DefColor
                                    MainForm.DeviceNum(i).ForeColor = Color.Black
                                Next

                                ' Set the current device number in Blue
                                MainForm.DeviceNum(MainForm.AllDev).BackColor = Color.Blue
                                MainForm.DeviceNum(MainForm.AllDev).ForeColor = Color.White

                                ' The log button is placed 14 pixels below the bottom of the
                                ' table, so it follows the table's height.
                                Dim xx As Integer = MainForm.TableLayoutPanel1.Location.Y + MainForm.TableLayoutPanel1.Height + 14

                                MainForm.btnPILogControl.Location = New System.Drawing.Point(14, xx)

                                ' Reset all PI Error counter
                                If (allPiDevices(MainForm.CurDevInd).AllPIErrorCounter > 0) Then
                                    allPiDevices(MainForm.CurDevInd).AllPIErrorCounter = 0
                                End If

                                ' Round robin: with TotalPIDev = 3, AllDev goes 0, 1, 2 and then
                                ' wraps to 0, and AllPIallRead is set True to mark a full pass.
                                If (MainForm.AllDev < MainForm.TotalPIDev - 1) Then
                                    MainForm.AllDev = MainForm.AllDev + 1
                                Else
                                    MainForm.AllDev = 0
                                    MainForm.AllPIallRead = True
                                End If
                                ' AllPIDevIndexes maps the polling position to an index in the
                                ' device arrays; the bus address for the next query is taken from
                                ' that record.
                                MainForm.CurDevInd = MainForm.AllPIDevIndexes(MainForm.AllDev)
                                MainForm.strCurrentAddress = allGiDevices(MainForm.CurDevInd).RS845Address

                                ' Use Flow Pi message to start reading next device
                                MainForm.tmrAllPIRead.Start()
                            End If
                        End If

                        LoopCounter = LoopCounter + 1
                    Else
                        ' error in reply format
                        Console.WriteLine("T,R reply is empty")
                        ' An empty reply returns False without touching any state.
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments for T,R command")
                End If

            Case "l"
                ' Total 1 Low Flow Alarm
                '========================
                If (myCommandInfo.NumOfArg = 2) Then
                    ' This command carries a value, hence two arguments, but the reply is only
                    ' checked for the "TL" prefix followed by a value.
                    ExpectedLoopCounter = 1

                    ' InStr finds the first "L", and Left keeps the L itself, so the prefix is
                    ' compared to "TL" with no separator. For example, "TL120" gives pos1 = 2,
                    ' prefix "TL" and value "120".
                    pos1 = InStr(Reply, "L")
                    If (pos1 > 0) Then
                        TmpStr = Left(Reply, pos1)

                        If (TmpStr = "TL") Then
                            TmpStr = Mid(Reply, pos1 + 1)

                            If (Len(TmpStr) > 0) Then
                                LoopCounter = LoopCounter + 1

                                '--- Total 1 Volume Alarm Limit (Low Flow Alarm in Engineering units (L,M,USG,PUL))
                                allGiDevices(MainForm.CurDevInd).Total1VolLimit = Val(TmpStr)
                                If (Not TotalPanelClosed1) Then
                                    Total1Panel.GetInstance.txtAlarmLFL.Text = allGiDevices(MainForm.CurDevInd).Total1VolLimit
                                End If
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Command is not: T,L")
                        End If
                    Else
                        Console.WriteLine("Delimiter 'L' is missing")
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

            Case "f"
                ' Total 1 High Flow Alarm
                '========================
                If (myCommandInfo.NumOfArg = 2) Then
                    ExpectedLoopCounter = 1

                    ' Same parsing as the "l" case but on "F": "TF80" stores 80 as
                    ' StartTotal1atFlow. The status bar is updated whatever the sync state.
                    pos1 = InStr(Reply, "F")
                    If (pos1 > 0) Then
                        TmpStr = Left(Reply, pos1)

                        If (TmpStr = "TF") Then
                            TmpStr = Mid(Reply, pos1 + 1)

                            If (Len(TmpStr) > 0) Then
                                LoopCounter = LoopCounter + 1

                                '--- Total 1 Flow (Hig Flow Limit in Engineering units USER/L,M,USG,%FS)
                                allGiDevices(MainForm.CurDevInd).StartTotal1atFlow = Val(TmpStr)
                                MainForm.ToolStripStatusLabel15.Text = "T:" & allGiDevices(MainForm.CurDevInd).Total1Mode & "," & allGiDevices(MainForm.CurDevInd).StartTotal1atFlow & "%FS"
                                If (Not TotalPanelClosed1) Then
                                    Total1Panel.GetInstance.txtAlarmHFL.Text = allGiDevices(MainForm.CurDevInd).StartTotal1atFlow
                                End If
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Command is not: T,F")
                        End If
                    Else
                        Console.WriteLine("Delimiter 'F' is missing")
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

            Case "w"
                ' Total 1 OP Control
                '====================
                If (myCommandInfo.NumOfArg = 2) Then
                    ExpectedLoopCounter = 1

                    ' DelimiterChar is still ":" here, so "TW:E" gives prefix "TW" and value "E".
                    pos1 = InStr(Reply, DelimiterChar)
                    If (pos1 > 0) Then
                        TmpStr = Left(Reply, pos1 - 1)

                        If (TmpStr = "TW") Then
                            TmpStr = Mid(Reply, pos1 + 1)

                            ' Reply format is TW:E
                            If (Len(TmpStr) > 0) Then
                                LoopCounter = LoopCounter + 1

                                ' Same rule as the TS delay field: "E" checks CheckBox1 and
                                ' anything else clears it.
                                allGiDevices(MainForm.CurDevInd).Total1PODelay = TmpStr
                                If (Not TotalPanelClosed1) Then
                                    If (allGiDevices(MainForm.CurDevInd).Total1PODelay = "E") Then
                                        Total1Panel.GetInstance.CheckBox1.Checked = True
                                    Else
                                        Total1Panel.GetInstance.CheckBox1.Checked = False
                                    End If
                                End If
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Command is not: T,W")
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

            Case "z"
                '   Total 1 Reset
                '======================
                If (myCommandInfo.NumOfArg = 1) Then
                    ' No fields are counted, so success depends on both counters staying 0; an
                    ' exact "TZ" returns True.
                    ExpectedLoopCounter = 0

                    If (Reply = "TZ") Then
                        ' The reset is stored as the text "0.0", matching the string readings
                        ' stored by the "r" case.
                        allPiDevices(MainForm.CurDevInd).Total1Reading = "0.0"
                        If (Not TotalPanelClosed1) Then
                            Total1Panel.GetInstance.lblToalReading.Text = "0.0"
                        End If
                    Else
                        Console.WriteLine("Reply is not TZ")
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments")
                End If

        End Select

        'Check if passed
        '================
        If (LoopCounter = ExpectedLoopCounter) Then
            Process_T_MessageOld = True
        End If

    End Function

#End Region

End Class
