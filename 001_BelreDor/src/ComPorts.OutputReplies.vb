' Parses device replies to the digital output #1 (R) and pulse output (P) commands and converts a
' value to engineering units. Each parser reads the command currently in myCommandInfo to decide
' what reply to expect. It splits the reply at the first ':' and saves the fields to the
' allGiDevices entry at MainForm.CurDevInd. When the matching panel instance exists, it also
' copies them into that panel's controls. A parser succeeds only when the number of fields it
' counted equals the number the command expects; a bad format logs to the console and returns
' False. myCommandInfo and CurDevInd must already describe the command and device this reply
' answers.
Partial Public Class ComPorts

    ' ======================================
    ' ===  Command: R (Digital Output #1)  =
    ' ======================================
    Friend Function Process_R_Message(ByVal Reply As String) As Boolean
        Dim DelimiterB As String
        Dim PosStart As Integer
        Dim ReplyTemp As String
        Dim ExpectedMsgDataFieldCount As Integer
        Dim MsgDataFieldCount As Integer
        Dim OptOutIndex As Integer
        Dim Temp As String
        Dim ErrorOccured As Boolean

        ' The function starts as False, and every early exit also returns False after a console
        ' message. It becomes True only when the final check finds the one expected data field.
        Process_R_Message = False
        DelimiterB = ":"
        ErrorOccured = False

        ' This flag only records that the output panel has not been created. It stops screen
        ' updates but never stops parsing or field counting.
        ErrorOccured = OptOutPanel.panelInstance Is Nothing
        ' ======================================
        ' ===  Command: R (Digital Output #1)  =
        ' ======================================
        OptOutIndex = CInt(Val(myCommandInfo.Arguments(0)))

        ' The "s" reply is decoded into a display label for the panel. Any other argument stores
        ' the raw text after the colon on the device record.
        Select Case myCommandInfo.Arguments(0)
            Case "s" 'Set Digital Output #1
                If myCommandInfo.NumOfArg = 1 Then
                    ExpectedMsgDataFieldCount = 1 'Total Data Fields *: xxx
                    ' InStr is 1-based and gives 0 when ':' is absent, so PosStart > 0 is the test
                    ' for the delimiter.
                    PosStart = InStr(Reply, ":")
                    If PosStart > 0 Then
                        ' Mid from PosStart + 1 keeps everything after the first colon: a reply
                        ' such as "R:FH" yields "FH", and a reply ending in ':' yields an empty
                        ' string.
                        ReplyTemp = Microsoft.VisualBasic.Mid(Reply, PosStart + 1) 'u:xxx
                        Temp = "Disabled"
                        ' Codes must match as whole strings. An empty or unknown code falls to
                        ' Case Else and shows "Disabled", and the field is still counted, so this
                        ' branch cannot fail once the colon is found.
                        Select Case ReplyTemp
                            Case "D"
                                Temp = "Disabled"
                            Case "FH"
                                Temp = "High Flow Alarm"
                            Case "FL"
                                Temp = "Low Flow Alarm"
                            Case "FR"
                                Temp = "Range Between H & L Flow"
                            Case "PH"
                                Temp = "High Pressure Alarm"
                            Case "PL"
                                Temp = "Low Pressure Alarm"
                            Case "PR"
                                Temp = "Range Between H & L Pres."
                            Case "TH"
                                Temp = "High Temperature Alarm"
                            Case "TL"
                                Temp = "Low Temperature Alarm"
                            Case "TR"
                                Temp = "Range Between H & L Temp."
                            Case "T1"
                                Temp = "Totalizer#1 reading > limit"
                            Case "T2"
                                Temp = "Totalizer#2 reading > limit"
                            Case "PO"
                                Temp = "Pulse Output"
                            Case "AE"
                                Temp = "Alarm Events"
                            Case "DE"
                                Temp = "Diagnostic Events"
                            Case "M"
                                Temp = "Manual On"
                            Case Else
                                Temp = "Disabled"
                        End Select
                        ' This branch writes nothing to allGiDevices. With the panel not created,
                        ' the decoded label is simply discarded while the reply still succeeds.
                        If ErrorOccured = False Then
                            OptOutPanel.GetInstance.cmbOptOut1.SelectedItem = Temp
                        End If
                        MsgDataFieldCount = MsgDataFieldCount + 1

                    Else
                        System.Console.WriteLine("Delimiter ':' is missing")
                        Return False
                    End If
                Else
                    System.Console.WriteLine("Wrong number of arguments")
                    Return False
                End If
            Case Else
                If myCommandInfo.NumOfArg = 1 Then
                    ExpectedMsgDataFieldCount = 1 'Total Data Fields *: xxx
                    PosStart = InStr(Reply, ":")
                    If PosStart > 0 Then
                        ReplyTemp = Microsoft.VisualBasic.Mid(Reply, PosStart + 1) 'u:xxx
                        ' Unlike the "s" branch, an empty remainder here rejects the reply.
                        If Len(ReplyTemp) > 0 Then
                            ' Store information in the structure
                            allGiDevices(MainForm.CurDevInd).DigOptOut1 = ReplyTemp
                            MsgDataFieldCount = MsgDataFieldCount + 1

                        Else
                            System.Console.WriteLine("Data Field is missing")
                            Return False
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ':' is missing")
                        Return False
                    End If
                Else
                    System.Console.WriteLine("Wrong number of arguments")
                    Return False
                End If
        End Select

        ' Every path that reaches this point has counted exactly one field against an expected
        ' count of one, so reaching it always yields True.
        If MsgDataFieldCount = ExpectedMsgDataFieldCount Then
            Process_R_Message = True
        End If

    End Function

    ' ===========================================================
    ' =============== Command = P
    ' ============================================================

    Friend Function Process_P_Message(ByVal Reply As String) As Boolean
        Dim DelimiterB As String
        Dim PosStart As Integer
        Dim reply2Temp As String
        Dim ReplyTemp As String
        Dim ExpectedMsgDataFieldCount As Integer
        Dim MsgDataFieldCount As Integer
        Dim Temp As String
        Dim n As Integer
        Dim ErrorOccured As Boolean
        ' Arguments(0) selects the sub-command. Each branch checks NumOfArg and requires the text
        ' before the first ':' to be the expected echo tag before storing fields. The function
        ' returns True only when the fields counted equal the fields expected.
        Process_P_Message = False
        DelimiterB = ":"
        ErrorOccured = False
        ' A missing PulseOutput panel only blocks control updates in the "s" and "q" branches. The
        ' device record is still written wherever a branch stores data.
        ErrorOccured = PulseOutput.panelInstance Is Nothing

        ' ===================================================
        ' ===================================================
        Select Case myCommandInfo.Arguments(0)
            Case "s"
                If myCommandInfo.NumOfArg = 1 Then
                    ' Four comma-separated fields follow "PS:": mode, start flow, units per pulse
                    ' and active time, consumed in that order.
                    ExpectedMsgDataFieldCount = 4 'Total Data Fields *:xxx
                    PosStart = InStr(Reply, DelimiterB)
                    If PosStart > 0 Then
                        ' Left with PosStart - 1 takes the tag before the colon without the colon
                        ' itself.
                        ReplyTemp = Microsoft.VisualBasic.Left(Reply, PosStart - 1)
                        If ReplyTemp = "PS" Then
                            reply2Temp = Microsoft.VisualBasic.Mid(Reply, PosStart + 1)
                            ' From here the fields are split on commas. Only one Case runs, so the
                            ' other branches still see ':'.
                            DelimiterB = ","
                            ' Each step finds the next comma in the shrinking remainder, takes the
                            ' text before it and cuts past it with Mid. For example,
                            ' "PS:E,10,2.5,50" gives "E", then "10", then "2.5", leaving "50" as
                            ' the last field.
                            PosStart = InStr(reply2Temp, DelimiterB)
                            If PosStart > 0 Then
                                Temp = Microsoft.VisualBasic.Left(reply2Temp, PosStart - 1)
                                ' The record is updated whether or not the panel exists. An empty
                                ' field, as in "PS:,1,2,3", is stored as an empty string.
                                allGiDevices(MainForm.CurDevInd).POMode = Temp
                                If Not ErrorOccured Then
                                    ' Only the exact mode "E" checks RadioButton1; "D", an empty
                                    ' mode or any other text clears it.
                                    If Temp = "E" Then
                                        PulseOutput.GetInstance.RadioButton1.Checked = True
                                    Else
                                        PulseOutput.GetInstance.RadioButton1.Checked = False
                                    End If
                                End If
                                reply2Temp = Microsoft.VisualBasic.Mid(reply2Temp, PosStart + 1)
                                MsgDataFieldCount = MsgDataFieldCount + 1
                                PosStart = InStr(reply2Temp, DelimiterB)
                                If PosStart > 0 Then
                                    Temp = Microsoft.VisualBasic.Left(reply2Temp, PosStart - 1)
                                    allGiDevices(MainForm.CurDevInd).POStartFlow = Temp
                                    If Not ErrorOccured Then PulseOutput.GetInstance.txtStartFlow.Text = Temp
                                    reply2Temp = Microsoft.VisualBasic.Mid(reply2Temp, PosStart + 1)
                                    MsgDataFieldCount = MsgDataFieldCount + 1

                                    PosStart = InStr(reply2Temp, DelimiterB)
                                    If PosStart > 0 Then
                                        Temp = Microsoft.VisualBasic.Left(reply2Temp, PosStart - 1)
                                        allGiDevices(MainForm.CurDevInd).POUnitPerPulse = Temp
                                        If Not ErrorOccured Then
                                            ' The units-per-pulse value is shown in txtAlarmHFL,
                                            ' read back from the record field just written.
                                            PulseOutput.GetInstance.txtAlarmHFL.Text = allGiDevices(MainForm.CurDevInd).POUnitPerPulse
                                            Temp = allGiDevices(MainForm.CurDevInd).MassFlowUnits
                                            ' The unit label uses the text before the first '/' of
                                            ' MassFlowUnits, so "kg/min" gives "kg/pulse". Units
                                            ' without a slash get the fixed "%F.S.*s/pulse" label
                                            ' instead.
                                            n = InStr(Temp, "/")
                                            If n > 0 Then
                                                ReplyTemp = Microsoft.VisualBasic.Left(Temp, n - 1)
                                                PulseOutput.GetInstance.lblHFU.Text = ReplyTemp + "/pulse"
                                            Else
                                                PulseOutput.GetInstance.lblHFU.Text = "%F.S.*s/pulse"
                                            End If
                                        End If
                                        ' After the third comma, the whole remainder is the fourth
                                        ' field, so any further commas stay inside it.
                                        reply2Temp = Microsoft.VisualBasic.Mid(reply2Temp, PosStart + 1)
                                        MsgDataFieldCount = MsgDataFieldCount + 1

                                        ' The first three fields may be empty, but the fourth must
                                        ' not be, or the reply is rejected.
                                        If Microsoft.VisualBasic.Len(reply2Temp) > 0 Then
                                            Temp = reply2Temp
                                            allGiDevices(MainForm.CurDevInd).POActiveTime = Temp
                                            ' The fourth field is counted even when the panel is
                                            ' closed, so the reply succeeds without updating the
                                            ' screen.
                                            If Not ErrorOccured Then
                                                PulseOutput.GetInstance.txtAlarmLFL.Text = Temp
                                            End If
                                            MsgDataFieldCount = MsgDataFieldCount + 1

                                        Else
                                            System.Console.WriteLine("Fourth argument is missing")
                                            Return False
                                        End If
                                    Else
                                        System.Console.WriteLine("Third ',' delimiter is missing")
                                        Return False
                                    End If
                                Else
                                    System.Console.WriteLine("Second ',' delimiter is missing")
                                    Return False
                                End If
                            Else
                                System.Console.WriteLine("First ',' delimiter is missing")
                                Return False
                            End If
                        Else
                            System.Console.WriteLine("Command is not: P,S")
                            Return False
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ':' is missing")
                        Return False
                    End If
                Else
                    System.Console.WriteLine("Wrong value of arguments #0")
                    Return False
                End If
                ' ============== Command = Pq 
            Case "q"
                If myCommandInfo.NumOfArg = 1 Then
                    ' Expects one field after the "PQ" tag, shown only on the panel and never
                    ' stored on the device record.
                    ExpectedMsgDataFieldCount = 1 'Total Data Fields:xxx
                    PosStart = InStr(Reply, DelimiterB)
                    If PosStart > 0 Then
                        ReplyTemp = Microsoft.VisualBasic.Left(Reply, PosStart - 1)
                        If ReplyTemp = "PQ" Then
                            reply2Temp = Microsoft.VisualBasic.Mid(Reply, PosStart + 1)
                            If Microsoft.VisualBasic.Len(reply2Temp) > 0 Then
                                ' The count rises only inside this check, so a well-formed "PQ"
                                ' reply returns False whenever the panel has not been created.
                                If Not ErrorOccured Then
                                    PulseOutput.GetInstance.lblPoutQueue.Text = reply2Temp
                                    MsgDataFieldCount = MsgDataFieldCount + 1
                                End If

                            Else
                                System.Console.WriteLine("Data Field is missing")
                                Return False
                            End If
                        Else
                            System.Console.WriteLine("Command is not: P,Q")
                            Return False
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ':' is missing")
                        Return False
                    End If
                Else
                    System.Console.WriteLine("Wrong number of arguments")
                    Return False
                End If
                ' ============== Command = Pu 
            Case "u"
                ' The "u", "t" and "f" branches require two arguments, while "s", "q", "E" and "D"
                ' require one.
                If myCommandInfo.NumOfArg = 2 Then
                    ExpectedMsgDataFieldCount = 1 'Total Data Fields:xxx
                    PosStart = InStr(Reply, DelimiterB)
                    If PosStart > 0 Then
                        ReplyTemp = Microsoft.VisualBasic.Left(Reply, PosStart - 1)
                        If ReplyTemp = "PU" Then
                            reply2Temp = Microsoft.VisualBasic.Mid(Reply, PosStart + 1)
                            If Microsoft.VisualBasic.Len(reply2Temp) > 0 Then
                                ' Stored as received text on the same record field that the fourth
                                ' "PS" field's predecessor, units per pulse, fills. This branch
                                ' makes no panel update.
                                allGiDevices(MainForm.CurDevInd).POUnitPerPulse = reply2Temp
                                MsgDataFieldCount = MsgDataFieldCount + 1
                            Else
                                System.Console.WriteLine("Data Field is missing" + ReplyTemp)
                                Return False
                            End If
                        Else
                            System.Console.WriteLine("Wrong argument #2:" + ReplyTemp)
                            Return False
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ':' is missing")
                        Return False
                    End If
                Else
                    System.Console.WriteLine("Wrong number of arguments")
                    Return False
                End If
                ' ==============  Command = p : Change mode E or D
            Case "E", "D"
                If myCommandInfo.NumOfArg = 1 Then
                    ExpectedMsgDataFieldCount = 1 'Total Data Fields:xxx
                    PosStart = InStr(Reply, DelimiterB)
                    If PosStart > 0 Then
                        ReplyTemp = Microsoft.VisualBasic.Left(Reply, PosStart - 1)
                        ' The echo tag here is the single letter "P", not a two-letter tag as in
                        ' the other branches.
                        If ReplyTemp = "P" Then
                            reply2Temp = Microsoft.VisualBasic.Mid(Reply, PosStart + 1)
                            If Microsoft.VisualBasic.Len(reply2Temp) > 0 Then
                                ' The mode is taken from the reply text rather than from the "E"
                                ' or "D" argument that selected this case.
                                allGiDevices(MainForm.CurDevInd).POMode = reply2Temp
                                MsgDataFieldCount = MsgDataFieldCount + 1
                            Else
                                System.Console.WriteLine("Data Field is missing: " + reply2Temp)
                                Return False
                            End If
                        Else
                            System.Console.WriteLine("Command is not: P,E or P,D")
                            Return False
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ':' is missing")
                        Return False
                    End If
                Else
                    ' A wrong argument count rejects the reply.
                    System.Console.WriteLine("Wrong number of arguments")
                    Return False
                End If
                ' ==============  Command = Pt : Active width time
            Case "t"
                If myCommandInfo.NumOfArg = 2 Then
                    ExpectedMsgDataFieldCount = 1 'Total Data Fields:xxx
                    PosStart = InStr(Reply, DelimiterB)
                    If PosStart > 0 Then
                        ReplyTemp = Microsoft.VisualBasic.Left(Reply, PosStart - 1)
                        If ReplyTemp = "PT" Then
                            reply2Temp = Microsoft.VisualBasic.Mid(Reply, PosStart + 1)
                            If Microsoft.VisualBasic.Len(reply2Temp) > 0 Then
                                ' This is the same record field that the fourth "PS" field writes,
                                ' so either reply overwrites the other's value.
                                allGiDevices(MainForm.CurDevInd).POActiveTime = reply2Temp
                                MsgDataFieldCount = MsgDataFieldCount + 1
                            Else
                                System.Console.WriteLine("Data Field is missing: " + reply2Temp)
                                Return False
                            End If
                        Else
                            System.Console.WriteLine("Command is not: P,T")
                            Return False
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ':' is missing")
                        Return False
                    End If
                Else
                    System.Console.WriteLine("Wrong number of arguments")
                    Return False
                End If
                ' ==============  pf : Start Flow
            Case "f"
                If myCommandInfo.NumOfArg = 2 Then
                    ExpectedMsgDataFieldCount = 1 'Total Data Fields:xxx
                    PosStart = InStr(Reply, DelimiterB)
                    If PosStart > 0 Then
                        ReplyTemp = Microsoft.VisualBasic.Left(Reply, PosStart - 1)
                        If ReplyTemp = "PF" Then
                            reply2Temp = Microsoft.VisualBasic.Mid(Reply, PosStart + 1)
                            If Microsoft.VisualBasic.Len(reply2Temp) > 0 Then
                                ' This is the same record field that the second "PS" field writes.
                                ' The value is stored as text with no panel update.
                                allGiDevices(MainForm.CurDevInd).POStartFlow = reply2Temp
                                MsgDataFieldCount = MsgDataFieldCount + 1
                            Else
                                System.Console.WriteLine("Data Field is missing: " + reply2Temp)
                                Return False
                            End If
                        Else
                            System.Console.WriteLine("Command is not: P,T")
                            Return False
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ':' is missing")
                        Return False
                    End If
                Else
                    System.Console.WriteLine("Wrong number of arguments")
                    Return False
                End If
        End Select

        ' ==========================================================================================

        If MsgDataFieldCount = ExpectedMsgDataFieldCount Then
            Process_P_Message = True
        End If

    End Function

    ''' <summary>
    ''' Scales a value by the current device's volumetric EU index. An index that Val reads as 0,
    ''' including empty or non-numeric text, multiplies by 100. Any other index multiplies by
    ''' CGT_FullScaleFlow and by the myDblArray entry at that index.
    ''' </summary>
    Private Function PFStoENG(ByVal PFS_Value As String) As Double
        ' Convert Pressure from P.F.S.*a/100 to EU
        Dim Result As Double
        ' For example, with index "0", a value of "0.25" gives 25.
        If Val(allGiDevices(MainForm.CurDevInd).VolFlowEUindex) = 0 Then
            Result = Val(PFS_Value) * 100
        Else
            ' CInt rounds the index, so "2.6" selects entry 3. The index must lie within
            ' myDblArray's bounds. For example, a full scale of "200" and an entry of 0.5 turn
            ' "0.3" into 30.
            Result = Val(PFS_Value) * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) * _
            myDblArray(CInt(Val(allGiDevices(MainForm.CurDevInd).VolFlowEUindex)))
        End If

        ' Val reads any non-numeric input as 0, so such input returns 0 rather than raising an
        ' error.
        Return Result
    End Function

End Class
