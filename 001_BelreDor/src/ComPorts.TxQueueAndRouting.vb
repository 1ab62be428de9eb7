' Queues outgoing commands for a serial device link, sends them one at a time, and routes each
' reply to a handler chosen by the command that was sent. SendComandToTxQueue appends to the
' shared array TxQueue. ProcessTxQueue parses the head entry into myCommandInfo, adds a bus
' address prefix when not in RS232 mode, and hands the frame to WriteToComPortDelegate1 to be
' written asynchronously. RecupTxQueue shifts the head out. ProcessRxMessage strips the reply's
' address and dispatches on myCommandInfo.Command, so myCommandInfo must still describe the
' command whose reply arrives, as it does when nothing parses another command between send and
' reply.
Imports System.Threading
Imports System.Timers
Imports System.IO.Ports
Imports System.Text.Encoding
Partial Public Class ComPorts
    ' TxQueueTailIndex contains a pointer to next entry in transmit queue.
    ' TxQueue contains commands that cannot be issued to port at the time they are generated

    ' Functions
    Friend Function WriteToComPort(ByVal textToWrite As String) As Boolean
        ' Reopens the port when it is closed or PortChanged is set, then writes the text as given
        ' with no terminator and keeps a copy in WritenText. It returns True only after a
        ' successful write. It returns False when no port is selected, when the port still is not
        ' open, or when one of the three caught exceptions occurs.
        Try
            If SelectedPort IsNot Nothing Then
                If Not (SelectedPort.IsOpen) Or PortChanged Then
                    PortOpen = OpenComPort()
                End If
            End If
            If SelectedPort IsNot Nothing AndAlso SelectedPort.IsOpen Then
                SelectedPort.Write(textToWrite)
                WritenText = textToWrite
                Return True
            End If
        Catch ex As TimeoutException
            Call DisplayException(ModuleName, ex)
        Catch ex As InvalidOperationException
            Call DisplayException(ModuleName, ex)
            ' The port is left as it is, unlike the access-denied case below, which closes it
            ' first. ParameterChanged and the DisplayCurrentSettings event make the user interface
            ' redisplay the settings.
            ParameterChanged = True
            RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
        Catch ex As UnauthorizedAccessException
            Call DisplayException(ModuleName, ex)
            Call CloseComPort(SelectedPort)
            ParameterChanged = True
            RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
        End Try
    End Function

    ''' <summary>
    ''' Shared, so every instance uses one queue. Entries are stored in arrival order with the
    ''' oldest at index 0. When the tail has reached MaxTxQueueLen, the command is dropped and
    ''' logged, and False is returned, so only a True result means the command was queued.
    ''' </summary>
    Friend Shared Function SendComandToTxQueue(ByVal textToWrite As String) As Boolean
        If (TxQueueTailIndex < MaxTxQueueLen) Then
            TxQueue(TxQueueTailIndex) = textToWrite
            TxQueueTailIndex += 1
            Return True
        Else
            Console.WriteLine("TxQueue is overloaded: " & TxQueueTailIndex)
            Return False
        End If
    End Function
    ' Parse Tx Command from TxQueue for further processing before sending it out to RS232 port
    Friend Function GetTxCommandInfo(ByVal Command As String) As Boolean
        ' Splits the command on commas: the first field becomes Command and later fields fill
        ' Arguments in order. Tracing "t,1,D": "t" is the Command, "1" is Arguments(0), and the
        ' remaining "D" is Arguments(1), leaving ArgPtr at 3 and NumOfArg at 2.
        Dim ArgPtr As Integer
        Dim ArgPtrNext As Integer
        Dim Argp As String
        Dim delimiter As String = ","
        ' A fresh five-slot array, indexes 0 to 4, is made on every call, so no argument of the
        ' previous command survives into this parse.
        myCommandInfo.Arguments = New String(4) {}
        ' identify separate elements of Tx command

        Argp = Command
        ArgPtr = 0
        Do
            ' InStr is 1-based and returns 0 when no comma remains, which also ends the loop.
            ArgPtrNext = InStr(Argp, delimiter)
            If ArgPtrNext > 0 Then
                Dim SeparateString As String = Left(Argp, ArgPtrNext - 1)
                Argp = Mid(Argp, ArgPtrNext + 1)
                If ArgPtr = 0 Then
                    myCommandInfo.Command = SeparateString
                Else
                    myCommandInfo.Arguments(ArgPtr - 1) = SeparateString
                End If
                ArgPtr = ArgPtr + 1
            Else
                ' Text after the last comma is kept only once a command name exists. A trailing
                ' comma adds nothing: "u," gives Command "u" and NumOfArg 0.
                If Len(Argp) > 0 And ArgPtr > 0 Then
                    myCommandInfo.Arguments(ArgPtr - 1) = Argp
                    ArgPtr = ArgPtr + 1
                End If
            End If
        Loop While ArgPtrNext <> 0

        ' ArgPtr counts the command plus each stored argument, hence the minus one.
        If ArgPtr > 0 Then
            myCommandInfo.NumOfArg = ArgPtr - 1
        End If
        If ArgPtr > 0 Then
            GetTxCommandInfo = True
        Else
            ' With no comma the whole text is the command, so "pi" gives Command "pi" and NumOfArg
            ' 0. An empty string returns False and leaves Command unchanged.
            If Len(Argp) > 0 Then
                GetTxCommandInfo = True
                myCommandInfo.Command = Argp
                ArgPtr = 0
                myCommandInfo.NumOfArg = 0
            Else
                GetTxCommandInfo = False
            End If
        End If
        myCommandInfo.ValidationField = ""
    End Function

    Friend Function ProcessTxQueue() As Boolean
        Dim Result As IAsyncResult
        Dim CallIdentifier As String
        Dim txCommand As String = ""
        ' Every path returns False; the result of a send is reported through WriteCompleted, not
        ' here.
        ProcessTxQueue = False
        ' Test if TxQueue is not empty
        If TxQueueTailIndex > 0 Then
            ' Sends only the head entry TxQueue(0) and does not remove it, so the count is
            ' unchanged here. The head is first parsed into myCommandInfo, which both the routing
            ' below and ProcessRxMessage rely on.
            If ReadyToTransmit = True Then
                ' Get Command Info of the first entry
                GetTxCommandInfo(TxQueue(0))
                ' check if command should have SDI-12 address
                If MainForm.RS232 = False Then
                    ' A Commands > Global command goes to the broadcast address 00. During an
                    ' all-device update, only the command that matches the active request goes
                    ' to that request's own address: t,1,D or t,1,E for TM1, t,2,D or t,2,E for
                    ' TM2, u with arguments for EU, and fa, ta or pa with D or E for the alarms.
                    ' Every other command uses the current device address.
                    If MainForm.AllPI_Glob_Request And TxQueue(0) = MainForm.AllPI_Glob_Command Then
                        txCommand = "!00,"
                    ElseIf MainForm.RunAllPIupdateActive And MainForm.AllPI_TM1_Request And TxQueue(0) = "t,1," & MainForm.AllPI_TM1_Value Then
                        txCommand = "!" & MainForm.strAllPI_TM1_Address & ","
                    ElseIf MainForm.RunAllPIupdateActive And MainForm.AllPI_TM2_Request And TxQueue(0) = "t,2," & MainForm.AllPI_TM2_Value Then
                        txCommand = "!" & MainForm.strAllPI_TM2_Address & ","
                    ElseIf MainForm.RunAllPIupdateActive And MainForm.AllPI_TAlm_Request And TxQueue(0) = "ta," & MainForm.AllPI_TAlm_Value Then
                        txCommand = "!" & MainForm.strAllPI_TAlm_Address & ","
                    ElseIf MainForm.RunAllPIupdateActive And MainForm.AllPI_PAlm_Request And TxQueue(0) = "pa," & MainForm.AllPI_PAlm_Value Then
                        txCommand = "!" & MainForm.strAllPI_PAlm_Address & ","
                    ElseIf MainForm.RunAllPIupdateActive And MainForm.AllPI_EU_Request Then
                        If myCommandInfo.Command = "u" And myCommandInfo.NumOfArg > 0 Then
                            txCommand = "!" & MainForm.strAllPI_EU_Address & ","
                        Else
                            txCommand = "!" & MainForm.strCurrentAddress & ","
                        End If
                    ElseIf MainForm.RunAllPIupdateActive And MainForm.AllPI_Alm_Request Then
                        ' Exactly one argument is required: "fa,E" goes to the alarm address but
                        ' "fa,E,1" (NumOfArg 2) does not. The comparison with "D" and "E" is
                        ' case-sensitive.
                        If myCommandInfo.Command = "fa" And myCommandInfo.NumOfArg = 1 And (myCommandInfo.Arguments(0) = "D" Or myCommandInfo.Arguments(0) = "E") Then
                            txCommand = "!" & MainForm.strAllPI_Alm_Address & ","
                        Else
                            txCommand = "!" & MainForm.strCurrentAddress & ","
                        End If
                    Else
                        txCommand = "!" & MainForm.strCurrentAddress & ","
                    End If
                End If
                ' In RS232 mode txCommand is still empty, so only the queue text and a carriage
                ' return are sent. In bus mode with current address 2, "g" becomes "!2,g" followed
                ' by a carriage return.
                txCommand = txCommand & TxQueue(0) & vbCr
                Dim tm As DateTime = DateTime.Now
                CallIdentifier = tm.ToString()
                ' The write runs asynchronously, so this method returns before the port is
                ' written. WriteCompleted receives the send time string as the call's state
                ' object.
                Result = WriteToComPortDelegate1.BeginInvoke(txCommand, New AsyncCallback(AddressOf WriteCompleted), CallIdentifier)
                MainForm.ToolStripStatus_TQ.BackColor = Color.Yellow ' Identify transmit message is sent to port
                ' Each send advances the bar one step. Only when it reaches Maximum is the bar
                ' hidden and the menu and tool strips enabled.
                MainForm.ProgressBar1.PerformStep()
                If MainForm.ProgressBar1.Value = MainForm.ProgressBar1.Maximum Then
                    MainForm.ProgressBar1.Visible = False
                    MainForm.MenuStrip1.Enabled = True
                    MainForm.ToolStrip1.Enabled = True
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Drops the head entry by copying each slot down one place. With MaxTxQueueLen 4 it copies
    ''' 1→0, 2→1 and 3→2, and slot 3 keeps its old value. Nothing checks for an empty queue, so
    ''' callers must only call it when TxQueueTailIndex is above 0, or the index goes negative.
    ''' </summary>
    Friend Sub RecupTxQueue()
        Dim i As Integer = 0
        Dim l As Integer = MaxTxQueueLen - 1
        Do
            TxQueue(i) = TxQueue(i + 1)
            i = i + 1
            l = l - 1
        Loop While l
        TxQueueTailIndex = TxQueueTailIndex - 1
    End Sub

    ' Process Received Reply
    Friend Function ProcessRxMessage(ByVal ReplyString As String) As Boolean
        Dim PromptPtrNext As Integer
        Dim PromptStr As String
        Dim Rcode As Char
        Dim RCodestr As String
        Dim delimiter As String = ","
        ProcessRxMessage = False
        If MainForm.RS232 = False Then
            ' In bus mode the reply must start with "!" and contain a comma, and the payload is
            ' everything after the first comma. An empty reply is refused, as it has no index 0.
            If Len(ReplyString) = 0 Then Exit Function
            Rcode = ReplyString(0)
            If Rcode = "!"c Then
                PromptPtrNext = InStr(ReplyString, delimiter)
                If PromptPtrNext > 0 Then
                    ' Only the first comma is used, so "!2,AIM:3" yields "AIM:3" and later commas
                    ' stay in the payload. The address in the reply is not compared with the one
                    ' that was sent.
                    PromptStr = Mid(ReplyString, PromptPtrNext + 1)
                Else
                    Exit Function
                End If
            Else
                Exit Function
            End If
        Else
            PromptStr = ReplyString
        End If

        ' The handler is chosen by the last command parsed, not by anything in the reply. Only the
        ' "pi" and "g" cases set the return value; every other case, and an unknown command,
        ' returns False.
        If Len(myCommandInfo.Command) > 0 Then
            RCodestr = myCommandInfo.Command
            Select Case RCodestr
                Case "f"
                    Process_F_Message(PromptStr)
                Case "pi"
                    ProcessRxMessage = Process_PI_Message(PromptStr)
                    ' A False result from the PI handler is what triggers the refresh and the next
                    ' timed read.
                    If ProcessRxMessage = False Then
                        If MainForm.RunPIupdateActive = True Then
                            MainForm.PITable = MainForm.GetPITable()
                            ' Set timer to Interval setting
                            MainForm.tmrPIRead.Start()
                        End If
                        If MainForm.RunAllPIupdateActive = True Then
                            If MainForm.AllDevSynchronized = True Then
                                ' Display PIview for All Connected PI sensors
                                ' Update PITable for display status information about all PI devices
                                MainForm.TableLayoutPanel1.SuspendLayout()
                                MainForm.PITable = MainForm.GetAllPITable()
                                MainForm.TableLayoutPanel1.ResumeLayout()
                                Dim StBackColor As Color
                                Dim RowCount As Integer
                                ' Every row's number cell is reset to the first tag's background,
                                ' then the row at AllDev, the device just read, is marked blue on
                                ' white.
                                StBackColor = MainForm.TagName(0).BackColor
                                For RowCount = 0 To MainForm.TableLayoutPanel1.RowCount - 1
                                    MainForm.DeviceNum(RowCount).BackColor = StBackColor
                                    MainForm.DeviceNum(RowCount).ForeColor = Color.Black
                                Next
                                MainForm.DeviceNum(MainForm.AllDev).BackColor = Color.Blue
                                MainForm.DeviceNum(MainForm.AllDev).ForeColor = Color.White
                                ' Keeps the log button 14 pixels below the table, whose height may
                                ' change after the rebuild.
                                Dim NewLocationY As Integer = MainForm.TableLayoutPanel1.Location.Y + MainForm.TableLayoutPanel1.Height + 14
                                MainForm.btnPILogControl.Location = New Point(14, NewLocationY)
                                If allPiDevices(MainForm.CurDevInd).AllPIErrorCounter > 0 Then
                                    allPiDevices(MainForm.CurDevInd).AllPIErrorCounter = 0
                                End If
                                ' Advances round-robin through the devices. With TotalPIDev 3,
                                ' AllDev goes 0, 1, 2 and back to 0, and AllPIallRead is set on
                                ' that wrap.
                                If MainForm.AllDev < (MainForm.TotalPIDev - 1) Then
                                    MainForm.AllDev = MainForm.AllDev + 1
                                Else
                                    MainForm.AllDev = 0
                                    MainForm.AllPIallRead = True
                                End If
                                ' The device index and its bus address are switched before the
                                ' timer restarts, so the next timed read goes to the next device.
                                MainForm.CurDevInd = MainForm.AllPIDevIndexes(MainForm.AllDev) ' Get index of device from allGiDevices with allocated Address from RS232 or SDI12 bus
                                MainForm.strCurrentAddress = allGiDevices(MainForm.CurDevInd).RS845Address
                                MainForm.tmrAllPIRead.Start()
                            End If
                        End If
                    End If
                Case "g"
                    ProcessRxMessage = Process_G_Message(PromptStr)
                Case "u"
                    Process_U_Message(PromptStr)
                Case "vp"
                    Process_VP_Message(PromptStr)
                Case "ap"
                    Process_AP_Message(PromptStr)
                Case "ai"
                    Process_AI_Message(PromptStr)
                Case "tu"
                    Process_TU_Message(PromptStr)
                Case "mr"
                    Process_MR_Message(PromptStr)
                Case "fa"
                    Process_FA_Message(PromptStr)
                Case "ta"
                    Process_TA_Message(PromptStr)
                Case "pa"
                    Process_PA_Message(PromptStr)
                Case "cm", "ao"
                    Process_CM_Message(PromptStr)
                Case "t"
                    Process_T_Message(PromptStr)
                Case "p"
                    Process_P_Message(PromptStr)
                Case "r"
                    Process_R_Message(PromptStr)
                Case "mw"
                    Process_MW_Message(PromptStr)
                Case "l"
                    Process_L_Message(PromptStr)
                Case "s"
                    Process_S_Message(PromptStr)
                Case "ae"
                    Process_AE_Message(PromptStr)
                Case "c"
                    Process_C_Message(PromptStr)
                Case "z"
                    Process_Z_Message(PromptStr)
                Case "mb"
                    Process_MB_Message(PromptStr)
                Case "sc"
                    Process_SC_Message(PromptStr)
                Case "di"
                    Process_DI_Message(PromptStr)
                Case "de"
                    Process_DE_Message(PromptStr)
                Case "read"
                    Process_READ_Message(PromptStr)
                Case "write"
                    Process_WRITE_Message(PromptStr)
                Case Else
            End Select
        End If

    End Function

    ' Process AI Response - In Command AI,M? Response Is:
    ' !n:i1   where "!" is response to query character with address "n" (n = 0 to 7) to request mode. 
    'i1 can be any integer from 0 to 3 where:
    ' 0 = 0 to 5 volts; 1 = 0 to 10 volts; 2 = 1 to 5 volts; 3 = 4 to 20 mA.
    ' AI,D Response
    ' !n:d1  Where "!" is response to query character with address "n" (n can be any integer from 0 to 7) to request deadband; 
    ' d1 can be any integer from 0 to 100 (represents % of deadband).
    Friend Function Process_AI_Message(ByVal Reply As String) As Boolean
        ' Every path returns False. The reply is split at its first colon: the text before it must
        ' match the sub-command, and the text after it is the value. For example, "ai,m" expects
        ' "AIM:3", and the Arguments(0) test is lowercase and case-sensitive.
        Process_AI_Message = False
        Dim DelimiterString As String = ":"
        Dim ColonPointer As Integer
        Dim FirstLine As String
        Dim Val As String
        Dim bOpenPanel As Boolean = False
        Dim bOpenOptPanel As Boolean = False

        bOpenPanel = CopyFilePanel.panelInstance Is Nothing
        bOpenOptPanel = OptOutPanel.panelInstance Is Nothing

        ColonPointer = InStr(Reply, DelimiterString)
        If ColonPointer > 0 Then
            FirstLine = Left(Reply, ColonPointer - 1)

            Select Case myCommandInfo.Arguments(0)
                Case "m"
                    If FirstLine = "AIM" Then
                        Val = Mid(Reply, ColonPointer + 1)
                        If Len(Val) > 0 Then
                            allGiDevices(MainForm.CurDevInd).AInputType = Val
                            ' During a sync-all run, the status label changes only when
                            ' CurDevIndexTmp equals CurDevInd; otherwise every reply updates it.
                            If Not MainForm.SyncAllActive Then
                                If Val = "0" Then
                                    MainForm.ToolStripStatusLabel12.Text = "AI:0-5Vdc"
                                ElseIf Val = "1" Then
                                    MainForm.ToolStripStatusLabel12.Text = "AI:0-10Vdc"
                                ElseIf Val = "2" Then
                                    MainForm.ToolStripStatusLabel12.Text = "AI:1-5Vdc"
                                Else
                                    ' Any value other than "0", "1" or "2" shows 4-20 mA,
                                    ' including "9".
                                    MainForm.ToolStripStatusLabel12.Text = "AI:4-20mA"
                                End If
                            Else
                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                    If Val = "0" Then
                                        MainForm.ToolStripStatusLabel12.Text = "AI:0-5Vdc"
                                    ElseIf Val = "1" Then
                                        MainForm.ToolStripStatusLabel12.Text = "AI:0-10Vdc"
                                    ElseIf Val = "2" Then
                                        MainForm.ToolStripStatusLabel12.Text = "AI:1-5Vdc"
                                    Else
                                        MainForm.ToolStripStatusLabel12.Text = "AI:4-20mA"
                                    End If
                                End If
                            End If
                        End If
                        If MainForm.AnalogCalActive Then
                            If AnalogOutCalDialog.TabControl1.SelectedIndex = 0 Then
                                AnalogOutCalDialog.GroupBox5.Text = "Input Interface Type"
                                ' Conversion.Val reads the leading number and gives 0 for empty or
                                ' non-numeric text, so such a value selects the 0-5 Vdc case.
                                ' Values such as "7" reach Case Else and clear AnalogInterfaceIn.
                                Select Case CInt(Conversion.Val(Val))
                                    Case 0
                                        AnalogOutCalDialog.Text = "Analog Input Calibration: 0-5 Vdc"
                                        AnalogOutCalDialog.AnalogInterfaceIn = "5V"
                                        AnalogOutCalDialog.RadioButton1.Checked = True
                                    Case 1
                                        AnalogOutCalDialog.Text = "Analog Input Calibration: 0-10 Vdc"
                                        AnalogOutCalDialog.AnalogInterfaceIn = "10V"
                                        AnalogOutCalDialog.RadioButton2.Checked = True
                                    Case 2
                                        AnalogOutCalDialog.Text = "Analog Input Calibration: 1-5 Vdc"
                                        AnalogOutCalDialog.AnalogInterfaceIn = "1_5V"
                                        AnalogOutCalDialog.RadioButton3.Checked = True

                                    Case 3
                                        AnalogOutCalDialog.Text = "Analog Input Calibration: 4-20 mA"
                                        AnalogOutCalDialog.AnalogInterfaceIn = "20M"
                                        AnalogOutCalDialog.RadioButton4.Checked = True

                                    Case Else
                                        AnalogOutCalDialog.AnalogInterfaceIn = ""
                                End Select
                            End If
                        End If
                    Else
                        Console.WriteLine("Wrong Reply for Command: AI,M")
                        Exit Function
                    End If
                Case "d"
                    If FirstLine = "AID" Then
                        Val = Mid(Reply, ColonPointer + 1)
                        If Len(Val) > 0 Then
                            ' Only the range 0 to 100 is checked. A value outside it is logged and
                            ' the function exits.
                            If CInt(Val) >= 0 And CInt(Val) <= 100 Then
                                If myCommandInfo.NumOfArg = 1 Then

                                End If
                            Else
                                Console.WriteLine("Wrong Value for Command: AI,D")
                                Exit Function
                            End If
                        End If
                    Else
                        Console.WriteLine("Wrong Reply for Command: AI,D")
                        Exit Function
                    End If
                Case Else
                    Console.WriteLine("Not Supported argument for AI Command")
                    Exit Function
            End Select
        Else
            ' A reply without a colon clears the analog-input status label before logging.
            MainForm.ToolStripStatusLabel12.Text = ""
            Console.WriteLine("No delimiter in Reply for Command: AI")
            Exit Function
        End If
    End Function
End Class
