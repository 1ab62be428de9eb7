' Parses instrument replies for the E, G, Z-family and MW commands for the device selected by
' MainForm.CurDevInd, and averages K-factors from MGTReconfiguration. The Process_*_Message
' functions check the reply against the expected echo; the G, Z and MW handlers read that echo
' from myCommandInfo, which must already describe the command just sent. They store the parsed
' fields in allPiDevices or allGiDevices at MainForm.CurDevInd, then push them into the status bar
' or into open forms such as EL_FromEE, TempAlarmPanel or GasTablePanel. Each returns True only
' when the reply parsed as expected; most malformed replies write a console line and return False.
' The SyncAllActive and CurDevIndexTmp checks tie the status-bar text to the device being shown
' while a sweep over several devices runs.
Partial Public Class ComPorts

#Region " Command Response Processing "
    ''' <summary>
    ''' Treats the whole reply as the full-scale flow value. It is saved as text in two device
    ''' records, then parsed with Val and shown to one decimal. Returns True for any non-empty
    ''' reply, because Index reaches ExpectedIndex after this single field; an empty reply writes a
    ''' console line and returns False.
    ''' </summary>
    Friend Function Process_E_Message(ByVal Reply As String) As Boolean
        Dim Index As Integer

        Dim TemperatureC As Double
        Dim FullScaleFlowStr As String
        Dim GasTableIsDeleted As Boolean
        Dim CalibrationPanelIsNull, CopyFilePanelIsNull As Boolean

        Process_E_Message = False

        CalibrationPanelIsNull = False
        GasTableIsDeleted = False
        CopyFilePanelIsNull = False

        GasTableIsDeleted = GasTablePanel.panelInstance Is Nothing
        CalibrationPanelIsNull = CalibrationPanel.panelInstance Is Nothing
        CopyFilePanelIsNull = CopyFilePanel.panelInstance Is Nothing

        Const ExpectedIndex As Integer = 1
        Index = 0
        If Len(Reply) > 0 Then
            ' The raw reply string is stored unchanged in both VolFlow and CGT_FullScaleFlow; only
            ' the status-bar text is reformatted.
            allPiDevices(MainForm.CurDevInd).VolFlow = Reply
            allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow = Reply
            ' Val reads the leading numeric part and yields 0 when there is none. A reply of
            ' "12.345" shows as "FS: 12.3 L/min", and a non-numeric reply shows "FS: 0.0 L/min".
            TemperatureC = Val(Reply)
            FullScaleFlowStr = TemperatureC.ToString("F1")
            ' With no PI update run active, the label is updated when sync-all is off, or when
            ' sync-all is on and the reply belongs to the device in CurDevIndexTmp. During a PI
            ' update run it is updated only under sync-all for that same device, so replies from
            ' other devices in a sweep leave it alone.
            If MainForm.RunAllPIupdateActive = False Then
                If MainForm.SyncAllActive = False Then
                    MainForm.ToolStripStatusLabel12.Text = "FS: " & FullScaleFlowStr & " L/min"
                Else
                    If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                        MainForm.ToolStripStatusLabel12.Text = "FS: " & FullScaleFlowStr & " L/min"
                    End If
                End If
            Else
                If MainForm.SyncAllActive = True Then
                    If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                        MainForm.ToolStripStatusLabel12.Text = "FS: " & FullScaleFlowStr & " L/min"
                    End If
                End If
            End If

            ' Counts the one field parsed; the result below depends on this count reaching
            ' ExpectedIndex.
            Index = Index + 1
        Else
            Console.WriteLine("Data Field is missing")
            Exit Function
        End If

        If Index = ExpectedIndex Then
            Process_E_Message = True
        End If
    End Function

    ''' <summary>
    ''' Parses a reply of the form CmdG:table,fluid into ActiveGasTable and FlowingFluid. It
    ''' requires at most one command argument, an exact CmdG prefix before the first colon, and a
    ''' comma in the data part. Every failure leaves Index at 0, so the function returns its default
    ''' False.
    ''' </summary>
    Friend Function Process_G_Message(ByVal Reply As String) As Boolean
        Dim RetStr As String
        Dim PosDelim As Integer
        Dim Index As Integer
        Dim Delimiter As String = ":"
        Dim GasNumStr, GusNameStr, GasDataStr, FluidNameStr As String
        Dim GasTablePanelIsDeleted As Boolean
        Dim CalibrationPanelIsNull, CopyFilePanelIsNull As Boolean

        CalibrationPanelIsNull = False
        GasTablePanelIsDeleted = False
        CopyFilePanelIsNull = False

        CalibrationPanelIsNull = CalibrationPanel.panelInstance Is Nothing
        GasTablePanelIsDeleted = CalibrationPanel.panelInstance Is Nothing
        CopyFilePanelIsNull = CopyFilePanel.panelInstance Is Nothing
        ' This assignment is the one used below: the GasTablePanel label is written only while
        ' that panel instance exists.
        GasTablePanelIsDeleted = GasTablePanel.panelInstance Is Nothing

        Const ExpectedIndex As Integer = 1
        Index = 0
        GasNumStr = ""

        If myCommandInfo.NumOfArg <= 1 Then
            PosDelim = InStr(Reply, ":")
            If PosDelim > 0 Then
                ' Only the text before the first colon is compared with CmdG, so the data part may
                ' itself contain colons.
                RetStr = Microsoft.VisualBasic.Left(Reply, PosDelim - 1)
                If RetStr = CmdG Then
                    GasDataStr = Mid(Reply, PosDelim + 1)
                    If Len(GasDataStr) > 0 Then

                        ' Splits only at the first comma. For data "AIR,Air,dry" the table is
                        ' "AIR" and the fluid is "Air,dry".
                        PosDelim = InStr(GasDataStr, ",")
                        If PosDelim > 0 Then
                            GusNameStr = Microsoft.VisualBasic.Left(GasDataStr, PosDelim - 1)

                            ' Without sync-all, each reply updates the current device. Under
                            ' sync-all a reply updates it only when CurDevIndexTmp matches, so
                            ' replies from other devices leave the stored table and fluid
                            ' untouched.
                            If MainForm.SyncAllActive = False Then
                                allGiDevices(MainForm.CurDevInd).ActiveGasTable = GusNameStr
                                FluidNameStr = Mid(GasDataStr, PosDelim + 1)
                                allGiDevices(MainForm.CurDevInd).FlowingFluid = FluidNameStr
                                ' GasNumStr is still empty here, so for the example above the
                                ' label reads "GT: AIR (Air)".
                                MainForm.ToolStripStatusLabel10.Text = "GT: " & allGiDevices(MainForm.CurDevInd).ActiveGasTable & GasNumStr & " (" & allGiDevices(MainForm.CurDevInd).FlowingFluid & ")"
                            Else
                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                    allGiDevices(MainForm.CurDevInd).ActiveGasTable = GusNameStr
                                    FluidNameStr = Mid(GasDataStr, PosDelim + 1)
                                    allGiDevices(MainForm.CurDevInd).FlowingFluid = FluidNameStr
                                    MainForm.ToolStripStatusLabel10.Text = "GT: " & allGiDevices(MainForm.CurDevInd).ActiveGasTable & GasNumStr & " (" & allGiDevices(MainForm.CurDevInd).FlowingFluid & ")"
                                End If
                            End If

                            ' Runs in both branches. When a sync-all reply is skipped, the panel
                            ' therefore shows the fluid previously stored for CurDevInd.
                            If GasTablePanelIsDeleted = False Then
                                GasTablePanel.GetInstance.lbGasTableName.Text = allGiDevices(MainForm.CurDevInd).FlowingFluid
                            End If

                            Index = Index + 1
                        Else
                            ' There is no Exit here: control falls through with Index still 0,
                            ' which gives False.
                            Console.WriteLine("Gus Name Data Field is missing")
                        End If
                    Else
                        Console.WriteLine("Gus Number Data Field is missing")
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Command is not: " & CmdG)
                    Exit Function
                End If
            Else
                Console.WriteLine("Delimiter '" & CmdG & "' is missing")
                Exit Function
            End If
        Else
            Console.WriteLine("Wrong Number of Arguments for 'G' command")
        End If

        If Index = ExpectedIndex Then
            Process_G_Message = True
        End If

    End Function

    ''' <summary>
    ''' Dispatches on the first argument of the command that was sent, where each sub-command
    ''' accepts either of two argument constants, and checks the reply against the matching echo
    ''' constant. ExpectedIndex doubles as a success flag: a matched case sets it to a positive
    ''' value, every failure exits early, and an unmatched argument leaves it 0, so the function
    ''' returns False.
    ''' </summary>
    Friend Function Process_Z_Message(ByVal Reply As String) As Boolean
        Dim RetStr As String
        Dim PosDelim As Integer
        Dim Delimiter As String
        Dim Status As String
        Dim ExpectedIndex As Integer
        Dim LastState As Double
        Dim TempAlarmPanelIsNull As Boolean

        TempAlarmPanelIsNull = False
        Delimiter = ":"
        Process_Z_Message = False

        ' Captured once on entry, so the Z,D branch writes to TempAlarmPanel only if that panel
        ' existed when the reply arrived.
        TempAlarmPanelIsNull = (TempAlarmPanel.panelInstance Is Nothing)

        Select Case myCommandInfo.Arguments(0)
            Case CmdZN_Argum1, CmdZN_Argum2
                ' Z,N marks the device "N"; the Z,S "D" and "F" states below only act on a device
                ' still in that state.
                If myCommandInfo.NumOfArg = 1 Then
                    ExpectedIndex = 1
                    If Reply = CmdZN Then
                        allPiDevices(MainForm.CurDevInd).AutoZeroStatus = "N"
                        If EL_FromEE.DoZeroNow_Active Then
                            EL_FromEE.Label5.Text = "AutoZero" & vbCr & "in Process!"
                        End If
                    Else
                        Console.WriteLine("Not a Z,N command")
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Wrong Number of Arguments for Z,N command")
                    Exit Function
                End If

            Case CmdZW_Argum1, CmdZW_Argum2
                If myCommandInfo.NumOfArg = 1 Then
                    ExpectedIndex = 1
                    ' For Z,W only the exact echo is checked; nothing is stored.
                    If Reply = CmdZW Then
                    Else
                        Console.WriteLine("Not a Z,W command")
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Wrong Number of Arguments for Z,W command")
                    Exit Function
                End If

            Case CmdZS_Argum1, CmdZS_Argum2
                If myCommandInfo.NumOfArg = 1 Then
                    ExpectedIndex = 3
                    PosDelim = InStr(Reply, Delimiter)
                    If PosDelim > 0 Then
                        RetStr = Microsoft.VisualBasic.Left(Reply, PosDelim - 1)
                        If RetStr = CmdZS Then
                            ' Status now holds everything after the first colon; it is then cut at
                            ' each comma in turn.
                            Status = Mid(Reply, PosDelim + 1)
                            Delimiter = ","
                            PosDelim = InStr(Status, Delimiter)
                            If PosDelim > 0 Then
                                RetStr = Microsoft.VisualBasic.Left(Status, PosDelim - 1)
                                allPiDevices(MainForm.CurDevInd).AutoZeroNowStatus = RetStr
                                Status = Mid(Status, PosDelim + 1)
                                PosDelim = InStr(Status, Delimiter)
                                If PosDelim > 0 Then
                                    RetStr = Microsoft.VisualBasic.Left(Status, PosDelim - 1)
                                    allPiDevices(MainForm.CurDevInd).AutoZeroNowSensorAver = RetStr
                                    RetStr = Mid(Status, PosDelim + 1)
                                    Select Case RetStr
                                        Case "D"
                                            If EL_FromEE.DoZeroNow_Active Then
                                                ' Applied only while the dialog's zero run is active
                                                ' and the device is still in state "N", so a
                                                ' repeated D reply changes nothing. It re-enables
                                                ' the buttons and group boxes, stops Timer1, and
                                                ' hides Label5, the progress bar and Label3.
                                                If allPiDevices(MainForm.CurDevInd).AutoZeroStatus = "N" Then
                                                    allPiDevices(MainForm.CurDevInd).AutoZeroStatus = "D"
                                                    EL_FromEE.Button5.Enabled = True
                                                    EL_FromEE.Timer1.Stop()
                                                    EL_FromEE.Timer1.Enabled = False
                                                    EL_FromEE.DoZeroNow_Active = False
                                                    EL_FromEE.Label5.Visible = False
                                                    EL_FromEE.GroupBox1.Enabled = True
                                                    EL_FromEE.GroupBox2.Enabled = True
                                                    EL_FromEE.Button2.Enabled = True
                                                    EL_FromEE.ProgressBar1.Visible = False
                                                    EL_FromEE.Label3.Visible = False
                                                End If
                                            End If

                                        Case "I"

                                            If EL_FromEE.DoZeroNow_Active Then
                                                EL_FromEE.Label5.Visible = True
                                                EL_FromEE.lblDacZeroCounts.Text = allPiDevices(MainForm.CurDevInd).AutoZeroNowStatus
                                                EL_FromEE.lblDacZeroCounts.BackColor = Color.Beige
                                                EL_FromEE.lblSensorAverCounts.Text = allPiDevices(MainForm.CurDevInd).AutoZeroNowSensorAver
                                                EL_FromEE.lblSensorAverCounts.BackColor = Color.Beige
                                                ' ProgressBar1 is given the raw DAC count directly;
                                                ' the percentage below is computed separately.
                                                EL_FromEE.ProgressBar1.Value = CInt(allPiDevices(MainForm.CurDevInd).AutoZeroNowStatus)
                                                ' LastState is the distance of the DAC value from
                                                ' the nearer end of 0 to 1024, as a percentage,
                                                ' peaking at 50 at mid-scale. 300 gives 300/10.24,
                                                ' shown as "29.3 %"; 700 gives (1024-700)/10.24,
                                                ' shown as "31.64 %"; 512 gives 50.0.
                                                If CInt(allPiDevices(MainForm.CurDevInd).AutoZeroNowStatus) > 512 Then
                                                    LastState = (1024 - CInt(allPiDevices(MainForm.CurDevInd).AutoZeroNowStatus)) / 10.24
                                                ElseIf CInt(allPiDevices(MainForm.CurDevInd).AutoZeroNowStatus) < 512 Then
                                                    LastState = CInt(allPiDevices(MainForm.CurDevInd).AutoZeroNowStatus) / 10.24
                                                Else
                                                    LastState = 50.0
                                                End If

                                                EL_FromEE.Label3.Text = Format(LastState, "##0.0#") & " %"
                                            End If

                                        Case "F"
                                            ' Unlike D, failure is gated only on the "N" state,
                                            ' not on DoZeroNow_Active. Label5 is given the failure
                                            ' text instead of being hidden, while the other
                                            ' controls are restored as for D.
                                            If allPiDevices(MainForm.CurDevInd).AutoZeroStatus = "N" Then
                                                allPiDevices(MainForm.CurDevInd).AutoZeroStatus = "F"
                                                EL_FromEE.Label5.Text = "AutoZero" & vbCr & "is Failed!"
                                                EL_FromEE.Button5.Enabled = True
                                                EL_FromEE.Timer1.Stop()
                                                EL_FromEE.Timer1.Enabled = False
                                                EL_FromEE.DoZeroNow_Active = False
                                                EL_FromEE.GroupBox1.Enabled = True
                                                EL_FromEE.GroupBox2.Enabled = True
                                                EL_FromEE.Button2.Enabled = True
                                                EL_FromEE.ProgressBar1.Visible = False
                                                EL_FromEE.Label3.Visible = False
                                            End If

                                        Case Else
                                            Exit Function
                                    End Select
                                Else
                                    Console.WriteLine("Second [,] Delimiter is missing for Z,S command")
                                    Exit Function
                                End If
                            Else
                                Console.WriteLine("First [,] Delimiter is missing for Z,S command")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Reply for Z,S command is not ZS")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Delimiter [:] is missing for Z,S command")
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Wrong Number of Arguments for Z,S command")
                    Exit Function
                End If

            Case CmdZV_Argum1, CmdZV_Argum2
                If myCommandInfo.NumOfArg = 1 Then
                    ExpectedIndex = 1
                    ' Z,V replies use a comma, not a colon, after the echo, as in CmdZV,512.
                    Delimiter = ","
                    PosDelim = InStr(Reply, Delimiter)
                    If PosDelim > 0 Then
                        RetStr = Microsoft.VisualBasic.Left(Reply, PosDelim - 1)
                        If RetStr = CmdZV Then
                            Status = Mid(Reply, PosDelim + 1)
                            If Len(Status) > 0 Then
                                ' The value is stored whatever its range; NumericUpDown1 is set
                                ' only for 0 to 1023.
                                allPiDevices(MainForm.CurDevInd).ZeroValue = Status
                                If CInt(Status) >= 0 And CInt(Status) < 1024 Then
                                    EL_FromEE.NumericUpDown1.Value = CInt(Status)
                                End If
                            Else
                                Console.WriteLine("Second argument is missing for Z,V command")
                                Exit Function
                            End If

                        Else
                            Console.WriteLine("Not a Z,V command")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Delimiter is missing for Z,V command")
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Wrong Number of Arguments for Z,V command")
                    Exit Function
                End If

            ' Z,T has no argument-count check up front. The tolerance is stored for any count, but
            ' NumericUpDown2 is set only for a one-argument command and values 5 to 255.
            Case CmdZT_Argum1, CmdZT_Argum2
                ExpectedIndex = 1
                Delimiter = ":"
                PosDelim = InStr(Reply, Delimiter)
                If PosDelim > 0 Then
                    RetStr = Microsoft.VisualBasic.Left(Reply, PosDelim - 1)
                    If RetStr = CmdZT Then
                        Status = Mid(Reply, PosDelim + 1)
                        If Len(Status) > 0 Then
                            ' Stored as the raw text after the colon, before any range check.
                            allGiDevices(MainForm.CurDevInd).AZ_AcceptableTolerance = Status
                            If myCommandInfo.NumOfArg = 1 Then
                                If CInt(Status) >= 5 And CInt(Status) < 256 Then
                                    EL_FromEE.NumericUpDown2.Value = CInt(Status)
                                End If
                            End If
                        Else
                            Console.WriteLine("Second argument is missing for Z,T command")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Not a Z,T command")
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Delimiter is missing for Z,T command")
                    Exit Function
                End If

            ' Z,D replies are told apart by their prefix (CmdZDM, CmdZDT, CmdZDC or CmdZDR), each
            ' followed by a colon and a value. Values are range-checked for any argument count,
            ' but TempAlarmPanel fields are filled only for two-argument commands and only if that
            ' panel existed on entry.
            Case CmdZD_Argum1, CmdZD_Argum2
                ExpectedIndex = 1
                Delimiter = ":"
                PosDelim = InStr(Reply, Delimiter)
                If PosDelim > 0 Then
                    RetStr = Microsoft.VisualBasic.Left(Reply, PosDelim - 1)
                    If RetStr = CmdZDM Then
                        Status = Mid(Reply, PosDelim + 1)
                        If Len(Status) > 0 Then
                            If Status = "E" Or Status = "D" Then
                                If myCommandInfo.NumOfArg = 2 Then
                                    If TempAlarmPanelIsNull = False Then
                                        ' E selects RadioButton1 and D selects RadioButton2; any
                                        ' other letter was already rejected above.
                                        If Status = "E" Then
                                            TempAlarmPanel.GetInstance.RadioButton1.Checked = True
                                        Else
                                            TempAlarmPanel.GetInstance.RadioButton2.Checked = True
                                        End If

                                    End If
                                End If
                            Else
                                Console.WriteLine("Wrong response for Z,D,M command")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Second argument is missing for Z,D,M  command")
                            Exit Function
                        End If
                    ElseIf RetStr = CmdZDT Then
                        Status = Mid(Reply, PosDelim + 1)
                        If Len(Status) > 0 Then
                            ' Val reads the leading number, so "15" and "15.5" both pass the 0 to
                            ' 20 range; the reply text itself goes into txtAlarmHTL.
                            If Val(Status) >= 0 And Val(Status) <= 20 Then
                                If myCommandInfo.NumOfArg = 2 Then
                                    If TempAlarmPanelIsNull = False Then
                                        TempAlarmPanel.GetInstance.txtAlarmHTL.Text = Status
                                    End If

                                End If
                            Else
                                Console.WriteLine("Wrong response for Z,D,T command")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Second argument is missing for Z,D,T  command")
                            Exit Function
                        End If
                    ElseIf RetStr = CmdZDC Then
                        Status = Mid(Reply, PosDelim + 1)
                        If Len(Status) > 0 Then
                            ' Accepts -50 to 50 inclusive; the reply text goes into txtAlarmLTL.
                            If Val(Status) >= -50 And Val(Status) <= 50 Then
                                If myCommandInfo.NumOfArg = 2 Then
                                    If TempAlarmPanelIsNull = False Then
                                        TempAlarmPanel.GetInstance.txtAlarmLTL.Text = Status
                                    End If
                                End If
                            Else
                                Console.WriteLine("Wrong response for Z,D,C command")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Second argument is missing for Z,D,C  command")
                            Exit Function
                        End If
                    ElseIf RetStr = CmdZDR Then
                        Status = Mid(Reply, PosDelim + 1)
                        If Len(Status) > 0 Then
                            ' Z,D,R is only validated, from 0.1 up to but not including 100;
                            ' nothing is stored or shown.
                            If Val(Status) >= 0.1 And Val(Status) < 100 Then
                            Else
                                Console.WriteLine("Wrong response for Z,D,R command")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Second argument is missing for Z,D,R  command")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Not a ZD command")
                        Exit Function
                    End If
                Else
                    Console.WriteLine("Delimiter is missing for Z,D command")
                    Exit Function
                End If

        End Select

        ' Reached only on success, since every failure path exits while the function value is
        ' still False.
        If ExpectedIndex > 0 Then
            Process_Z_Message = True
        End If
    End Function

    ''' <summary>
    ''' Checks the echo of an MW command. The reply must be CmdMW,index,data, with the index equal
    ''' to the one sent as the first argument and the data non-empty. The data is not stored here;
    ''' the result only says whether the reply matched.
    ''' </summary>
    Friend Function Process_MW_Message(ByVal Reply As String) As Boolean
        Dim RetStr As String
        Dim PosDelim As Integer
        Dim ReceivedEE_Index As Integer
        Dim Delimiter As String
        Dim Status, RetStr2 As String
        Dim ExpectedIndex As Integer

        Process_MW_Message = False

        Delimiter = ","
        ' The sent argument is converted once here. An index outside 0 to 119 skips all checks and
        ' returns the default False.
        ExpectedIndex = CInt(myCommandInfo.Arguments(0))

        ' The raw reply is shown on the EE access form before any validation, so malformed replies
        ' appear there too.
        If EE_Access.EE_Access_Active Then
            EE_Access.Label5.Text = Reply
        End If
        If ExpectedIndex >= 0 And ExpectedIndex <= 119 Then
            If Len(Reply) > 0 Then
                PosDelim = InStr(Reply, Delimiter)
                If PosDelim > 0 Then
                    RetStr = Microsoft.VisualBasic.Left(Reply, PosDelim - 1)
                    If RetStr = CmdMW Then
                        RetStr2 = Mid(Reply, PosDelim + 1)
                        PosDelim = InStr(RetStr2, Delimiter)
                        If PosDelim > 0 Then
                            RetStr = Microsoft.VisualBasic.Left(RetStr2, PosDelim - 1)
                            ' For argument 7, a reply of CmdMW,7,xx returns True, while CmdMW,8,xx
                            ' returns False.
                            If CInt(RetStr) = ExpectedIndex Then
                                Status = Mid(RetStr2, PosDelim + 1)
                                If Len(Status) > 0 Then
                                    Try
                                        ReceivedEE_Index = ExpectedIndex
                                        Return True
                                    Catch ex As Exception
                                        MessageBox.Show(ex.Message)
                                    End Try
                                Else
                                    Console.WriteLine("The length of second argument in MW command is zero")
                                    Return False
                                End If

                            Else
                                Console.WriteLine("Received EE Index does not match with EE index in MW command")
                                Return False
                            End If
                        Else
                            Console.WriteLine("Second delimiter missing for MW command")
                            Return False
                        End If
                    Else
                        Console.WriteLine("Not a MW command")
                        Return False
                    End If
                Else
                    Console.WriteLine("First delimiter missing for MW command")
                    Return False
                End If
            Else
                Console.WriteLine("No Reply for MW command")
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Arithmetic mean of OOB17Kfactors(Model, FluidIndex, i) for i = 1 to 15; element 0 of the
    ''' last dimension is not included. The divisor is fixed at 15, so fifteen values of 0.9 give
    ''' 0.9.
    ''' </summary>
    Friend Function GetKFactorN2Average(Model As Integer, FluidIndex As Integer) As Double
        GetKFactorN2Average = 0.0
        For i As Integer = 1 To 15
            GetKFactorN2Average = GetKFactorN2Average + MGTReconfiguration.OOB17Kfactors(Model, FluidIndex, i)
        Next
        GetKFactorN2Average = GetKFactorN2Average / 15.0
    End Function

#End Region

End Class
