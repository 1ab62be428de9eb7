' Parses text replies from a connected device to temperature-alarm commands and copies the values
' into the application's per-device records and, when it is open, into the temperature alarm
' panel. Process_TA_Message is the single entry point. It picks a branch from the first argument
' of the command last sent, held in myCommandInfo, and checks that command's argument count. It
' then checks the reply's prefix before the first colon and splits the rest by hand with InStr,
' Left and Mid. Results go mostly to allGiDevices at MainForm.CurDevInd; the alarm reading goes to
' allPiDevices, and during the all-device refresh the mode goes to the index that MainForm names.
' The Boolean result tells the caller whether the reply was accepted, and a rejected reply returns
' False, most often after a console message.
Imports System.IO.Ports
Imports System.Windows.Forms.DataVisualization.Charting


Imports System.Security.Permissions
Imports System.IO.IsolatedStorage
Imports System.Reflection




Partial Public Class ComPorts

    ' Class variables


    ' Specific device command processors  

    '*******************************************************************
    ' Function: Process_TA_Message(Reply as String)
    ' Process TA:s or TA:b or TA:a:ΔT or TA:e or TA:D or TA:r:N(L)(H) message
    '*******************************************************************
    Friend Function Process_TA_Message(ByVal Reply As String) As Boolean
        ' ReplyPart holds the field just cut off and ReplyRemainder the text still to be parsed.
        ' myPos is the 1-based position InStr found for the current delimiter, or 0 when the
        ' delimiter is absent.
        Dim ReplyPart As String
        Dim ReplyRemainder As String
        Dim Delimiter As String
        Dim NumOfArg As Integer
        ' NumOfValidatedArgs starts at 0 on each call and counts accepted fields, but it is
        ' compared with NumOfExpectedArguments only in the "s" branch; the other branches set the
        ' expected count but decide success directly.
        Dim NumOfValidatedArgs As Integer
        Dim NumOfExpectedArguments As Integer
        Dim myPos As Integer
        Dim isTaPanelPaused As Boolean

        ' The first split is always on the colon between the command prefix and its data. The "s"
        ' and "c" branches switch this local to a comma for the data fields that follow.
        Delimiter = ":"
        ' This is the default result. Every Exit Function below leaves it False, so the caller
        ' gets False for any malformed reply, and also for a first argument that matches no Case,
        ' which falls through the Select with no message.
        Process_TA_Message = False

        ' The panel counts as paused when no instance exists. Every panel write below checks this
        ' flag, so the device records are still updated while the panel is closed. The flag is
        ' read once, so all writes in one call see the same panel state.
        isTaPanelPaused = (TempAlarmPanel.panelInstance Is Nothing)

        '*******************************************************************
        ' TA:s or TA:b (Temp Alarm Status = E or D)
        ' TAS:0,0.00,0.00,0,0,0,0 at power-up
        ' TAS:1,10.00,0.01,0,0,0,0 if alarm is enabled
        ' TAS,ALarmMode,UpRange,LowRange,AlarmReaction,FaultNoticeMode,LatchMode,PwrUpMode
        '*******************************************************************
        Select Case myCommandInfo.Arguments(0)
            Case "s"       '  TS or TS:D or TS:E  
                ' Only a status query sent with a single argument is parsed here. With any other
                ' count the case does nothing, and the result stays False with no message.
                If myCommandInfo.NumOfArg = 1 Then
                    NumOfExpectedArguments = 6
                    ' For the reply "TAS:E,10.00,0.01,5,1,3", InStr finds the colon at 4, so Left
                    ' takes "TAS" and Mid from position 5 leaves "E,10.00,0.01,5,1,3" for the
                    ' comma-separated fields.
                    myPos = InStr(Reply, Delimiter)
                    If myPos > 0 Then
                        ReplyPart = Left(Reply, myPos - 1)
                        If ReplyPart = "TAS" Then
                            ReplyRemainder = Mid(Reply, myPos + 1)   ' 
                            Delimiter = ","
                            ' Six fields are read in order: mode, high limit, low limit, delay,
                            ' latch and power-up delay. Each of the first five must end in a
                            ' comma, and after each one the remainder is cut past that comma so
                            ' the next InStr finds the following field.
                            myPos = InStr(ReplyRemainder, Delimiter)

                            If myPos > 0 Then
                                ReplyPart = Left(ReplyRemainder, myPos - 1)
                                ' Alarm Mode 
                                'allGiDevices => app level arrays of structs
                                allGiDevices(MainForm.CurDevInd).TempAlarmMode = ReplyPart
                                ' The mode text is stored above exactly as received, but on the
                                ' panel only the exact text "E" shows as enabled. Any other value,
                                ' such as "D" or "1", takes the disabled branch, which also sets
                                ' the status label to "D".
                                If Not isTaPanelPaused Then

                                    If ReplyPart = "E" Then
                                        TempAlarmPanel.GetInstance.RadioButton1.Checked = True
                                        TempAlarmPanel.GetInstance().lblTempAlarmStatus.Enabled = True
                                    Else
                                        TempAlarmPanel.GetInstance().RadioButton1.Checked = False
                                        TempAlarmPanel.GetInstance().RadioButton2.Checked = True
                                        TempAlarmPanel.GetInstance().lblTempAlarmStatus.Text = "D"
                                        TempAlarmPanel.GetInstance().lblTempAlarmStatus.Enabled = False
                                    End If
                                End If

                                ReplyRemainder = Mid(ReplyRemainder, myPos + 1)
                                NumOfValidatedArgs = NumOfValidatedArgs + 1

                                ' High Temp limit
                                myPos = InStr(ReplyRemainder, Delimiter)
                                If myPos > 0 Then
                                    ReplyPart = Left(ReplyRemainder, myPos - 1)
                                    ' Both limits are stored here as the received text, whereas
                                    ' the "c" branch stores them as numbers through Val. The panel
                                    ' text boxes get the same raw text.
                                    allGiDevices(MainForm.CurDevInd).HighTempAlarmLimit = ReplyPart
                                    If Not isTaPanelPaused Then
                                        TempAlarmPanel.GetInstance().txtAlarmHTL.Text = ReplyPart
                                    End If
                                    ReplyRemainder = Mid(ReplyRemainder, myPos + 1)
                                    NumOfValidatedArgs = NumOfValidatedArgs + 1

                                    '' Low Temp limit
                                    myPos = InStr(ReplyRemainder, Delimiter)
                                    If myPos > 0 Then
                                        ReplyPart = Left(ReplyRemainder, myPos - 1)
                                        allGiDevices(MainForm.CurDevInd).LowTempAlarmLimit = ReplyPart
                                        If Not isTaPanelPaused Then
                                            TempAlarmPanel.GetInstance().txtAlarmLTL.Text = ReplyPart
                                        End If

                                        ReplyRemainder = Mid(ReplyRemainder, myPos + 1)
                                        NumOfValidatedArgs = NumOfValidatedArgs + 1

                                        ' Temp Delay 
                                        myPos = InStr(ReplyRemainder, Delimiter)
                                        If myPos > 0 Then
                                            If Len(ReplyRemainder) > 0 Then
                                                ReplyPart = Left(ReplyRemainder, myPos - 1)
                                                allGiDevices(MainForm.CurDevInd).TempAlarmDelay = ReplyPart
                                                If Not isTaPanelPaused Then
                                                    ' Val turns the delay text into a number for the
                                                    ' spinner, and text that does not start with a
                                                    ' number gives 0. A value outside the control's
                                                    ' Minimum to Maximum range makes this assignment
                                                    ' throw.
                                                    TempAlarmPanel.GetInstance().NumericUpDown1.Value = Val(ReplyPart)
                                                End If
                                                NumOfValidatedArgs = NumOfValidatedArgs + 1
                                                ReplyRemainder = Mid(ReplyRemainder, myPos + 1)


                                                ' With the example reply, the remainder at this
                                                ' point is "1,3": the latch field is "1" and the
                                                ' power-up delay is "3".
                                                If Len(ReplyRemainder) > 0 Then
                                                    '  Latch Mode
                                                    myPos = InStr(ReplyRemainder, Delimiter)
                                                    If myPos > 0 Then
                                                        ReplyPart = Left(ReplyRemainder, myPos - 1)


                                                        'allGiDevices => app level arrays of structs
                                                        allGiDevices(MainForm.CurDevInd).TempAlarmLatch = (Val(ReplyPart) = 1)
                                                        ' The latch flag has already been stored from the
                                                        ' reply, whether or not the panel is open. This
                                                        ' branch mirrors it onto CheckBox3: "1" checks the
                                                        ' box, and any other text clears it.
                                                        If Not isTaPanelPaused Then

                                                            If Val(ReplyPart) = 1 Then
                                                                allGiDevices(MainForm.CurDevInd).TempAlarmLatch = True
                                                                TempAlarmPanel.GetInstance().CheckBox3.Checked = True
                                                            Else
                                                                allGiDevices(MainForm.CurDevInd).TempAlarmLatch = False
                                                                TempAlarmPanel.GetInstance().CheckBox3.Checked = False
                                                            End If
                                                        End If

                                                        ReplyRemainder = Mid(ReplyRemainder, myPos + 1)
                                                        NumOfValidatedArgs = NumOfValidatedArgs + 1

                                                        'count is one lower because of cr terminator at end of reply
                                                        If Len(ReplyRemainder) > 0 Then
                                                            ' The last field has no trailing comma, so all the
                                                            ' remaining text becomes the power-up delay. If more
                                                            ' comma-separated text follows, it stays in this
                                                            ' stored string, and Val on the spinner reads only
                                                            ' up to the first comma.
                                                            ReplyPart = ReplyRemainder

                                                            allGiDevices(MainForm.CurDevInd).TempAlarmPowerUpDelay = ReplyPart
                                                            If Not isTaPanelPaused Then
                                                                TempAlarmPanel.GetInstance().NumericUpDown2.Value = Val(ReplyPart)
                                                            End If
                                                            NumOfValidatedArgs = NumOfValidatedArgs + 1
                                                        Else
                                                            ' Each failed check logs to the console and leaves
                                                            ' the function. Values stored from earlier fields
                                                            ' stay in allGiDevices and on the panel, so a
                                                            ' truncated reply can update part of a record and
                                                            ' still return False.
                                                            Console.WriteLine("Last Argument is missing")
                                                            Exit Function
                                                        End If
                                                    Else
                                                        Console.WriteLine("Last DElimiter is missing")
                                                        Exit Function
                                                    End If
                                                Else
                                                    Console.WriteLine("Argument#6 length is zero")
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
                            Console.WriteLine("Command is not: ta")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Exit Function
                    End If
                    ' Any path that reaches this line has passed all six fields, so the count
                    ' matches and the reply is accepted.
                    If NumOfValidatedArgs = NumOfExpectedArguments Then
                        Process_TA_Message = True
                    End If

                End If
                ' End Case "s"       '  TS or TS:D or TS:E  


                '*******************************************************************
                ' TA:l or TA:l:B (Temp Alarm Latching = B or O)
                '*******************************************************************
            Case "l"      'a:l  latch mode  or a:l:B   
                ' The latch reply is parsed only when the command carried two arguments, and the
                ' text after "TAL:" is read with Val. So "1" sets latching, while "0", "B" or any
                ' other text clears it.
                If myCommandInfo.NumOfArg = 2 Then

                    NumOfExpectedArguments = 1
                    myPos = InStr(Reply, Delimiter)
                    If myPos > 0 Then
                        ReplyPart = Left(Reply, myPos - 1)
                        If ReplyPart = "TAL" Then         ' TAL
                            ReplyRemainder = Mid(Reply, myPos + 1)
                            If Len(ReplyRemainder) > 0 Then        ' ReplyRemainder => N, D, E, ...
                                If Val(ReplyRemainder) = 1 Then
                                    allGiDevices(MainForm.CurDevInd).TempAlarmLatch = True
                                Else
                                    allGiDevices(MainForm.CurDevInd).TempAlarmLatch = False
                                End If
                                ' Success is reported whatever the value is, as long as some text
                                ' follows the colon.
                                Process_TA_Message = True
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Exit Function
                            End If

                        Else      'One Temp Poll
                            Console.WriteLine("Command is not: TA,B")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Exit Function
                    End If
                End If
                ' End Case "l"      'a:l  latch mode  or TA:l:B  

                '*******************************************************************
                ' TA:a  Temp Alarm Delay   or   TA:a:13.46
                '*******************************************************************
            Case "a"      '  TA:a or TA:a:ΔT   
                ' For "TAA:13.46" the delay is stored as the text "13.46". A value that Val reads
                ' as negative, such as "-2", stores nothing and returns False with no message.
                ' Text that is not a number reads as 0 and is stored as it stands. This case does
                ' not touch the panel.
                If myCommandInfo.NumOfArg = 2 Then
                    NumOfExpectedArguments = 1
                    myPos = InStr(Reply, Delimiter)
                    If myPos > 0 Then
                        ReplyPart = Left(Reply, myPos - 1)
                        If ReplyPart = "TAA" Then         ' TAA:ΔT
                            ReplyRemainder = Mid(Reply, myPos + 1)
                            If Len(ReplyRemainder) > 0 Then
                                If Val(ReplyRemainder) >= 0 Then
                                    allGiDevices(MainForm.CurDevInd).TempAlarmDelay = ReplyRemainder
                                    Process_TA_Message = True
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Exit Function
                            End If

                        Else      'One Temp Poll
                            Console.WriteLine("Command is not: TA,A")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Exit Function
                    End If
                End If
                ' End Case "a"      '  TA:a or TA:a:ΔT   

                '*******************************************************************
                ' TA:e  or TA:d   or  TA:e,Fault
                ' TA:e  or TA:d is a online response at start-up or anytime
                ' TA:e,Fault is used as response to TA:e  or TA:d command
                ' TA:D or TA:E or TA:D:fault  or  TA:E:Fault
                '*******************************************************************
            Case "E", "D"
                If myCommandInfo.NumOfArg = 1 Then
                    NumOfExpectedArguments = 1
                    ' A colon must be present, but the reply is then compared as a whole. So only
                    ' exactly "TA:D" or "TA:E" is accepted, and a longer form such as "TA:E:Fault"
                    ' is rejected with a console message.
                    myPos = InStr(Reply, Delimiter)
                    If myPos > 0 Then
                        ReplyPart = Left(Reply, myPos - 1)        ' TA:e  or  TA:d  or  TA:e,Fault

                        If Reply = "TA:D" Then         ' TAD Response
                            If Not isTaPanelPaused Then TempAlarmPanel.GetInstance().lblTempAlarmStatus.Text = "D"
                            ' ReplyRemainder is reused here to hold the single mode letter, which
                            ' the rest of this case stores and displays.
                            ReplyRemainder = "D"

                        ElseIf Reply = "TA:E" Then
                            If Not isTaPanelPaused Then TempAlarmPanel.GetInstance().lblTempAlarmStatus.Text = "E"
                            ReplyRemainder = "E"

                        Else
                            ReplyRemainder = "D"
                            Console.WriteLine("Wrong Temp Alarm D/E command reply")
                            Exit Function

                        End If

                        ' Both modes set the label's background to WhiteSmoke; the mode only
                        ' decides whether the label is enabled.
                        If Not isTaPanelPaused Then

                            If ReplyRemainder = "D" Then
                                TempAlarmPanel.GetInstance().lblTempAlarmStatus.Text = "D"
                                TempAlarmPanel.GetInstance().lblTempAlarmStatus.BackColor = Drawing.Color.WhiteSmoke
                                TempAlarmPanel.GetInstance().lblTempAlarmStatus.Enabled = False
                            Else
                                TempAlarmPanel.GetInstance().lblTempAlarmStatus.Enabled = True
                                TempAlarmPanel.GetInstance().lblTempAlarmStatus.BackColor = Drawing.Color.WhiteSmoke
                            End If
                        End If

                        ' During the run over all devices, the reply belongs to the device whose
                        ' request is pending. The mode goes to AllPI_TAlm_Index and the row colour
                        ' to AllPI_TAlm_RawIndex, and clearing AllPI_TAlm_Request stops a later
                        ' reply from writing that row again. If that run is active but no request
                        ' is pending, the mode is not stored anywhere.
                        If MainForm.RunAllPIupdateActive Then
                            If MainForm.AllPI_TAlm_Request Then
                                allGiDevices(MainForm.AllPI_TAlm_Index).TempAlarmMode = ReplyRemainder
                                If ReplyRemainder = "D" Then
                                    MainForm.TAlmOnOff(MainForm.AllPI_TAlm_RawIndex).BackColor = Drawing.Color.Red
                                    MainForm.TAlmOnOff(MainForm.AllPI_TAlm_RawIndex).Text = "D"
                                Else
                                    MainForm.TAlmOnOff(MainForm.AllPI_TAlm_RawIndex).BackColor = Drawing.Color.GreenYellow
                                    MainForm.TAlmOnOff(MainForm.AllPI_TAlm_RawIndex).Text = "E"
                                End If
                                If MainForm.CurDevIndexTmp = MainForm.AllPI_TAlm_Index Then
                                End If
                                MainForm.AllPI_TAlm_Request = False
                            End If
                        Else
                            ' Outside the all-device run, the mode belongs to the currently
                            ' selected device.
                            allGiDevices(MainForm.CurDevInd).TempAlarmMode = ReplyRemainder
                        End If

                        ' The single-device refresh also paints the first TAlmOnOff entry, red for
                        ' "D" and green-yellow for "E", unless a sync is in progress. This runs in
                        ' addition to the storing above, so both can apply to the same reply.
                        If MainForm.RunPIupdateActive Then
                            If Not MainForm.SyncCurrentActive Then
                                If ReplyRemainder = "D" Then
                                    MainForm.TAlmOnOff(0).BackColor = Drawing.Color.Red
                                    MainForm.TAlmOnOff(0).Text = "D"
                                Else
                                    MainForm.TAlmOnOff(0).BackColor = Drawing.Color.GreenYellow
                                    MainForm.TAlmOnOff(0).Text = "E"
                                End If
                            End If
                        End If
                        Process_TA_Message = True
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Exit Function
                    End If
                End If
                ' End Case "E", "D"

                '*******************************************************************
            Case "c"      ' TA:c or  TA:c,HTL,LTL
                ' This is the only branch that logs a wrong argument count. For "TAC:10.00,0.01"
                ' the high limit becomes 10 and the low limit 0.01, both stored as numbers through
                ' Val.
                If myCommandInfo.NumOfArg = 3 Then
                    NumOfExpectedArguments = 2
                    myPos = InStr(Reply, Delimiter)
                    If myPos > 0 Then
                        ReplyPart = Left(Reply, myPos - 1)
                        If ReplyPart = "TAC" Then

                            ReplyRemainder = Mid(Reply, myPos + 1)
                            ' Warm Up Threshold 
                            Delimiter = ","
                            myPos = InStr(ReplyRemainder, Delimiter)

                            If myPos > 0 Then
                                ReplyPart = Left(ReplyRemainder, myPos - 1)

                                allGiDevices(MainForm.CurDevInd).HighTempAlarmLimit = Val(ReplyPart)

                                ' Everything after the first comma becomes the low limit, so with
                                ' a third field Val reads only up to its comma. An empty low field
                                ' rejects the reply, but only after the high limit has already
                                ' been stored.
                                ReplyPart = Mid(ReplyRemainder, myPos + 1)
                                NumOfValidatedArgs = NumOfValidatedArgs + 1
                                If Len(ReplyPart) > 0 Then   'Process Condition String
                                    allGiDevices(MainForm.CurDevInd).LowTempAlarmLimit = Val(ReplyPart)
                                    Process_TA_Message = True

                                Else
                                    Console.WriteLine("Argument#2 is missing")
                                    Exit Function
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Exit Function
                            End If

                        Else      '
                            Console.WriteLine("Command is not: TA,C")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing for TA")
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Wrong number of arguments for TA")
                    Exit Function
                End If
                ' End Case "c"      ' TA:c or  TA:c,HTL,LTL

                '*******************************************************************
            Case "r"      ' TA:R  TA:r
                If myCommandInfo.NumOfArg = 1 Then
                    NumOfExpectedArguments = 1
                    myPos = InStr(Reply, Delimiter)
                    If myPos > 0 Then
                        ReplyPart = Left(Reply, myPos - 1)
                        ' For "TAR:N:0.00" the text after the first colon is "N:0.00". The status
                        ' letter is taken up to the next colon, or the whole text is used when
                        ' there is none.
                        If ReplyPart = "TAR" Then  ' TAR:N:0.00 or TAR:N:24.11

                            ReplyRemainder = Mid(Reply, myPos + 1)
                            If Len(ReplyRemainder) > 0 Then        ' ReplyRemainder => N, D, E, ...
                                ' Alarm Status 

                                myPos = InStr(ReplyRemainder, Delimiter)
                                If myPos > 0 Then
                                    ReplyPart = Left(ReplyRemainder, myPos - 1)
                                Else
                                    ReplyPart = ReplyRemainder
                                End If
                                If (ReplyPart = "N") Or (ReplyPart = "L") Or (ReplyPart = "H") Or (ReplyPart = "D") Then
                                    ' Only the status letter N, L, H or D before any ":" is stored,
                                    ' so "N:0.00" stores "N". The panel below still shows the
                                    ' raw text.
                                    allPiDevices(MainForm.CurDevInd).TempAlarmReading = ReplyPart
                                    Process_TA_Message = True
                                End If

                                ' The panel is updated even when the status letter was not N, L, H
                                ' or D and the result stays False.
                                If Not isTaPanelPaused Then

                                    ' The display depends on the mode last stored for the current
                                    ' device, so an earlier status or D/E reply decides whether
                                    ' this reading is shown at all.
                                    If allGiDevices(MainForm.CurDevInd).TempAlarmMode = "D" Then
                                        TempAlarmPanel.GetInstance().lblTempAlarmStatus.Text = "D"
                                        TempAlarmPanel.GetInstance().lblTempAlarmStatus.BackColor = Drawing.Color.WhiteSmoke
                                        TempAlarmPanel.GetInstance().lblTempAlarmStatus.Enabled = False
                                    Else
                                        TempAlarmPanel.GetInstance().lblTempAlarmStatus.Enabled = True

                                        TempAlarmPanel.GetInstance().lblTempAlarmStatus.Text = ReplyRemainder

                                        'assign appropriate alarm status color
                                        'status = N no alarm
                                        If ReplyRemainder <> "N" Then
                                            ' The colour test compares the whole remainder, letter
                                            ' and value together, with "N". A bare "N" keeps
                                            ' WhiteSmoke, while "N:0.00" differs from "N" and gets
                                            ' the yellow background.
                                            TempAlarmPanel.GetInstance().lblTempAlarmStatus.BackColor = Drawing.Color.Yellow
                                        Else
                                            TempAlarmPanel.GetInstance().lblTempAlarmStatus.BackColor = Drawing.Color.WhiteSmoke
                                        End If

                                    End If
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Exit Function
                            End If
                        Else      ' A Temperraure reading after Temp Poll
                            Console.WriteLine("Command is not: TA,R")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing for TA,R")
                        Exit Function
                    End If
                End If
                ' End Case "r"      ' TA:R  TA:r

                '*******************************************************************
            Case "p"      ' TA:p  or TA:p:7.24
                ' For "TAP:5.25" the power-up delay is stored as the text "5.25". As in the "a"
                ' case, a value Val reads as negative stores nothing and returns False with no
                ' message, and the panel is not touched.
                If myCommandInfo.NumOfArg = 2 Then
                    NumOfExpectedArguments = 1
                    myPos = InStr(Reply, Delimiter)
                    If myPos > 0 Then
                        ReplyPart = Left(Reply, myPos - 1)
                        If ReplyPart = "TAP" Then         ' TAP:5.25
                            ReplyRemainder = Mid(Reply, myPos + 1)
                            If Len(ReplyRemainder) > 0 Then
                                ' TA,P Power-up Temp Delay
                                If Val(ReplyRemainder) >= 0 Then
                                    allGiDevices(MainForm.CurDevInd).TempAlarmPowerUpDelay = ReplyRemainder
                                    Process_TA_Message = True
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Exit Function
                            End If
                        Else      '
                            Console.WriteLine("Command is not: TA,P")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing for TA,P")
                        Exit Function
                    End If
                End If
                ' End Case "p"      ' TA:p  or TA:p:7.24

        End Select

    End Function    ' End Function Process_TA_Message(ByVal Reply As String) As Boolean

End Class
