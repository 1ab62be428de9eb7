' Parses text replies of the form command, colon, value for the alarm-event, diagnostic-event,
' backlight and flow-unit commands, and stores the value into the record of the device selected by
' MainForm.CurDevInd in allPiDevices or allGiDevices. Each function splits the reply at its first
' colon. It checks the text before the colon against the command described by myCommandInfo (its
' NumOfArg and first argument), and only then reads the text after it. The event functions also
' copy the stored hex register, bit by bit, onto AER_Panel or SEM_Panel controls, and the units
' function refreshes status-bar, FindDirectoriesPanel and Total1Panel text, each only when that
' panel's instance exists. myCommandInfo must already describe the command that produced the
' reply, because the same reply text is read differently depending on its argument count. A
' function returns True only on paths that count a parsed field: the single-argument mask and
' latch replies and the single-field units reply.
Imports System.IO.Ports
Partial Public Class ComPorts


    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '                   Process AE Modbus message 
    '                   <Group> _AlarmEventsStatusReg
    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Friend Function Process_AE_Message(ByVal Reply As String) As Boolean
        ' Cmd first holds the reply prefix before the colon, and is later reused to build the "&H"
        ' hex literal passed to CInt.
        Dim Cmd As String
        Dim ZeroCh As String
        ' Mask holds the reply's hex value as an integer, and each bit from 0 to 13 drives one
        ' panel control.
        Dim Mask As Integer
        Dim Temp As String
        Dim rtnStatus As Boolean = False

        ZeroCh = ":"
        Dim ececInd As Boolean = False
        Dim Ulabels_Empty As Boolean = False

        ' FieldCnt is incremented only in the mask and latch branches, and the final comparison
        ' with LastField (1) decides the return value.
        Dim FieldCnt As Integer = 0
        Dim ArgStr As String
        Dim LastField As Integer = 1
        Dim TempInt As Integer
        Dim Bitval As Integer
        Dim j As Integer

        ' True when no AER_Panel instance exists, so the bit loops below are skipped and only the
        ' device record is updated.
        ececInd = AER_Panel.panelInstance Is Nothing
        Ulabels_Empty = FUC_Panel.panelInstance Is Nothing

        ' InStr is 1-based and returns 0 when there is no colon. For "AE:3F" it returns 3, so Cmd
        ' becomes "AE" and the value text becomes "3F".
        TempInt = InStr(Reply, ZeroCh)

        If TempInt > 0 Then
            ' command/argument might be passed w/o spaces then the App may not find proper field
            ' So, Verify that All Delimiters are exist
            Cmd = Left$(Reply, TempInt - 1)
            ' With no argument, the reply carries the current alarm/event status value, so the
            ' prefix must be exactly "AE".
            If myCommandInfo.NumOfArg = 0 Then
                ' The syntax does not expect any arguments input
                If Cmd = "AE" Then
                    ' Mid takes everything after the first colon, so any later colons stay in the
                    ' value text and make the hex check below fail.
                    Temp = Mid(Reply, TempInt + 1)
                    If Len(Temp) > 0 Then

                        ' Text that is not hex returns False before anything is stored. Otherwise
                        ' the raw reply text is stored, then parsed as hex.
                        If Not IsNumeric("&H" & Temp) Then Return rtnStatus
                        allPiDevices(MainForm.CurDevInd).AlarmEventReg = Temp

                        Cmd = "&H" & Temp
                        ' CInt on an "&H" literal reads the text as hexadecimal, so "3F" gives 63.
                        Mask = CInt(Cmd)
                        If ececInd = False Then
                            ' Bits 0 to 13 map one-to-one onto Ulabels(0) to Ulabels(13), and
                            ' higher bits are ignored. With Mask 63 (binary 111111), labels 0 to 5
                            ' show a red "X" and labels 6 to 13 a green "O".
                            For j = 0 To 13
                                Bitval = 1 << j
                                ' ANDing with a single-bit value leaves either 0 or that bit's
                                ' positive value, so the "> 0" test is a plain bit test.
                                TempInt = Bitval And Mask
                                If TempInt > 0 Then
                                    AER_Panel.GetInstance.Ulabels(j).Text = "X"
                                    AER_Panel.GetInstance.Ulabels(j).ForeColor = Color.Red
                                Else
                                    AER_Panel.GetInstance.Ulabels(j).Text = "O"
                                    AER_Panel.GetInstance.Ulabels(j).ForeColor = Color.Green
                                End If
                            Next
                        End If
                    Else
                        ' An empty value after the colon is logged and returns False without
                        ' touching the device record.
                        Console.WriteLine("Argument#1 is missing for 'AE' command")
                        Return rtnStatus
                    End If
                Else
                    Console.WriteLine("Command is not: AE")
                    Return rtnStatus
                End If

            Else
                ' This command has the argument
                ArgStr = myCommandInfo.Arguments(0)
                ' The argument letter is matched in either case by testing both spellings
                ' explicitly.
                If (ArgStr = "M") Or (ArgStr = "m") Then

                    ' The reply prefix is the command name joined to its argument letter, so an
                    ' "ae,m" request must come back as "AEM".
                    If Cmd = "AEM" Then
                        Temp = Mid(Reply, TempInt + 1)
                        ' Only a single-argument mask reply is hex-checked, counted and copied to
                        ' the chkMask boxes. With more arguments, the text after the colon is
                        ' stored as-is.
                        If myCommandInfo.NumOfArg = 1 Then
                            If Len(Temp) > 0 Then

                                If Not IsNumeric("&H" & Temp) Then Return rtnStatus
                                allGiDevices(MainForm.CurDevInd).AlarmEventsMaskRegister = Temp

                                Cmd = "&H" & Temp
                                Mask = CInt(Cmd)
                                If ececInd = False Then
                                    For j = 0 To 13
                                        Bitval = 1 << j
                                        TempInt = Bitval And Mask
                                        If TempInt > 0 Then
                                            ' Each set bit j checks chkMask(j), and each clear bit
                                            ' unchecks it, so every box from 0 to 13 is rewritten
                                            ' on each reply.
                                            AER_Panel.GetInstance.chkMask(j).Checked = True
                                        Else
                                            AER_Panel.GetInstance.chkMask(j).Checked = False
                                        End If
                                    Next
                                End If
                                ' This is the count that lets the function return True for a mask
                                ' reply.
                                FieldCnt = FieldCnt + 1
                            Else
                                Console.WriteLine("Data Field #1 is missing for ae,m command")
                                Return rtnStatus
                            End If
                        Else
                            ' This store happens without hex validation or a panel update, and
                            ' FieldCnt stays 0, so the function returns False.
                            allGiDevices(MainForm.CurDevInd).AlarmEventsMaskRegister = Temp
                        End If
                    Else
                        Console.WriteLine("Wrong Reply for ae,m command")
                        Return rtnStatus
                    End If

                ElseIf (ArgStr = "L") Or (ArgStr = "l") Then

                    ' This branch mirrors the mask branch, except the value goes to
                    ' AlarmEventsLatchRegister and the chkLatch boxes.
                    If Cmd = "AEL" Then
                        Temp = Mid(Reply, TempInt + 1)
                        If myCommandInfo.NumOfArg = 1 Then
                            If Len(Temp) > 0 Then

                                If Not IsNumeric("&H" & Temp) Then Return rtnStatus
                                ' The latch value is stored as the raw reply text, the same way
                                ' the mask value is.
                                allGiDevices(MainForm.CurDevInd).AlarmEventsLatchRegister = Temp

                                Cmd = "&H" & Temp
                                Mask = CInt(Cmd)
                                If ececInd = False Then
                                    For j = 0 To 13
                                        Bitval = 1 << j
                                        TempInt = Bitval And Mask
                                        If TempInt > 0 Then
                                            AER_Panel.GetInstance.chkLatch(j).Checked = True
                                        Else
                                            AER_Panel.GetInstance.chkLatch(j).Checked = False
                                        End If
                                    Next
                                End If
                                ' This is the count that lets the function return True for a latch
                                ' reply.
                                FieldCnt = FieldCnt + 1
                            Else
                                Console.WriteLine("Data Field #1 is missing for ae,l command")
                                Return rtnStatus
                            End If
                        Else
                            ' With more than one argument, the latch text is stored unvalidated
                            ' and is not counted.
                            allGiDevices(MainForm.CurDevInd).AlarmEventsLatchRegister = Temp
                        End If
                    Else
                        Console.WriteLine("Wrong Reply for ae,l command")
                        Return rtnStatus
                    End If
                ElseIf (ArgStr = "R") Or (ArgStr = "r") Then
                    If Cmd = "AER" Then

                        ' An "AER" reply sets the stored status to the fixed text "0x0", whatever
                        ' follows the colon in the reply.
                        allPiDevices(MainForm.CurDevInd).AlarmEventReg = "0x0"

                        ' If synch message on FUC is received - update Ulabel fields
                        Cmd = "&H" & allPiDevices(MainForm.CurDevInd).AlarmEventReg
                        Mask = CInt(Cmd)
                        If ececInd = False Then
                            For j = 0 To 13
                                Bitval = 1 << j
                                TempInt = Bitval And Mask
                                If TempInt > 0 Then
                                    AER_Panel.GetInstance.Ulabels(j).Text = "X"
                                    AER_Panel.GetInstance.Ulabels(j).ForeColor = Color.Red
                                Else
                                    AER_Panel.GetInstance.Ulabels(j).Text = "O"
                                    AER_Panel.GetInstance.Ulabels(j).ForeColor = Color.Green
                                End If
                            Next
                        End If
                    Else
                        Console.WriteLine("Wrong Reply for ae,r command")
                        Return rtnStatus
                    End If
                End If
            End If
        Else
            Console.WriteLine("Delimiter for 'AE' command ':' is missing")
            Return rtnStatus
        End If

        ' LastField is 1, so exactly one counted field gives True. The no-argument and "R" paths
        ' never count, so they end here with False.
        If FieldCnt = LastField Then
            rtnStatus = True
        End If
        Return rtnStatus

    End Function

    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '                   Process DE Modbus message 
    '                   <Group> _DiagnosticEventsStatusReg
    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Friend Function Process_DE_Message(ByVal Reply As String) As Boolean
        Dim Cmd As String
        Dim ZeroCh As String
        Dim Mask As Integer
        Dim Temp As String
        Dim rtnStatus As Boolean = False

        ZeroCh = ":"
        Dim ececInd As Boolean = False
        Dim Ulabels_Empty As Boolean = False

        Dim FieldCnt As Integer = 0
        Dim ArgStr As String
        Dim LastField As Integer = 1
        Dim TempInt As Integer
        Dim Bitval As Integer
        Dim j As Integer

        ' True when no SEM_Panel instance exists, in which case only the device records are
        ' written.
        ececInd = SEM_Panel.panelInstance Is Nothing

        ' The split works as in Process_AE_Message: the command prefix comes before the first
        ' colon and the value comes after it.
        TempInt = InStr(Reply, ZeroCh)

        If TempInt > 0 Then
            ' command/argument might be passed w/o spaces then the App may not find proper field
            ' So, Verify that All Delimiters are exist
            Cmd = Left$(Reply, TempInt - 1)
            If myCommandInfo.NumOfArg = 0 Then
                ' The syntax does not expect any arguments input
                If Cmd = "DE" Then
                    Temp = Mid(Reply, TempInt + 1)
                    If Len(Temp) > 0 Then

                        If Not IsNumeric("&H" & Temp) Then Return rtnStatus
                        allPiDevices(MainForm.CurDevInd).DiagnosticEventReg = Temp

                        Cmd = "&H" & Temp
                        Mask = CInt(Cmd)
                        If ececInd = False Then
                            ' Diagnostic replies use 16 bits (0 to 15), two more than the
                            ' alarm-event loops. So "8001" marks Ulabels(0) and Ulabels(15) with a
                            ' red "X" and the rest with a green "O".
                            For j = 0 To 15
                                Bitval = 1 << j
                                TempInt = Bitval And Mask
                                If TempInt > 0 Then
                                    SEM_Panel.GetInstance.Ulabels(j).Text = "X"
                                    SEM_Panel.GetInstance.Ulabels(j).ForeColor = Color.Red
                                Else
                                    SEM_Panel.GetInstance.Ulabels(j).Text = "O"
                                    SEM_Panel.GetInstance.Ulabels(j).ForeColor = Color.Green
                                End If
                            Next
                        End If
                    Else
                        Console.WriteLine("Argument#1 is missing for 'DE' command")
                        Return rtnStatus
                    End If
                Else
                    Console.WriteLine("Command is not: DE")
                    Return rtnStatus
                End If

            Else
                ' This command has the argument
                ArgStr = myCommandInfo.Arguments(0)
                If (ArgStr = "M") Or (ArgStr = "m") Then

                    ' The mask reply prefix must be "DEM", and its value goes to
                    ' allGiDevices.DiagEventsMaskRegister.
                    If Cmd = "DEM" Then

                        Temp = Mid(Reply, TempInt + 1)
                        ' As with "AEM", only the single-argument form is validated, mirrored to
                        ' chkMask and counted.
                        If myCommandInfo.NumOfArg = 1 Then
                            If Len(Temp) > 0 Then

                                If Not IsNumeric("&H" & Temp) Then Return rtnStatus
                                allGiDevices(MainForm.CurDevInd).DiagEventsMaskRegister = Temp

                                Cmd = "&H" & Temp
                                Mask = CInt(Cmd)
                                If ececInd = False Then
                                    For j = 0 To 15
                                        Bitval = 1 << j
                                        TempInt = Bitval And Mask
                                        If TempInt > 0 Then
                                            SEM_Panel.GetInstance.chkMask(j).Checked = True
                                        Else
                                            SEM_Panel.GetInstance.chkMask(j).Checked = False
                                        End If
                                    Next
                                End If
                                ' This is the count that lets the function return True for a
                                ' diagnostic mask reply.
                                FieldCnt = FieldCnt + 1
                            Else
                                Console.WriteLine("Data Field #1 is missing for de,m command")
                                Return rtnStatus
                            End If
                        Else
                            allGiDevices(MainForm.CurDevInd).DiagEventsMaskRegister = Temp
                        End If
                    Else
                        Console.WriteLine("Wrong Reply for de,m command")
                        Return rtnStatus
                    End If

                ElseIf (ArgStr = "L") Or (ArgStr = "l") Then
                    ' The latch reply prefix must be "DEL", and its value drives the 16 chkLatch
                    ' boxes.
                    If Cmd = "DEL" Then

                        Temp = Mid(Reply, TempInt + 1)
                        If myCommandInfo.NumOfArg = 1 Then
                            If Len(Temp) > 0 Then

                                If Not IsNumeric("&H" & Temp) Then Return rtnStatus
                                allGiDevices(MainForm.CurDevInd).DiagEventsLatchRegister = Temp

                                Cmd = "&H" & Temp
                                Mask = CInt(Cmd)
                                If ececInd = False Then
                                    For j = 0 To 15
                                        Bitval = 1 << j
                                        TempInt = Bitval And Mask
                                        If TempInt > 0 Then
                                            SEM_Panel.GetInstance.chkLatch(j).Checked = True
                                        Else
                                            SEM_Panel.GetInstance.chkLatch(j).Checked = False
                                        End If
                                    Next
                                End If
                                ' This is the count that lets the function return True for a
                                ' diagnostic latch reply.
                                FieldCnt = FieldCnt + 1
                            Else
                                Console.WriteLine("Data Field #1 is missing for de,l command")
                                Return rtnStatus
                            End If
                        Else
                            allGiDevices(MainForm.CurDevInd).DiagEventsLatchRegister = Temp
                        End If
                    Else
                        Console.WriteLine("Wrong Reply for de,l command")
                        Return rtnStatus
                    End If
                ElseIf (ArgStr = "R") Or (ArgStr = "r") Then
                    If Cmd = "DER" Then

                        ' A "DER" reply sets the stored diagnostic status to the fixed text "0x0"
                        ' regardless of the reply value.
                        allPiDevices(MainForm.CurDevInd).DiagnosticEventReg = "0x0"

                        ' If synch message on FUC is received - update Ulabel fields
                        Cmd = "&H" & allPiDevices(MainForm.CurDevInd).DiagnosticEventReg
                        Mask = CInt(Cmd)
                        If ececInd = False Then
                            For j = 0 To 15
                                Bitval = 1 << j
                                TempInt = Bitval And Mask
                                If TempInt > 0 Then
                                    SEM_Panel.GetInstance.Ulabels(j).Text = "X"
                                    SEM_Panel.GetInstance.Ulabels(j).ForeColor = Color.Red
                                Else
                                    SEM_Panel.GetInstance.Ulabels(j).Text = "O"
                                    SEM_Panel.GetInstance.Ulabels(j).ForeColor = Color.Green
                                End If
                            Next
                        End If
                    Else
                        Console.WriteLine("Wrong Reply for de,r command")
                        Return rtnStatus
                    End If

                End If
            End If
        Else
            Console.WriteLine("Delimiter for 'DE' command ':' is missing")
            Return rtnStatus
        End If

        ' True only after a counted mask or latch reply. The other paths return False even when
        ' they stored a value.
        If FieldCnt = LastField Then
            rtnStatus = True
        End If
        Return rtnStatus

    End Function

    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '                   Process B Modbus message 
    '                   <Group> _LCDbackLightControlReg (in mA)
    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Friend Function Process_B_Message(ByVal Reply As String) As Boolean
        Dim Cmd As String
        Dim ZeroCh As String
        Dim TempInt As Integer
        Dim Temp As String

        Dim FieldCnt As Integer
        ' This is set from whether FUC_Panel has an instance. Nothing later in this function reads
        ' it.
        Dim EmptyLCDbacklightVal As Boolean = False
        Dim CurrentmA As Double
        Dim bitsValue As Double
        Dim LastField As Integer = 1
        Dim rtnStatus As Boolean = False

        FieldCnt = 0
        ZeroCh = ":"
        EmptyLCDbacklightVal = False

        ' When FUC_Panel has no instance, this flag is True. Everything below runs either way.
        EmptyLCDbacklightVal = FUC_Panel.panelInstance Is Nothing

        TempInt = InStr(Reply, ZeroCh)

        If TempInt > 0 Then
            ' command/argument might be passed w/o spaces then the App may not find proper field
            ' So, Verify that All Delimiters are exist
            Cmd = Left$(Reply, TempInt - 1)
            ' The backlight reply prefix must be exactly "B", and the argument count only chooses
            ' how the value is scaled.
            If Cmd = "B" Then
                ' The syntax does not expect any arguments input
                Temp = Mid(Reply, TempInt + 1)

                If Len(Temp) > 0 Then

                    If myCommandInfo.NumOfArg = 0 Then
                        ' With no argument, the value is read as a percentage of 4095. "100" gives
                        ' 4095, then (4095 - 2095) / 20 = 100. "50" gives 2047.5, which becomes
                        ' -2.375 and is clamped to 0.
                        CurrentmA = CDbl(4095 * Val(Temp)) / 100 ' Calculate DA
                        bitsValue = (CurrentmA - 2095) / 20
                        ' The clamp keeps the stored backlight from going negative. Val returns 0
                        ' for text with no leading number, which would give about -104.75 before
                        ' clamping.
                        If bitsValue < 0 Then
                            bitsValue = 0
                        End If
                        ' "#0.#" keeps at most one decimal, so 100 is stored as "100" and 2.375 as
                        ' "2.4".
                        allGiDevices(MainForm.CurDevInd).LCD_BackLight = Format(bitsValue, "#0.#")
                    Else
                        ' With an argument, the reply value is already in raw counts, so only the
                        ' offset and divide apply: "3095" gives (3095 - 2095) / 20 = 50.
                        CurrentmA = CDbl(Val(Temp))
                        bitsValue = (CurrentmA - 2095) / 20
                        If bitsValue < 0 Then
                            bitsValue = 0
                        End If
                        allGiDevices(MainForm.CurDevInd).LCD_BackLight = Format(bitsValue, "#0.#")
                    End If

                Else
                    Console.WriteLine("Argument#1 is missing for 'B' command")
                    Return rtnStatus
                End If
            Else
                Console.WriteLine("Command is not: B")
                Return rtnStatus
            End If
        Else
            Console.WriteLine("Delimiter for 'B' command ':' is missing")
            Return rtnStatus
        End If

        ' FieldCnt is never incremented in this function, so it returns False even after
        ' LCD_BackLight has been stored.
        If FieldCnt = LastField Then
            rtnStatus = True
        End If
        Return rtnStatus

    End Function

    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '                   Process U Modbus message
    '                   <Group> _ProcessIndependentReg
    ' ''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Friend Function Process_U_Message(ByVal Reply As String) As Boolean
        Dim Cmd As String
        Dim ZeroCh As String
        Dim TempInt As Integer
        Dim Temp As String
        Dim Delim As String

        Dim FieldCnt As Integer
        Dim ItemFirst As String
        Dim ItemSecond As String
        Dim ItemThird As String
        Dim ItemFourth As String
        Dim LastField As Integer = 1
        Dim rtnStatus As Boolean = False
        Dim TempReply As String

        ZeroCh = ":"
        FieldCnt = 0
        Dim FindDirectoryEmpty As Boolean = False
        Dim Total1PanelEmpty As Boolean = False

        TempInt = InStr(Reply, ZeroCh)

        ' Each panel is checked once up front. Its text is updated below only if it exists, while
        ' the device record is written either way.
        FindDirectoryEmpty = FindDirectoriesPanel.panelInstance Is Nothing
        Total1PanelEmpty = Total1Panel.panelInstance Is Nothing

        If TempInt > 0 Then
            ' command/argument might be passed w/o spaces then the App may not find proper field
            ' So, Verify that All Delimiters are exist
            Cmd = Left$(Reply, TempInt - 1)
            ' The units reply prefix must be "U". The argument count then picks between a single
            ' units string and four comma-separated fields.
            If Cmd = "U" Then
                Temp = Mid(Reply, TempInt + 1)

                If Len(Temp) > 0 Then

                    ' With zero or one argument, the whole text after the colon is the units
                    ' string, and it is counted so the function can return True.
                    If myCommandInfo.NumOfArg <= 1 Then
                        FieldCnt = FieldCnt + 1
                        ' With neither sync-all nor run-all active, the reply always belongs to
                        ' the current device. During sync-all it is applied only when
                        ' CurDevIndexTmp still equals CurDevInd.
                        If MainForm.SyncAllActive = False And MainForm.RunAllPIupdateActive = False Then
                            allGiDevices(MainForm.CurDevInd).MassFlowUnits = Temp
                            MainForm.ToolStripStatusLabel13.Text = "EU:" & Temp
                            SetGasFlowSpan.lblFlowUnits.Text = Temp
                        ElseIf MainForm.RunAllPIupdateActive = False Then
                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                allGiDevices(MainForm.CurDevInd).MassFlowUnits = Temp
                                MainForm.ToolStripStatusLabel13.Text = "EU:" & Temp
                                SetGasFlowSpan.lblFlowUnits.Text = Temp
                            End If
                        End If

                        ' During a run-all update that has not finished synchronizing, the units
                        ' are stored for the current device. The status bar changes only when the
                        ' indices match.
                        If MainForm.RunAllPIupdateActive = True Then
                            If MainForm.AllDevSynchronized = False Then
                                allGiDevices(MainForm.CurDevInd).MassFlowUnits = Temp

                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                    allGiDevices(MainForm.CurDevInd).MassFlowUnits = Temp
                                    MainForm.ToolStripStatusLabel13.Text = "EU:" & Temp
                                End If

                            End If
                        End If

                        ' A pending all-device units request stores the value under AllPI_EU_Index
                        ' when the indices match, otherwise under AllPI_TM2_Index. It then clears
                        ' the request and its command string, so it is handled once.
                        If MainForm.RunAllPIupdateActive = True Then
                            If MainForm.AllPI_EU_Request = True Then
                                If MainForm.CurDevIndexTmp = MainForm.AllPI_EU_Index Then
                                    allGiDevices(MainForm.AllPI_EU_Index).MassFlowUnits = Temp
                                    MainForm.ToolStripStatusLabel13.Text = "EU:" & Temp
                                Else
                                    allGiDevices(MainForm.AllPI_TM2_Index).MassFlowUnits = Temp
                                End If
                                MainForm.EU_All_PI_Command = ""
                                MainForm.AllPI_EU_Request = False
                            End If
                        End If

                        ' This marks "U" as the last validated field in the shared command info.
                        myCommandInfo.ValidationField = "U"

                        ' Set to the correct combinebox if it's not empty
                        If FindDirectoryEmpty = False Then
                            TempReply = allGiDevices(MainForm.CurDevInd).MassFlowUnits
                            ' This loop removes every space one at a time until InStr finds none,
                            ' so "LB / MIN" becomes "LB/MIN" to match the combo box item text.
                            Do
                                TempInt = InStr(TempReply, " ")
                                If TempInt <> 0 Then
                                    TempReply = Left$(TempReply, TempInt - 1) & Mid(TempReply, TempInt + 1)
                                End If
                            Loop While TempInt <> 0
                            FindDirectoriesPanel.panelInstance.cmbMassUnits.SelectedItem = TempReply
                        End If

                        ' Set to the correct combinebox if it's not empty
                        If Total1PanelEmpty = False Then
                            Delim = "/"
                            ' The stored units are read back rather than the reply text, so this
                            ' reflects whatever the mode checks above left in the record.
                            ItemThird = allGiDevices(MainForm.CurDevInd).MassFlowUnits
                            TempInt = InStr(ItemThird, Delim)
                            ' The text before the first "/" becomes the totalizer unit: "LB/MIN"
                            ' shows "LB" on both labels.
                            If TempInt > 0 Then
                                Temp = Left$(ItemThird, TempInt - 1)
                                Total1Panel.GetInstance().lblTVEU.Text = Temp
                                Total1Panel.GetInstance().lblLFU.Text = Temp
                            ElseIf ItemThird = "USER  " Then
                                Total1Panel.GetInstance().lblTVEU.Text = "UD"
                                Total1Panel.GetInstance().lblLFU.Text = "UD"
                            Else
                                Total1Panel.GetInstance().lblTVEU.Text = "%*s"
                                Total1Panel.GetInstance().lblLFU.Text = "%*s"
                            End If
                        End If
                    Else
                        ' With more arguments, the value must hold four comma-separated fields.
                        ' "A,2,B,C" gives units "A", K-factor "2", time base "B" and use-density
                        ' "C".
                        Delim = ","
                        TempInt = InStr(Temp, Delim)
                        If TempInt > 0 Then

                            Cmd = Left$(Temp, TempInt - 1)
                            ItemFirst = Cmd
                            ' Each step cuts the text after the comma found, so Temp always holds
                            ' the fields not yet read.
                            Temp = Mid(Temp, TempInt + 1)

                            TempInt = InStr(Temp, Delim)
                            If TempInt > 0 Then
                                Cmd = Left$(Temp, TempInt - 1)
                                ItemSecond = Cmd
                                Temp = Mid(Temp, TempInt + 1)

                                TempInt = InStr(Temp, Delim)
                                If TempInt > 0 Then

                                    Cmd = Left$(Temp, TempInt - 1)
                                    ' The third field is kept in ItemFourth and is stored as the
                                    ' time base below.
                                    ItemFourth = Cmd
                                    Temp = Mid(Temp, TempInt + 1)

                                    ' Everything after the third comma, including any further
                                    ' commas, becomes the use-density value.
                                    If Len(Temp) > 0 Then

                                        ' The same mode rules as the single-field path apply, but
                                        ' here all four fields are stored together.
                                        If MainForm.SyncAllActive = False And MainForm.RunAllPIupdateActive = False Then
                                            allGiDevices(MainForm.CurDevInd).MassFlowUnits = ItemFirst
                                            MainForm.ToolStripStatusLabel13.Text = "EU:" & ItemFirst
                                            allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = Temp
                                            allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = ItemFourth
                                            allGiDevices(MainForm.CurDevInd).UDUnitKfactor = ItemSecond
                                        ElseIf MainForm.RunAllPIupdateActive = False Then
                                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                                allGiDevices(MainForm.CurDevInd).MassFlowUnits = ItemFirst
                                                MainForm.ToolStripStatusLabel13.Text = "EU:" & ItemFirst

                                                allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = Temp
                                                allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = ItemFourth
                                                allGiDevices(MainForm.CurDevInd).UDUnitKfactor = ItemSecond
                                            End If
                                        End If

                                        ' During run-all, only the units name and the status bar
                                        ' are updated, and only for the matching device. The
                                        ' K-factor, time base and density are not stored.
                                        If MainForm.RunAllPIupdateActive = True Then
                                            If MainForm.AllDevSynchronized = False Then

                                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                                    allGiDevices(MainForm.CurDevInd).MassFlowUnits = ItemFirst
                                                    MainForm.ToolStripStatusLabel13.Text = "EU:" & ItemFirst
                                                End If

                                            End If
                                        End If

                                        If MainForm.RunAllPIupdateActive = True Then
                                            ' Unlike the single-field path, a non-matching index
                                            ' stores nothing, but the pending request is still
                                            ' cleared.
                                            If MainForm.AllPI_EU_Request = True Then
                                                If MainForm.CurDevIndexTmp = MainForm.AllPI_EU_Index Then
                                                    allGiDevices(MainForm.AllPI_EU_Index).MassFlowUnits = ItemFirst
                                                    MainForm.ToolStripStatusLabel13.Text = "EU:" & ItemFirst
                                                End If
                                                MainForm.EU_All_PI_Command = ""
                                                MainForm.AllPI_EU_Request = False
                                            End If
                                        End If
                                    Else
                                        ' A missing field or delimiter is only logged. Execution
                                        ' falls through to the final check with FieldCnt at 0,
                                        ' which returns False.
                                        Console.WriteLine("Last Argument#4 is missing for UD EU command")
                                    End If
                                Else
                                    Console.WriteLine("Third Delimiter ',' is missing for UD units command")
                                End If
                            Else
                                Console.WriteLine("Second Delimiter ',' is missing for UD units command")
                            End If
                        Else
                            Console.WriteLine("First Delimiter ',' is missing for UD units command")
                        End If
                    End If

                Else
                    Console.WriteLine("Argument#3 is missing")
                    Return rtnStatus
                End If
            Else
                Console.WriteLine("Command is not: U")
                Return rtnStatus
            End If
        Else
            Console.WriteLine("Delimiter ':' is missing")
            Return rtnStatus
        End If

        ' Only the single-field units path counts a field, so a four-field reply returns False
        ' even when all of its values were stored.
        If FieldCnt = LastField Then
            rtnStatus = True
        End If
        Return rtnStatus

    End Function

End Class
