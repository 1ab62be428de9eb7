' Parses comma- and colon-separated replies from serial devices into per-device records and, when
' the relevant panel exists, copies the values onto the user interface. Process_PI_Message splits
' an eleven-field reading into the allPiDevices entry chosen by MainForm.CurDevInd. Once every
' field is present, it restarts the polling timers, including the round-robin walk over all PI
' devices. Process_PS_Message picks a parser from the first argument held in myCommandInfo and
' checks the prefix the reply echoes before storing settings. Both return True only when the
' expected number of fields was consumed, and each early return logs a console message and yields
' False.
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports Microsoft.Win32

Partial Public Class ComPorts

    ''' <summary>
    ''' Walks the reply with InStr, Left and Mid, taking one comma-terminated field per nesting
    ''' level and storing it in allPiDevices(MainForm.CurDevInd). MydevIndex counts the fields taken
    ''' and must reach MaxPIdelimiters for True. Example:
    ''' "10.5,9.8,1234,567,25.0,101.3,0,0,0,0000,0000" sets MassFlow to "10.5" and so on, up to
    ''' DiagnosticEventReg "0000". Fields stored before a missing comma stay written, so a truncated
    ''' reply leaves the record partly updated.
    ''' </summary>
    Friend Function Process_PI_Message(ByVal Reply As String) As Boolean
        Dim index, MydevIndex As Integer
        Dim strArrayVal As String
        Dim holder As String
        Dim delimiter As String
        Dim flag As Boolean
        Dim ReturnStatus As Boolean = False
        ' Eleven fields: ten comma-terminated ones plus the trailing diagnostic register.
        Dim MaxPIdelimiters As Integer = 11
        delimiter = ","
        flag = False
        flag = (CopyFilePanel.panelInstance Is Nothing)
        ' InStr is 1-based and returns 0 when the comma is absent. Left(Reply, index - 1) is the
        ' text before the comma and Mid(Reply, index + 1) is the remainder passed to the next
        ' level.
        index = InStr(Reply, delimiter)
        If index > 0 Then
            strArrayVal = Left(Reply, index - 1)
            allPiDevices(MainForm.CurDevInd).MassFlow = strArrayVal
            holder = Mid(Reply, index + 1)
            MydevIndex = MydevIndex + 1 'Delimiter#1
            index = InStr(holder, delimiter)
            If index > 0 Then
                strArrayVal = Left(holder, index - 1)
                allPiDevices(MainForm.CurDevInd).VolFlow = strArrayVal
                holder = Mid(holder, index + 1)
                MydevIndex = MydevIndex + 1 'Delimiter#2
                index = InStr(holder, delimiter)
                If index > 0 Then
                    strArrayVal = Left(holder, index - 1)
                    allPiDevices(MainForm.CurDevInd).Total1Reading = strArrayVal
                    holder = Mid(holder, index + 1)
                    MydevIndex = MydevIndex + 1 'Delimiter#3
                    index = InStr(holder, delimiter)
                    If index > 0 Then
                        strArrayVal = Left(holder, index - 1)
                        allPiDevices(MainForm.CurDevInd).Total2Reading = strArrayVal
                        holder = Mid(holder, index + 1)
                        MydevIndex = MydevIndex + 1 'Delimiter#4
                        index = InStr(holder, delimiter)
                        If index > 0 Then
                            strArrayVal = Left(holder, index - 1)
                            allPiDevices(MainForm.CurDevInd).GasTemperature = strArrayVal
                            holder = Mid(holder, index + 1)
                            MydevIndex = MydevIndex + 1 'Delimiter#5
                            index = InStr(holder, delimiter)
                            If index > 0 Then
                                strArrayVal = Left(holder, index - 1)
                                allPiDevices(MainForm.CurDevInd).GasPressure = strArrayVal
                                holder = Mid(holder, index + 1)
                                MydevIndex = MydevIndex + 1 'Delimiter#6
                                index = InStr(holder, delimiter)
                                If index > 0 Then
                                    strArrayVal = Left(holder, index - 1)
                                    allPiDevices(MainForm.CurDevInd).FlowAlarmReading = strArrayVal
                                    holder = Mid(holder, index + 1)
                                    MydevIndex = MydevIndex + 1 'Delimiter#7
                                    index = InStr(holder, delimiter)
                                    If index > 0 Then
                                        strArrayVal = Left(holder, index - 1)
                                        allPiDevices(MainForm.CurDevInd).TempAlarmReading = strArrayVal
                                        holder = Mid(holder, index + 1)
                                        MydevIndex = MydevIndex + 1 'Delimiter#8
                                        index = InStr(holder, delimiter)
                                        If index > 0 Then
                                            strArrayVal = Left(holder, index - 1)
                                            allPiDevices(MainForm.CurDevInd).PresAlarmReading = strArrayVal
                                            holder = Mid(holder, index + 1)
                                            MydevIndex = MydevIndex + 1 'Delimiter#9
                                            ' An empty remainder after the ninth comma means the
                                            ' reply ended early, and it is reported as the tenth
                                            ' delimiter missing.
                                            If Len(holder) > 0 Then
                                                index = InStr(holder, delimiter)
                                                If index > 0 Then
                                                    strArrayVal = Left(holder, index - 1)
                                                    allPiDevices(MainForm.CurDevInd).AlarmEventReg = strArrayVal
                                                    MydevIndex = MydevIndex + 1 'Delimiter#10
                                                    holder = Mid(holder, index + 1)
                                                    If Len(holder) > 0 Then
                                                        ' The last field takes everything that is left, so
                                                        ' any further commas stay inside DiagnosticEventReg.
                                                        allPiDevices(MainForm.CurDevInd).DiagnosticEventReg = holder
                                                        MydevIndex = MydevIndex + 1
                                                        ' Single-device polling rebuilds the PI table and
                                                        ' restarts tmrPIRead only after a complete reply has
                                                        ' been parsed.
                                                        If MainForm.RunPIupdateActive = True Then
                                                            MainForm.PITable = MainForm.GetPITable()
                                                            MainForm.tmrPIRead.Start()
                                                        End If
                                                        ' All-device mode acts only while
                                                        ' MainForm.AllDevSynchronized is True; otherwise
                                                        ' tmrAllPIRead is not restarted here.
                                                        If MainForm.RunAllPIupdateActive = True Then
                                                            If MainForm.AllDevSynchronized = True Then
                                                                ' Layout is suspended while the whole table is
                                                                ' rebuilt, so the panel is laid out once when it
                                                                ' resumes.
                                                                MainForm.TableLayoutPanel1.SuspendLayout()

                                                                MainForm.PITable = MainForm.GetAllPITable()

                                                                MainForm.TableLayoutPanel1.ResumeLayout()

                                                                Dim HeaderColor As Color
                                                                ' Every DeviceNum row is reset to the header colour
                                                                ' taken from TagName(0). Then the row of the device
                                                                ' just read (AllDev) is marked white on blue.
                                                                HeaderColor = MainForm.TagName(0).BackColor
                                                                For index = 0 To (MainForm.TableLayoutPanel1.RowCount - 1)
                                                                    MainForm.DeviceNum(index).BackColor = HeaderColor
                                                                    MainForm.DeviceNum(index).ForeColor = Color.Black
                                                                Next index
                                                                MainForm.DeviceNum(MainForm.AllDev).BackColor = Color.Blue
                                                                MainForm.DeviceNum(MainForm.AllDev).ForeColor = Color.White
                                                                Dim ypos As Integer
                                                                ' The log button is placed 14 pixels below the
                                                                ' table's current bottom edge, measured after the
                                                                ' rebuild.
                                                                ypos = MainForm.TableLayoutPanel1.Location.Y + MainForm.TableLayoutPanel1.Height + 14
                                                                MainForm.btnPILogControl.Location = New Point(14, ypos)

                                                                ' A complete reply clears this device's all-PI error
                                                                ' count.
                                                                If allPiDevices(MainForm.CurDevInd).AllPIErrorCounter > 0 Then
                                                                    allPiDevices(MainForm.CurDevInd).AllPIErrorCounter = 0
                                                                End If

                                                                ' Round-robin advance: with TotalPIDev = 3, AllDev
                                                                ' steps 0, 1, 2 and then wraps to 0. AllPIallRead is
                                                                ' set on the wrap, after the last device in the
                                                                ' cycle has been read.
                                                                If (MainForm.AllDev < (MainForm.TotalPIDev - 1)) Then
                                                                    MainForm.AllDev += 1
                                                                Else
                                                                    MainForm.AllDev = 0
                                                                    MainForm.AllPIallRead = True
                                                                End If
                                                                ' AllPIDevIndexes maps the position in the cycle to
                                                                ' a device array index. The next request's address
                                                                ' is taken from that index in allGiDevices before
                                                                ' tmrAllPIRead restarts.
                                                                MainForm.CurDevInd = MainForm.AllPIDevIndexes(MainForm.AllDev)
                                                                MainForm.strCurrentAddress = allGiDevices(MainForm.CurDevInd).RS845Address
                                                                MainForm.tmrAllPIRead.Start()
                                                            End If
                                                        End If
                                                    Else
                                                        Console.WriteLine("Data field #11 is missing for PI command")
                                                        Return ReturnStatus
                                                    End If
                                                Else
                                                    Console.WriteLine("Last Delimiter ',' is missing for PI command")
                                                    Return ReturnStatus
                                                End If
                                            Else
                                                Console.WriteLine("Delimiter#10 is missing for PI")
                                                Return ReturnStatus
                                            End If
                                        Else
                                            Console.WriteLine("Delimiter#9 is missing for PI")
                                            Return ReturnStatus
                                        End If
                                    Else
                                        Console.WriteLine("Delimiter#8 is missing for PI")
                                        Return ReturnStatus
                                    End If
                                Else
                                    Console.WriteLine("Delimiter#7 is missing for PI")
                                    Return ReturnStatus
                                End If
                            Else
                                Console.WriteLine("Delimiter#6 is missing for PI")
                                Return ReturnStatus
                            End If
                        Else
                            Console.WriteLine("Delimiter#5 is missing for PI")
                            Return ReturnStatus
                        End If
                    Else
                        Console.WriteLine("Delimiter#4 is missing for PI")
                        Return ReturnStatus
                    End If
                Else
                    Console.WriteLine("Delimiter#3 is missing for PI")
                    Return ReturnStatus
                End If
            Else
                Console.WriteLine("Delimiter#2 ',' is missing for PI")
                Return ReturnStatus
            End If
        Else
            Console.WriteLine("Delimiter ',' is missing")
            Return ReturnStatus
        End If

        ' Reached only when no early return occurred, which means all 11 fields were taken.
        If MydevIndex = MaxPIdelimiters Then
            ReturnStatus = True
        End If
        Return ReturnStatus
    End Function

#Disable Warning BC42105 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' Selects a parser from myCommandInfo.Arguments(0). Each case expects the reply to echo a
    ''' prefix ("PSM", "PSL", "PSC", "PSP" plus a slot, or "PSA") before a colon, followed by its
    ''' data. CMDcount is the number of parts a case must take, and success increments MydevIndex
    ''' once. An argument that matches no case leaves both at zero, so the function returns True
    ''' without changing anything.
    ''' </summary>
    Friend Function Process_PS_Message(ByVal Reply As String) As Boolean
        Dim index, MydevIndex, command_delimit, CMDdelimiter As Integer
        Dim LeftPort As String
        Dim holder As String
        Dim delimiter As String
        Dim ReturnStatus As Boolean = False
        Dim flag As Boolean
        Dim CMDcount As Integer
        delimiter = ":"
        flag = False
        ' flag is True when the DataLog panel has not been created. Every UI update below is then
        ' skipped, while device fields are still stored.
        flag = (DataLog_Panel.panelInstance Is Nothing)
        Select Case myCommandInfo.Arguments(0)
            Case "m"

                ' Each case expects exactly one data part after the colon.
                CMDcount = 1
                index = InStr(Reply, delimiter)
                If index > 0 Then
                    LeftPort = Left(Reply, index - 1)
                    If LeftPort = "PSM" Then
                        Reply = Mid(Reply, index + 1)
                        If Len(Reply) > 0 Then
                            ' Radio buttons are set only when the command carried one argument:
                            ' "E" selects RadioButton1 and any other value selects RadioButton2.
                            ' This case stores nothing on the device record.
                            If myCommandInfo.NumOfArg = 1 Then
                                If flag = False Then
                                    Select Case Reply
                                        Case "E"
                                            DataLog_Panel.GetInstance.RadioButton1.Checked = True
                                        Case Else
                                            DataLog_Panel.GetInstance.RadioButton2.Checked = True
                                    End Select
                                End If
                            End If
                            MydevIndex = MydevIndex + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return ReturnStatus
                        End If


                    Else
                        Console.WriteLine("Command is not: PS,M")
                        Return ReturnStatus
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ReturnStatus
                End If

            Case "l"

                CMDcount = 1
                index = InStr(Reply, delimiter)
                If index > 0 Then
                    LeftPort = Left(Reply, index - 1)
                    If LeftPort = "PSL" Then


                        Reply = Mid(Reply, index + 1)
                        If Len(Reply) > 0 Then
                            ' The loop setting is kept as the reply text on the allGiDevices entry
                            ' before the panel is touched.
                            allGiDevices(MainForm.CurDevInd).PSP_Loop = Reply
                            If myCommandInfo.NumOfArg = 1 Then
                                If flag = False Then
                                    ' "E" maps to RadioButton4 and every other value to
                                    ' RadioButton3.
                                    Select Case Reply
                                        Case "E"
                                            DataLog_Panel.GetInstance.RadioButton4.Checked = True
                                        Case Else
                                            DataLog_Panel.GetInstance.RadioButton3.Checked = True
                                    End Select
                                End If
                            End If

                            MydevIndex = MydevIndex + 1
                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return ReturnStatus
                        End If


                    Else
                        Console.WriteLine("Command is not: PS,L")
                        Return ReturnStatus
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ReturnStatus
                End If

            Case "c"

                CMDcount = 1
                index = InStr(Reply, delimiter)
                If index > 0 Then
                    LeftPort = Left(Reply, index - 1)
                    If LeftPort = "PSC" Then
                        Reply = Mid(Reply, index + 1)
                        If Len(Reply) > 0 Then
                            ' Only "R" sets PSP_RunFlag; any other value clears it, and CheckBox1
                            ' mirrors the same test.
                            Select Case Reply
                                Case "R"
                                    allGiDevices(MainForm.CurDevInd).PSP_RunFlag = True
                                Case Else
                                    allGiDevices(MainForm.CurDevInd).PSP_RunFlag = False
                            End Select
                            If myCommandInfo.NumOfArg = 1 Then
                                If flag = False Then
                                    Select Case Reply
                                        Case "R"
                                            DataLog_Panel.GetInstance.CheckBox1.Checked = True
                                        Case Else
                                            DataLog_Panel.GetInstance.CheckBox1.Checked = False
                                    End Select
                                End If
                            End If

                            MydevIndex = MydevIndex + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")

                            Return ReturnStatus
                        End If


                    Else
                        Console.WriteLine("Command is not: PS,C")
                        Return ReturnStatus
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ReturnStatus
                End If

            Case "p"

                CMDcount = 1
                index = InStr(Reply, delimiter)
                If index > 0 Then
                    Dim holderCMD, LeftTwoPorts As String
                    ' Left(Reply, index - 3) equals "PSP" only when exactly five characters
                    ' precede the colon, so the slot number must be two characters. Example:
                    ' "PSP03:12.5,30" gives index 6, prefix "PSP", holderCMD "03", SlotNumber 2,
                    ' set point "12.5" and time "30". Math.Max keeps the length passed to Left
                    ' from going negative on short replies.
                    LeftTwoPorts = Left(Reply, Math.Max(index - 3, 0))
                    LeftPort = Left(Reply, index - 1)
                    If LeftTwoPorts = "PSP" Then
                        holderCMD = Mid(LeftPort, 4)
                        If Len(holderCMD) > 0 Then
                            ' Val reads only the leading numeric part, so a non-numeric slot gives
                            ' 0 and is rejected. Slots are 1-based in the reply and 0-based in
                            ' PSPsetPoint and PSPtime.
                            If CInt(CStr(Val(holderCMD))) > 0 Then
                                Dim SlotNumber As Integer
                                SlotNumber = CInt(CStr(Val(holderCMD))) - 1
                                Reply = Mid(Reply, index + 1)
                                ' The payload after the colon is split at its first comma into set
                                ' point and time. LeftTwoPorts and LeftPort are reused to hold
                                ' those two values.
                                delimiter = ","
                                index = InStr(Reply, delimiter)
                                If index > 0 Then
                                    LeftTwoPorts = Left(Reply, index - 1)
                                    LeftPort = Mid(Reply, index + 1)
                                    ' An empty time after the comma is rejected before either
                                    ' array is written, so the slot keeps its earlier values.
                                    If Len(LeftPort) > 0 Then
                                        PSPsetPoint(SlotNumber) = LeftTwoPorts
                                        PSPtime(SlotNumber) = LeftPort
                                        ' This case expects two command arguments before the
                                        ' slot's set-point and time boxes are refreshed from the
                                        ' stored arrays.
                                        If myCommandInfo.NumOfArg = 2 Then
                                            If flag = False Then

                                                DataLog_Panel.GetInstance.SPText(SlotNumber).Text = PSPsetPoint(SlotNumber)
                                                DataLog_Panel.GetInstance.TimeText(SlotNumber).Text = PSPtime(SlotNumber)
                                            End If

                                        End If
                                    Else
                                        Console.WriteLine("Data Field #3 is missing")
                                        Return ReturnStatus
                                    End If

                                Else
                                    Console.WriteLine("Data Field #2 is missing")
                                    Return ReturnStatus
                                End If
                            Else
                                Console.WriteLine("Slot number is not valid")
                                Return ReturnStatus
                            End If

                            MydevIndex = MydevIndex + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return ReturnStatus
                        End If


                    Else
                        Console.WriteLine("Command is not: PS,P")
                        Return ReturnStatus
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ReturnStatus
                End If

            Case "a"

                CMDcount = 1
                index = InStr(Reply, delimiter)
                If index > 0 Then
                    LeftPort = Left(Reply, index - 1)
                    If LeftPort = "PSA" Then
                        Reply = Mid(Reply, index + 1)
                        If Len(Reply) > 0 Then
                            ' The mask text is saved to the device record even when the panel is
                            ' closed or the argument count differs.
                            allGiDevices(MainForm.CurDevInd).PSP_Mask = Reply
                            If flag = False Then
                                ' The mask arrives as hex text, and the "&H" prefix lets CInt read
                                ' it as a hexadecimal literal. A reply that is not valid hex makes
                                ' CInt throw rather than return False.
                                holder = "&H" + Reply
                                If myCommandInfo.NumOfArg = 1 Then
                                    Dim value As Integer = CInt(holder)
                                    ' Bits 0 to 15 drive chkMask(0) to chkMask(15). With reply
                                    ' "0005", value is 5, so bits 0 and 2 check their boxes and
                                    ' the other fourteen are cleared.
                                    For CMDdelimiter = 0 To 15
                                        command_delimit = 1 << CMDdelimiter
                                        command_delimit = command_delimit And value
                                        If command_delimit > 0 Then
                                            DataLog_Panel.GetInstance.chkMask(CMDdelimiter).Checked = True
                                        Else
                                            DataLog_Panel.GetInstance.chkMask(CMDdelimiter).Checked = False
                                        End If
                                    Next

                                End If


                            End If
                            MydevIndex = MydevIndex + 1

                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return ReturnStatus
                        End If

                    Else
                        Console.WriteLine("Command is not: PS,A")
                        Return ReturnStatus
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return ReturnStatus
                End If


        End Select

        ' Every case sets CMDcount to 1, so True means the selected case stored its single data
        ' part.
        If MydevIndex = CMDcount Then
            ReturnStatus = True
        End If
        Return ReturnStatus
    End Function
#Enable Warning BC42105 ' Function doesn't return a value on all code paths


End Class
