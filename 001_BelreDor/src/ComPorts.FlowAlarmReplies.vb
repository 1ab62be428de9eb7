' Parses the text replies a device sends back to flow-alarm commands. It copies the values into
' the per-device records and, when the flow-alarm panel is open, into its controls.
' Process_FA_Message picks the expected reply format from the first argument of the command last
' sent (myCommandInfo), not from the reply itself. It then checks the reply prefix (FAS, FAA, FAP,
' FA:, FAC, FAR, FAL) and splits the rest on ':' and ','. Results go into the device records at
' MainForm.CurDevInd, so the caller must set the current device index and command info before
' passing the reply in. Malformed replies in most branches write a console message and return
' False.
Option Explicit On
Imports System
Imports System.Drawing
Imports Microsoft.VisualBasic

Partial Public Class ComPorts

    ' ********************************************************************
    ' Process the received Flow Alarm Packet Replies
    ' ********************************************************************
    Friend Function Process_FA_Message(ByVal Reply As String) As Boolean
        Dim CCode As String
        ' TempIndex counts the comma-separated fields consumed by the "s" and "c" parsers. As a
        ' local Integer it starts at 0 on each call, and each case compares it with its own
        ' ExpectedArg once parsing finishes.
        Dim TempIndex As Integer
        Dim StartPosition As Integer
        Dim CmdRes As Boolean
        ' Delimiter begins as ":" to split the command code from its arguments, and the "s" and
        ' "c" cases switch it to "," once past the colon. Only one Case runs per call, so every
        ' case sees ":" first.
        Dim Delimiter As String
        Dim ShortReply As Boolean

        ' CmdRes is never set True before a failed check, so every early Return below yields
        ' False.
        CmdRes = False
        Delimiter = ":"

        ShortReply = False
        'in most cases the Alarm Flow Form is not shown, and the short reply is returned
        ShortReply = (FlowAlarmPanel.panelInstance Is Nothing)

        ' The branch is chosen by the first argument of the command that was sent, not by the
        ' reply text. Each case also requires a particular NumOfArg, and a mismatch falls through
        ' to the final Return with False and no console message.
        Select Case myCommandInfo.Arguments(0)
            ' Reply to the full status query, expected as "FAS:mode,high,low,delay,latch,powerup".
            ' For example "FAS:E,80,20,5,1,10" gives mode E, high limit 80, low limit 20, alarm
            ' delay "5", latch on and power-up delay "10".
            Case "s"
                If myCommandInfo.NumOfArg = 1 Then
                    Dim CurString As String
                    Dim ExpectedArg As Integer
                    ExpectedArg = 5
                    ' InStr is 1-based and returns 0 when the delimiter is absent, so Left(Reply,
                    ' StartPosition - 1) is the text before the colon. For "FAS:E,..."
                    ' StartPosition is 4 and the code is "FAS".
                    StartPosition = InStr(Reply, Delimiter)
                    If StartPosition > 0 Then
                        'extract command from here
                        CCode = Left(Reply, StartPosition - 1)
                        If CCode = "FAS" Then
                            ' CurString now holds everything after the colon, e.g.
                            ' "E,80,20,5,1,10".
                            CurString = Mid(Reply, StartPosition + 1)

                            'END PARSE COMMAND 
                            Delimiter = ","
                            ' Each field is taken the same way: find the next comma, take the text
                            ' before it, then drop that text and the comma with Mid(CurString,
                            ' StartPosition + 1). For "E,80,20,5,1,10" the first pass gives "E"
                            ' and leaves "80,20,5,1,10".
                            StartPosition = InStr(CurString, Delimiter)
                            If StartPosition > 0 Then
                                CCode = Left(CurString, StartPosition - 1)
                                ' The mode is stored for the current device in both branches,
                                ' whether or not SyncAllActive is set.
                                If Not MainForm.SyncAllActive Then
                                    allGiDevices(MainForm.CurDevInd).FlowAlarmMode = CCode
                                Else
                                    allGiDevices(MainForm.CurDevInd).FlowAlarmMode = CCode
                                    If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                        End If
                                End If
                                'update GUI if needed
                                If Not ShortReply Then
                                    ' Only "E" checks the enable radio button; any other mode text
                                    ' is shown as disabled with the status label greyed out.
                                    If CCode = "E" Then
                                        FlowAlarmPanel.GetInstance.RadioButton1.Checked = True
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = True
                                    Else
                                        FlowAlarmPanel.GetInstance.RadioButton1.Checked = False
                                        FlowAlarmPanel.GetInstance.RadioButton2.Checked = True
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = "D"
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = False
                                    End If
                                End If
                                'END PARSE COMMAND
                                CurString = Mid(CurString, StartPosition + 1)

                                ' TempIndex is bumped once per field consumed before the last,
                                ' reaching 5 after the latch field. The power-up delay is the
                                ' remainder and is not counted.
                                TempIndex = TempIndex + 1
                                StartPosition = InStr(CurString, Delimiter)
                                If StartPosition > 0 Then
                                    CCode = Left(CurString, StartPosition - 1)
                                    'get the data into Alarm structure here.
                                    If Not MainForm.SyncAllActive Then
                                        ' While SyncAllActive is set, the limit is written only
                                        ' when CurDevIndexTmp equals CurDevInd; otherwise the
                                        ' stored value is kept. Val reads the leading number and
                                        ' gives 0 for text that does not start with one.
                                        allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit = Val(CCode)
                                    Else
                                        If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                            allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit = Val(CCode)
                                        End If
                                    End If
                                    If Not ShortReply Then
                                        ' The text box shows the stored limit, which is the
                                        ' earlier value when the sync check above skipped the
                                        ' write.
                                        FlowAlarmPanel.GetInstance.txtAlarmHFL.Text = allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit
                                        FlowAlarmPanel.GetInstance.lblHFU.Text = "%FS"
                                        FlowAlarmPanel.GetInstance.lblLFU.Text = "%FS"
                                    End If
                                    CurString = Mid(CurString, StartPosition + 1)

                                    TempIndex = TempIndex + 1
                                    StartPosition = InStr(CurString, Delimiter)
                                    If StartPosition > 0 Then
                                        CCode = Left(CurString, StartPosition - 1)
                                        'get the data into Alarm structure here.
                                        If Not MainForm.SyncAllActive Then
                                            allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit = Val(CCode)
                                        Else
                                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                                allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit = Val(CCode)
                                            End If
                                        End If
                                        If Not ShortReply Then
                                            ' Both limit boxes are refreshed here, after the low
                                            ' limit has been parsed, so the pair on the panel
                                            ' matches the stored pair.
                                            FlowAlarmPanel.GetInstance.txtAlarmLFL.Text = allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit
                                            FlowAlarmPanel.GetInstance.txtAlarmHFL.Text = allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit
                                        End If
                                        CurString = Mid(CurString, StartPosition + 1)

                                        TempIndex = TempIndex + 1
                                        StartPosition = InStr(CurString, Delimiter)
                                        If StartPosition > 0 Then
                                            CCode = Left(CurString, StartPosition - 1)
                                            ' An empty delay field, as in "FAS:E,80,20,,1,10",
                                            ' returns False with "Argument#5 is missing". The
                                            ' delay is stored as its raw text, and unlike the
                                            ' limits it is written without the sync check.
                                            If Len(CCode) > 0 Then
                                                'get the data into Alarm structure here.
                                                allGiDevices(MainForm.CurDevInd).FlowAlarmDelay = CCode
                                                If Not ShortReply Then
                                                    ' NumericUpDown.Value raises
                                                    ' ArgumentOutOfRangeException if Val(CCode) lies
                                                    ' outside the control's Minimum..Maximum.
                                                    FlowAlarmPanel.GetInstance.NumericUpDown1.Value = Val(CCode)
                                                End If
                                                TempIndex = TempIndex + 1

                                                CurString = Mid(CurString, StartPosition + 1)

                                                StartPosition = InStr(CurString, Delimiter)
                                                If StartPosition > 0 Then
                                                    CCode = Left(CurString, StartPosition - 1)
                                                    If Len(CCode) > 0 Then
                                                        If Not MainForm.SyncAllActive Then
                                                            ' CInt throws InvalidCastException on non-numeric
                                                            ' text. Values other than 0 or 1 leave
                                                            ' FlowAlarmLatch as it was, and the latch follows
                                                            ' the same sync rule as the limits.
                                                            Select Case CInt(CCode)
                                                                Case 0
                                                                    allGiDevices(MainForm.CurDevInd).FlowAlarmLatch = False
                                                                Case 1
                                                                    allGiDevices(MainForm.CurDevInd).FlowAlarmLatch = True
                                                            End Select
                                                        Else
                                                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                                                Select Case CInt(CCode)
                                                                    Case 0
                                                                        allGiDevices(MainForm.CurDevInd).FlowAlarmLatch = False
                                                                    Case 1
                                                                        allGiDevices(MainForm.CurDevInd).FlowAlarmLatch = True
                                                                End Select
                                                            End If
                                                        End If
                                                        If Not ShortReply Then
                                                            ' The checkbox mirrors the stored latch, so an
                                                            ' unchanged latch value still shows the previous
                                                            ' state.
                                                            FlowAlarmPanel.GetInstance.CheckBox3.Checked = allGiDevices(MainForm.CurDevInd).FlowAlarmLatch
                                                        End If
                                                        If Not MainForm.SyncAllActive Then
                                                        Else
                                                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                                            End If
                                                        End If

                                                        TempIndex = TempIndex + 1
                                                        CurString = Mid(CurString, StartPosition + 1)
                                                        ' The power-up delay is everything after the fifth
                                                        ' comma, so any further commas stay in the stored
                                                        ' text. An empty remainder returns False.
                                                        If Len(CurString) > 0 Then
                                                            allGiDevices(MainForm.CurDevInd).FlowAlarmPoverUpDelay = CurString
                                                            If Not ShortReply Then
                                                                FlowAlarmPanel.GetInstance.NumericUpDown2.Value = Val(CurString)
                                                            End If
                                                        Else
                                                            ' Each failure message names the field where parsing
                                                            ' stopped, counting the mode as Argument#1.
                                                            Console.WriteLine("Argument#6 is missing")
                                                            Return CmdRes
                                                        End If
                                                    Else
                                                        Console.WriteLine("Argument#5 length is zero")
                                                        Return CmdRes
                                                    End If
                                                Else
                                                    Console.WriteLine("Delimiter after Argument#5 is missing")
                                                    Return CmdRes
                                                End If
                                            Else
                                                Console.WriteLine("Argument#5 is missing")
                                                Return CmdRes
                                            End If
                                        Else
                                            Console.WriteLine("Argument#4 is missing")
                                            Return CmdRes
                                        End If
                                    Else
                                        Console.WriteLine("Argument#3 is missing")
                                        Return CmdRes
                                    End If
                                Else
                                    Console.WriteLine("Argument#2 is missing")
                                    Return CmdRes
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Return CmdRes
                            End If

                        Else
                            Console.WriteLine("Command is not: A,s")
                            Return CmdRes
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return CmdRes
                    End If ' the delimiter is identified
                    ' Every failed check above returns before this point, so this test passes when
                    ' all six fields were read and TempIndex reached 5.
                    If TempIndex = ExpectedArg Then
                        CmdRes = True
                    End If
                End If
            ' Reply to setting the alarm delay, "FAA:value", with NumOfArg 2. If Val of the value
            ' is negative, CmdRes stays False without a console message. Otherwise the raw text
            ' after the colon is stored, not the number.
            Case "a"
                If myCommandInfo.NumOfArg = 2 Then
                    Dim CurString As String
                    Dim ExpectedArg As Integer
                    ExpectedArg = 1
                    StartPosition = InStr(Reply, Delimiter)
                    If StartPosition > 0 Then
                        'extract command from here
                        CCode = Left(Reply, StartPosition - 1)
                        If CCode = "FAA" Then
                            CurString = Mid(Reply, StartPosition + 1)
                            If Len(CurString) > 0 Then
                                ' Val reads only the leading number, so the sign test is on that
                                ' number while the whole text after the colon is stored.
                                If Val(CurString) >= 0 Then
                                    allGiDevices(MainForm.CurDevInd).FlowAlarmDelay = CurString
                                    CmdRes = True
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Return CmdRes
                            End If

                        Else
                            Console.WriteLine("Command is not: A,A")
                            Return CmdRes
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return CmdRes
                    End If ' the delimiter is identified
                End If
            ' Same shape as the "a" case, for the power-up delay reply "FAP:value", stored into
            ' FlowAlarmPoverUpDelay as text.
            Case "p"
                If myCommandInfo.NumOfArg = 2 Then
                    Dim CurString As String
                    Dim ExpectedArg As Integer
                    ExpectedArg = 1
                    StartPosition = InStr(Reply, Delimiter)
                    If StartPosition > 0 Then
                        'extract command from here
                        CCode = Left(Reply, StartPosition - 1)
                        If CCode = "FAP" Then
                            CurString = Mid(Reply, StartPosition + 1)
                            If Len(CurString) > 0 Then
                                If Val(CurString) >= 0 Then
                                    allGiDevices(MainForm.CurDevInd).FlowAlarmPoverUpDelay = CurString
                                    CmdRes = True
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Return CmdRes
                            End If
                        Else
                            Console.WriteLine("Command is not: A,P")
                            Return CmdRes
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return CmdRes
                    End If
                End If
            ' Enable and disable replies are matched whole: only "FA:D" or "FA:E" are accepted,
            ' and anything else logs and returns False.
            Case "E", "D"
                If myCommandInfo.NumOfArg = 1 Then
                    Dim ExpectedArg As Integer
                    Dim AlarmMode As String
                    ExpectedArg = 1
                    If Len(Reply) > 0 Then
                        If Reply = "FA:D" Then
                            If Not ShortReply Then FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = "D"
                            AlarmMode = "D"
                        ElseIf Reply = "FA:E" Then
                            If Not ShortReply Then FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = "E"
                            AlarmMode = "E"
                        Else
                            AlarmMode = "D"
                            Console.WriteLine("Wrong Alarm D/E command reply")
                            Return CmdRes
                        End If
                        'update GUI if needed
                        If Not ShortReply Then
                            ' On disable the status label is greyed out with "D". On enable it is
                            ' only re-enabled, keeping the "E" text set just above.
                            If AlarmMode = "D" Then
                                FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = "D"
                                FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = System.Drawing.Color.WhiteSmoke
                                FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = False
                            Else
                                FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = True
                                FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = System.Drawing.Color.WhiteSmoke
                            End If
                        End If
                        ' update the main form GUI
                        If MainForm.RunAllPIupdateActive Then
                            ' During the all-devices refresh the reply belongs to the row
                            ' requested through AllPI_Alm_Request. The mode goes to device
                            ' AllPI_Alm_Index, and the AlmOnOff button at AllPI_Alm_RawIndex turns
                            ' red with "D" or green-yellow with "E". Clearing the flag marks that
                            ' request answered, so a further reply here changes no row until the
                            ' flag is set again.
                            If MainForm.AllPI_Alm_Request Then
                                allGiDevices(MainForm.AllPI_Alm_Index).FlowAlarmMode = AlarmMode
                                If AlarmMode = "D" Then
                                    MainForm.AlmOnOff(MainForm.AllPI_Alm_RawIndex).BackColor = Color.Red
                                    MainForm.AlmOnOff(MainForm.AllPI_Alm_RawIndex).Text = "D"
                                Else
                                    MainForm.AlmOnOff(MainForm.AllPI_Alm_RawIndex).BackColor = Color.GreenYellow
                                    MainForm.AlmOnOff(MainForm.AllPI_Alm_RawIndex).Text = "E"
                                End If
                                If MainForm.CurDevIndexTmp = MainForm.AllPI_Alm_Index Then
                                End If
                                MainForm.AllPI_Alm_Request = False
                            End If
                        Else
                            ' Outside the all-devices refresh, the mode is written to the current
                            ' device instead.
                            allGiDevices(MainForm.CurDevInd).FlowAlarmMode = AlarmMode
                            If Not MainForm.SyncAllActive Then
                            Else
                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                End If
                            End If
                        End If
                        ' During a single-device refresh, unless SyncCurrentActive is set, the
                        ' first AlmOnOff button (index 0) mirrors the mode with the same colours.
                        If MainForm.RunPIupdateActive Then
                            If Not MainForm.SyncCurrentActive Then
                                If AlarmMode = "D" Then
                                    MainForm.AlmOnOff(0).BackColor = Color.Red
                                    MainForm.AlmOnOff(0).Text = "D"
                                Else
                                    MainForm.AlmOnOff(0).BackColor = Color.GreenYellow
                                    MainForm.AlmOnOff(0).Text = "E"
                                End If
                            End If
                        End If
                        ' Reached only after "FA:D" or "FA:E" was matched.
                        CmdRes = True
                    Else
                        Console.WriteLine("Alarm Mode command is Empty")
                        Return CmdRes
                    End If
                End If
            ' Reply to setting both limits, "FAC:high,low". The high limit is the text before the
            ' first comma, and the low limit is everything after it and must be non-empty. For
            ' "FAC:80,20" this stores 80 and 20 and TempIndex ends at 2. Unlike the status reply,
            ' these writes ignore SyncAllActive and the panel is not refreshed.
            Case "c"
                If myCommandInfo.NumOfArg = 3 Then
                    Dim CurString As String
                    Dim ExpectedArg As Integer
                    ExpectedArg = 2
                    StartPosition = InStr(Reply, Delimiter)
                    If StartPosition > 0 Then
                        'extract command from here
                        CCode = Left(Reply, StartPosition - 1)
                        If CCode = "FAC" Then
                            CurString = Mid(Reply, StartPosition + 1)

                            'END PARSE COMMAND 
                            Delimiter = ","
                            StartPosition = InStr(CurString, Delimiter)
                            If StartPosition > 0 Then
                                CCode = Left(CurString, StartPosition - 1)
                                allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit = Val(CCode)
                                CCode = Mid(CurString, StartPosition + 1)

                                TempIndex = TempIndex + 1

                                If Len(CCode) > 0 Then
                                    allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit = Val(CCode)
                                    TempIndex = TempIndex + 1
                                    'update GUI if needed
                                    If Not MainForm.SyncAllActive Then
                                    Else
                                        If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                        End If
                                    End If
                                Else
                                    Console.WriteLine("Argument#2 is missing")
                                    Return CmdRes
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Return CmdRes
                            End If
                        Else
                            Console.WriteLine("Command is not: A,C")
                            Return CmdRes
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return CmdRes
                    End If ' the delimiter is identified
                    ' TempIndex is incremented once for the high limit and once for the low limit,
                    ' so a reply that got this far gives 2 and matches ExpectedArg.
                    If TempIndex = ExpectedArg Then
                        CmdRes = True
                    Else
                        Console.WriteLine("Wrong number of arguments")
                        Return CmdRes
                    End If
                End If
            ' Reply to the alarm reading: "FAR", one separator character, then a single letter.
            ' Mid(Reply, 5) starts after the fourth character, so "FAR:H" gives "H". Only "L", "H"
            ' or "N" are accepted, so "FAR:HL" or "FAR" alone fails. The reading is stored in
            ' allPiDevices, while the mode it is shown against comes from allGiDevices.
            Case "r"
                If myCommandInfo.NumOfArg = 1 Then
                    Dim ExpectedArg As Integer
                    ExpectedArg = 1
                    If Len(Reply) > 2 Then
                        CCode = Left(Reply, 3)
                        If CCode = "FAR" Then
                            CCode = Mid(Reply, 5)
                            If CCode = "L" Or CCode = "H" Or CCode = "N" Then
                                allPiDevices(MainForm.CurDevInd).FlowAlarmReading = CCode
                                'update GUI if needed
                                If Not ShortReply Then
                                    ' When the stored mode is "D" the label shows "D" greyed out,
                                    ' whatever the reading. Otherwise it shows the letter, yellow
                                    ' for "L" or "H" and whitesmoke for "N". The stored mode comes
                                    ' from an earlier status or enable/disable reply.
                                    If allGiDevices(MainForm.CurDevInd).FlowAlarmMode = "D" Then
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = "D"
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = System.Drawing.Color.WhiteSmoke
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = False
                                    Else
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.Enabled = True
                                        FlowAlarmPanel.GetInstance.lblAlarmStatus.Text = CCode
                                        If CCode <> "N" Then
                                            FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = System.Drawing.Color.Yellow
                                        Else
                                            FlowAlarmPanel.GetInstance.lblAlarmStatus.BackColor = System.Drawing.Color.WhiteSmoke
                                        End If
                                    End If
                                End If
                                CmdRes = True
                            Else
                                Console.WriteLine("Wrong Reply Parameter for A,R")
                                Return CmdRes
                            End If
                        Else
                            Console.WriteLine("Reply for A,R command is not AR")
                            Return CmdRes
                        End If
                    Else
                        Console.WriteLine("Reply for A,R command is empty")
                        Return CmdRes
                    End If
                End If
            ' Reply to setting the latch, "FAL:0" or "FAL:1". CInt throws on non-numeric text, and
            ' any other number leaves the latch unchanged while CmdRes still becomes True.
            Case "l"
                If myCommandInfo.NumOfArg = 2 Then
                    Dim CurString As String
                    Dim ExpectedArg As Integer
                    ExpectedArg = 1
                    StartPosition = InStr(Reply, Delimiter)
                    If StartPosition > 0 Then
                        'extract command from here
                        CCode = Left(Reply, StartPosition - 1)
                        If CCode = "FAL" Then
                            CurString = Mid(Reply, StartPosition + 1)
                            If Len(CurString) > 0 Then
                                Select Case CInt(CurString)
                                    Case 0
                                        allGiDevices(MainForm.CurDevInd).FlowAlarmLatch = False
                                    Case 1
                                        allGiDevices(MainForm.CurDevInd).FlowAlarmLatch = True
                                End Select
                                'update GUI if needed
                                If Not ShortReply Then
                                    FlowAlarmPanel.GetInstance.CheckBox3.Checked = allGiDevices(MainForm.CurDevInd).FlowAlarmLatch
                                End If
                                CmdRes = True
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Return CmdRes
                            End If
                        Else
                            Console.WriteLine("Command is not: A,L")
                            Return CmdRes
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return CmdRes
                    End If
                End If
        End Select
        ' Reached after a case finishes without an early Return, or when Arguments(0) matches no
        ' case or NumOfArg differs; in those last cases CmdRes is still False.
        Return CmdRes
    End Function

End Class
