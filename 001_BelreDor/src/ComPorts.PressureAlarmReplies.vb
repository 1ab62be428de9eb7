' Parses replies to pressure-alarm commands sent to a serial device and copies the values into the
' current device's record and, when the panel exists, into the GD_Panel form. Process_PA_Message
' chooses a branch from the first argument of the command that was sent (myCommandInfo). Each
' branch checks the argument count and the reply's prefix before the colon, then splits the rest
' on commas. Branches write to allGiDevices (allPiDevices for the reading) at MainForm.CurDevInd,
' so that index must name the replying device before the call. Fields stored before a failure stay
' written. Option Strict Off lets strings and Val results convert implicitly into fields and
' control values.
Option Strict Off
Option Explicit On
Imports System.IO.Ports


Partial Public Class ComPorts

    ''' <summary>
    ''' Reply is the raw text received for the command described by myCommandInfo. The result starts
    ''' False and is set True only at the end of a branch that parsed its fields, so every earlier
    ''' Exit Function reports failure, most with a console message. An argument letter with no
    ''' matching Case falls through the Select and returns False.
    ''' </summary>
    Friend Function Process_PA_Message(ByVal Reply As String) As Boolean
        Dim RawData As String
        Dim delimit As String
        Dim DelimitPos, i As Integer
        Dim GPCDprocessedOK As Boolean
        ' Counts fields stored by the multi-field branches and is compared with NumOfArgProcessOK
        ' to decide success. Being local, it starts at 0 on each call.
        Dim CountProcessedOK As Integer
        Dim SuppresLimitUpdate As Boolean
        Dim NumOfArgProcessOK As Integer 'Number of processed arguments
        Dim PA_chan As Integer
        Dim PA_Active As Integer
        Dim TempStr As String

        Process_PA_Message = False
        delimit = ":"
        SuppresLimitUpdate = False
        ' With no panel instance, every GD_Panel control write below is skipped while device
        ' fields are still updated. Testing panelInstance directly keeps the panel accessors from
        ' being reached in that case.
        SuppresLimitUpdate = (GD_Panel.panelInstance Is Nothing)

        ' The branch follows the command that was sent, not the reply text; the reply prefix is
        ' then checked against it.
        Select Case myCommandInfo.Arguments(0)
            Case "s"
                ' Status query sent with one argument. Its reply carries six comma-separated
                ' fields, e.g. "PAS:E,100,50,5,1,10" = mode, high limit, low limit, delay, latch,
                ' power-up delay.
                If myCommandInfo.NumOfArg <> 1 Then
                    Exit Function
                Else
                    NumOfArgProcessOK = 6
                    ' InStr is 1-based and returns 0 when the text is absent. For "PAS:E,..." it
                    ' returns 4, so Left(..., 3) gives "PAS" and Mid(..., 5) gives the field list.
                    DelimitPos = InStr(Reply, delimit)
                    If DelimitPos > 0 Then
                        TempStr = Microsoft.VisualBasic.Left(Reply, DelimitPos - 1)
                        If TempStr <> "PAS" Then
                            Console.WriteLine("Command is not: ta")
                            Exit Function
                        End If
                        RawData = Mid(Reply, DelimitPos + 1)
                        ' From here fields are comma-separated. Each step takes the text before
                        ' the next comma, then Mid drops that text and the comma, so RawData
                        ' always starts at the next field.
                        delimit = ","
                        DelimitPos = InStr(RawData, delimit)
                        If DelimitPos > 0 Then
                            TempStr = Microsoft.VisualBasic.Left(RawData, DelimitPos - 1)
                            ' The mode is stored exactly as received. Only "E" counts as enabled
                            ' on the panel; any other text shows the disabled state.
                            allGiDevices(MainForm.CurDevInd).PresAlarmMode = TempStr
                            If Not SuppresLimitUpdate Then
                                If TempStr = "E" Then
                                    GD_Panel.GetInstance.RadioButton1.Checked = True
                                    GD_Panel.GetInstance().lblPresAlarmStatus.Enabled = True

                                Else
                                    GD_Panel.GetInstance.RadioButton1.Checked = False
                                    GD_Panel.GetInstance.RadioButton2.Checked = True
                                    GD_Panel.GetInstance().lblPresAlarmStatus.Text = "D"
                                    GD_Panel.GetInstance().lblPresAlarmStatus.Enabled = False
                                End If
                            End If
                            ' Trace: after "E" is taken, RawData becomes "100,50,5,1,10" and the
                            ' count is 1.
                            RawData = Mid(RawData, DelimitPos + 1)
                            CountProcessedOK = CountProcessedOK + 1
                            DelimitPos = InStr(RawData, delimit)
                            If DelimitPos > 0 Then
                                TempStr = Microsoft.VisualBasic.Left(RawData, DelimitPos - 1)
                                ' Limits are stored here as the received text, whereas the
                                ' limit-change branch stores Val results.
                                allGiDevices(MainForm.CurDevInd).HighPresAlarmLimit = TempStr
                                If Not SuppresLimitUpdate Then
                                    GD_Panel.GetInstance.txtAlarmHPL.Text = TempStr
                                End If
                                ' Trace: RawData becomes "50,5,1,10" after the high limit "100" is
                                ' taken.
                                RawData = Mid(RawData, DelimitPos + 1)
                                CountProcessedOK = CountProcessedOK + 1
                                DelimitPos = InStr(RawData, delimit)
                                If DelimitPos > 0 Then
                                    TempStr = Microsoft.VisualBasic.Left(RawData, DelimitPos - 1)
                                    allGiDevices(MainForm.CurDevInd).LowPresAlarmLimit = TempStr
                                    If Not SuppresLimitUpdate Then
                                        GD_Panel.GetInstance.txtAlarmLPL.Text = TempStr
                                    End If
                                    RawData = Mid(RawData, DelimitPos + 1)
                                    CountProcessedOK = CountProcessedOK + 1
                                    DelimitPos = InStr(RawData, delimit)
                                    If DelimitPos > 0 Then
                                        ' Delay field: with "5,1,10" left, TempStr is "5" and
                                        ' RawData then becomes "1,10".
                                        TempStr = Microsoft.VisualBasic.Left(RawData, DelimitPos - 1)
                                        If Len(RawData) > 0 Then
                                            allGiDevices(MainForm.CurDevInd).PresAlarmDelay = TempStr
                                            If Not SuppresLimitUpdate Then
                                                ' NumericUpDown raises ArgumentOutOfRangeException
                                                ' if Value is outside its Minimum..Maximum, so the
                                                ' delay must fit the control's range.
                                                GD_Panel.GetInstance.NumericUpDown1.Value = Val(TempStr)
                                            End If
                                            CountProcessedOK = CountProcessedOK + 1

                                            RawData = Mid(RawData, DelimitPos + 1)
                                            DelimitPos = InStr(RawData, delimit)
                                            If DelimitPos > 0 Then
                                                TempStr = Microsoft.VisualBasic.Left(RawData, DelimitPos - 1)
                                                If Len(TempStr) > 0 Then
                                                    ' Latch is True only when the field's numeric value
                                                    ' is exactly 1. "0", "2" or non-numeric text all
                                                    ' give False.
                                                    allGiDevices(MainForm.CurDevInd).PresAlarmLatch = (Val(TempStr) = 1)
                                                    If Not SuppresLimitUpdate Then
                                                        If Val(TempStr) = 1 Then
                                                            allGiDevices(MainForm.CurDevInd).PresAlarmLatch = True
                                                            GD_Panel.GetInstance().CheckBox3.Checked = True
                                                        Else
                                                            allGiDevices(MainForm.CurDevInd).PresAlarmLatch = False
                                                            GD_Panel.GetInstance().CheckBox3.Checked = False
                                                        End If
                                                    End If
                                                    RawData = Mid(RawData, DelimitPos + 1)
                                                    CountProcessedOK = CountProcessedOK + 1
                                                    ' The power-up delay is the last field and takes
                                                    ' everything after the fifth comma, so no trailing
                                                    ' comma is expected. In the trace it is "10".
                                                    If Len(RawData) > 0 Then
                                                        TempStr = RawData
                                                        allGiDevices(MainForm.CurDevInd).PresAlarmPowerUpDelay = TempStr
                                                        CountProcessedOK = CountProcessedOK + 1
                                                        If Not SuppresLimitUpdate Then
                                                            GD_Panel.GetInstance.NumericUpDown2.Value = Val(TempStr)
                                                        End If
                                                    Else
                                                        Console.WriteLine("Last Argument is missing")
                                                        Exit Function
                                                    End If
                                                Else
                                                    Console.WriteLine("Argument#6 is missing")
                                                    Exit Function
                                                End If

                                            Else
                                                Console.WriteLine("Last Delimiter is missing for PA,S")
                                                Exit Function
                                            End If

                                        Else
                                            Console.WriteLine("Argument#5 is missing")
                                            Exit Function
                                        End If

                                    Else
                                        Console.WriteLine("Argument#5 is missing")
                                        Exit Function
                                    End If

                                Else
                                    Console.WriteLine("Argument#4 is missing")
                                    Exit Function
                                End If

                            Else
                                Console.WriteLine("Argument#3 is missing")
                                Exit Function
                            End If

                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Exit Function
                        End If

                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Exit Function
                    End If

                    ' In the trace each of the six stores adds one, giving 6 = NumOfArgProcessOK,
                    ' so True is returned.
                    If CountProcessedOK = NumOfArgProcessOK Then
                        Process_PA_Message = True
                    End If
                End If


            ' Latch change confirmation, sent with two arguments. "PAL:1" sets the latch True; any
            ' other value, e.g. "PAL:0" or "PAL:x" (Val 0), sets it False. Only the device record
            ' changes here; the panel checkbox is left as it is.
            Case "l" 'Pressure Latch Enable/Disable
                If myCommandInfo.NumOfArg <> 2 Then
                    Exit Function
                Else
                    NumOfArgProcessOK = 1
                    DelimitPos = InStr(Reply, delimit)
                    If DelimitPos > 0 Then
                        TempStr = Microsoft.VisualBasic.Left(Reply, DelimitPos - 1)
                        If TempStr <> "PAL" Then
                            Console.WriteLine("Command is not: PA,B")
                            Exit Function
                        End If
                        RawData = Mid(Reply, DelimitPos + 1)
                        If Len(RawData) > 0 Then
                            If Val(RawData) = 1 Then
                                allGiDevices(MainForm.CurDevInd).PresAlarmLatch = True
                            Else
                                allGiDevices(MainForm.CurDevInd).PresAlarmLatch = False
                            End If
                            Process_PA_Message = True

                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Exit Function
                        End If

                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Exit Function
                    End If

                End If
            ' Delay change confirmation, e.g. "PAA:5" stores "5". A negative value such as "-1"
            ' stores nothing and returns False without a message. Non-numeric text has Val 0 and
            ' is stored.
            Case "a" 'Pressure Delay Arm
                If myCommandInfo.NumOfArg <> 2 Then
                    Exit Function
                Else
                    NumOfArgProcessOK = 1
                    DelimitPos = InStr(Reply, delimit)
                    If DelimitPos > 0 Then
                        TempStr = Microsoft.VisualBasic.Left(Reply, DelimitPos - 1)
                        If TempStr <> "PAA" Then
                            Console.WriteLine("Command is not: PA,A")
                            Exit Function
                        End If
                        RawData = Mid(Reply, DelimitPos + 1)
                        If Len(RawData) > 0 Then
                            If Val(RawData) >= 0 Then
                                allGiDevices(MainForm.CurDevInd).PresAlarmDelay = RawData
                                Process_PA_Message = True
                            End If

                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Exit Function
                        End If

                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Exit Function
                    End If

                End If

            ' Enable/disable confirmation. The reply has no letter after "PA", so only the exact
            ' strings "PA:E" and "PA:D" are accepted; anything else returns False.
            Case "E", "D" 'Pressure Alarm Enable/Disable
                If myCommandInfo.NumOfArg <> 1 Then
                    Console.WriteLine("Command is not: PA,E or PA,D")
                    Exit Function
                Else
                    NumOfArgProcessOK = 1
                    DelimitPos = InStr(Reply, delimit)
                    If DelimitPos > 0 Then
                        TempStr = Microsoft.VisualBasic.Left(Reply, DelimitPos - 1)

                        If Reply = "PA:D" Then
                            If Not SuppresLimitUpdate Then GD_Panel.GetInstance.lblPresAlarmStatus.Text = "D"
                            RawData = "D"
                        ElseIf Reply = "PA:E" Then
                            If Not SuppresLimitUpdate Then GD_Panel.GetInstance.lblPresAlarmStatus.Text = "E"
                            RawData = "E"
                        Else
                            RawData = "D"
                            Console.WriteLine("Wrong Temp Alarm D/E command reply")
                            Exit Function
                        End If

                        'Pressure Alarm ON/OFF
                        If Not SuppresLimitUpdate Then
                            ' Disabled greys out the status label. Enabled re-enables it with a
                            ' neutral background and keeps the text set just above.
                            If RawData = "D" Then
                                GD_Panel.GetInstance.lblPresAlarmStatus.Text = "D"
                                GD_Panel.GetInstance.lblPresAlarmStatus.BackColor = Color.WhiteSmoke
                                GD_Panel.GetInstance.lblPresAlarmStatus.Enabled = False
                            Else
                                GD_Panel.GetInstance.lblPresAlarmStatus.Enabled = True
                                GD_Panel.GetInstance.lblPresAlarmStatus.BackColor = Color.WhiteSmoke
                            End If
                        End If

                        ' During an update across all devices, the reply belongs to
                        ' AllPI_PAlm_Index rather than CurDevInd, and its display entry is
                        ' PAlmOnOff(AllPI_PAlm_RawIndex). The reply is applied only while
                        ' AllPI_PAlm_Request is set, and clearing the flag means one reply is
                        ' taken per request. A reply with no pending request stores no mode at
                        ' all.
                        If MainForm.RunAllPIupdateActive Then
                            If MainForm.AllPI_PAlm_Request Then
                                allGiDevices(MainForm.AllPI_PAlm_Index).PresAlarmMode = RawData
                                If RawData = "D" Then
                                    ' Red with "D" marks a disabled alarm; green-yellow with "E"
                                    ' marks an enabled one.
                                    MainForm.PAlmOnOff(MainForm.AllPI_PAlm_RawIndex).BackColor() = Color.Red
                                    MainForm.PAlmOnOff(MainForm.AllPI_PAlm_RawIndex).Text = "D"
                                Else
                                    MainForm.PAlmOnOff(MainForm.AllPI_PAlm_RawIndex).BackColor() = Color.GreenYellow
                                    MainForm.PAlmOnOff(MainForm.AllPI_PAlm_RawIndex).Text = "E"
                                End If
                                If MainForm.CurDevIndexTmp = MainForm.AllPI_PAlm_Index Then
                                End If
                                MainForm.AllPI_PAlm_Request = False
                            End If
                        Else
                            ' Outside the all-device update, the mode goes to the current device.
                            allGiDevices(MainForm.CurDevInd).PresAlarmMode = RawData
                        End If

                        ' A single-device update also shows the mode in the first PAlmOnOff entry,
                        ' using the same colours, unless a sync is running.
                        If MainForm.RunPIupdateActive Then
                            If Not MainForm.SyncCurrentActive Then
                                If RawData = "D" Then
                                    MainForm.PAlmOnOff(0).BackColor() = Color.Red
                                    MainForm.PAlmOnOff(0).Text = "D"
                                Else
                                    MainForm.PAlmOnOff(0).BackColor() = Color.GreenYellow
                                    MainForm.PAlmOnOff(0).Text = "E"
                                End If

                            End If
                        End If
                        ' True is returned even when the all-device path stored nothing because no
                        ' request was pending.
                        Process_PA_Message = True

                    Else
                        Console.WriteLine("Argument#1 is missing")
                        Exit Function
                    End If

                End If

            ' Limit change confirmation, e.g. "PAC:100,50". High = Val("100") = 100 and low =
            ' Val("50") = 50, so the count of 2 matches and True is returned. Val turns
            ' non-numeric text into 0, and the panel is not updated here.
            Case "c" 'Pressure Limit Change
                If myCommandInfo.NumOfArg <> 3 Then
                    Exit Function
                Else
                    NumOfArgProcessOK = 2
                    DelimitPos = InStr(Reply, delimit)
                    If DelimitPos > 0 Then
                        TempStr = Microsoft.VisualBasic.Left(Reply, DelimitPos - 1)
                        If TempStr <> "PAC" Then
                            Console.WriteLine("Command is not: PA,C")
                            Exit Function
                        End If
                        RawData = Mid(Reply, DelimitPos + 1)
                        delimit = ","
                        DelimitPos = InStr(RawData, delimit)
                        If DelimitPos > 0 Then
                            TempStr = Microsoft.VisualBasic.Left(RawData, DelimitPos - 1)
                            allGiDevices(MainForm.CurDevInd).HighPresAlarmLimit = Val(TempStr)
                            ' Everything after the first comma is taken as the low limit.
                            TempStr = Mid(RawData, DelimitPos + 1)
                            CountProcessedOK = CountProcessedOK + 1
                            If Len(TempStr) > 0 Then
                                allGiDevices(MainForm.CurDevInd).LowPresAlarmLimit = Val(TempStr)
                                CountProcessedOK = CountProcessedOK + 1
                            Else
                                Console.WriteLine("Argument#2 is missing")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing for PA")
                        Exit Function
                    End If
                End If

                ' Reached only when the Else block completed, because every failure inside it
                ' exits first.
                If CountProcessedOK = NumOfArgProcessOK Then
                    Process_PA_Message = True
                Else
                    Console.WriteLine("Wrong number of arguments for PA")
                    Exit Function
                End If

            ' Alarm reading query, e.g. "PAR:H". Only N, L, H or D is stored, and it goes into
            ' allPiDevices rather than allGiDevices. Other text is not stored, yet it is still
            ' shown on the panel and the call still returns True.
            Case "r"
                If myCommandInfo.NumOfArg <> 1 Then
                    Exit Function
                Else
                    NumOfArgProcessOK = 1
                    DelimitPos = InStr(Reply, delimit)
                    If DelimitPos > 0 Then
                        TempStr = Microsoft.VisualBasic.Left(Reply, DelimitPos - 1)
                        If TempStr <> "PAR" Then
                            Console.WriteLine("Command is not: PA,R")
                            Exit Function
                        End If
                        RawData = Mid(Reply, DelimitPos + 1)
                        If Len(RawData) > 0 Then
                            If (RawData = "N") Or (RawData = "L") Or (RawData = "H") Or (RawData = "D") Then
                                allPiDevices(MainForm.CurDevInd).PresAlarmReading = RawData
                            End If
                            If Not SuppresLimitUpdate Then
                                ' The stored mode decides the display. With the alarm disabled,
                                ' the label shows D whatever the reading. Otherwise it shows the
                                ' reading, yellow for anything but N (e.g. H or L) and neutral for
                                ' N.
                                If allGiDevices(MainForm.CurDevInd).PresAlarmMode = "D" Then
                                    GD_Panel.GetInstance.lblPresAlarmStatus.Text = "D"
                                    GD_Panel.GetInstance.lblPresAlarmStatus.BackColor = Color.WhiteSmoke
                                    GD_Panel.GetInstance.lblPresAlarmStatus.Enabled = False
                                Else
                                    GD_Panel.GetInstance.lblPresAlarmStatus.Enabled = True
                                    GD_Panel.GetInstance.lblPresAlarmStatus.Text = RawData
                                    If RawData <> "N" Then
                                        GD_Panel.GetInstance.lblPresAlarmStatus.BackColor = Color.Yellow
                                    Else
                                        GD_Panel.GetInstance.lblPresAlarmStatus.BackColor = Color.WhiteSmoke
                                    End If
                                End If
                            End If
                            Process_PA_Message = True
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Exit Function
                        End If

                    Else
                        Console.WriteLine("Delimiter ':' is missing for PA,R")
                        Exit Function
                    End If

                End If

            ' Power-up delay change confirmation, e.g. "PAP:10" stores "10". As in the delay
            ' branch, a negative value stores nothing and returns False silently.
            Case "p" 'Power up Pressure Alarm delay change
                If myCommandInfo.NumOfArg <> 2 Then
                    Exit Function
                Else
                    NumOfArgProcessOK = 1
                    DelimitPos = InStr(Reply, delimit)
                    If DelimitPos > 0 Then
                        TempStr = Microsoft.VisualBasic.Left(Reply, DelimitPos - 1)
                        If TempStr <> "PAP" Then
                            Console.WriteLine("Command is not: PA,P")
                            Exit Function
                        End If
                        RawData = Mid(Reply, DelimitPos + 1)
                        If Len(RawData) > 0 Then
                            ' Non-numeric text passes this test as Val 0 and is stored unchanged.
                            If Val(RawData) >= 0 Then
                                allGiDevices(MainForm.CurDevInd).PresAlarmPowerUpDelay = RawData
                                Process_PA_Message = True
                            End If

                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Exit Function
                        End If

                    Else
                        Console.WriteLine("Delimiter ':' is missing for PA,P")
                        Exit Function
                    End If

                End If

        End Select

    End Function

End Class
