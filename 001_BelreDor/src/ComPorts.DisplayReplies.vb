' Handles replies to the device's "L" commands, each a text of the form "<prefix>:<data>" such as
' "LT:25". With no argument, a bare "L:<x>" reply feeds the RS-485 address search, the address
' change check or the OLED-installed flag. With an argument, the letter in
' myCommandInfo.Arguments(0) picks the expected prefix, the data is stored in the current entry of
' allGiDevices and, for one-argument commands, copied into LCD_Panel or PresAlarmPanel controls.
' The panel instances, the HW_RS485Find flags and myCommandInfo are shared state read and written
' here.
Imports System.Windows.Forms
Imports System.Drawing

Partial Public Class ComPorts
    ' *** Global Declarations *** 

    '*********************************************************************************
    '                       Pressure/Alarm Panel Commands
    '*********************************************************************************

    Friend Function Process_L_Message(ByVal Reply As String) As Boolean
        ' The result starts False and each malformed reply returns at once, so False means the
        ' reply was rejected. m is set to 1 by whichever case runs and k counts a successful
        ' parse, so the closing k = m test turns True only when that case got through all its
        ' checks.
        Dim pos, filter As Integer
        Process_L_Message = False
        Dim Delimiter As String = ":"
        Dim Tmp As String
        Dim k, m, filter2, bitValue As Integer
        Dim LCD_PanelIsVisible, PresAlarmPanelIsVisible As Boolean
        LCD_PanelIsVisible = False
        PresAlarmPanelIsVisible = False
        ' Each flag is True when the panel's instance is Nothing, so the later "= False" tests let
        ' controls be updated only while an instance exists. The flags are read once here, so a
        ' panel created or closed during this call is not noticed.
        LCD_PanelIsVisible = (LCD_Panel.panelInstance Is Nothing)
        PresAlarmPanelIsVisible = (PresAlarmPanel.panelInstance Is Nothing)
        ' A command sent with no arguments must come back as "L:<x>". Any other prefix, an empty
        ' data part or a missing colon logs to the console and returns False.
        If myCommandInfo.NumOfArg = 0 Then
            ' InStr and Left/Mid are 1-based and split at the first colon only. For "L:Y" the
            ' colon is at 2, so Tmp is "L" and then "Y". Any later colons stay in the data part.
            pos = InStr(Reply, Delimiter)
            If pos > 0 Then
                Tmp = Left(Reply, pos - 1)
                If Tmp = "L" Then
                    Tmp = Mid(Reply, pos + 1)
                    If Len(Tmp) > 0 Then
                        ' While an address search runs, a "Y" or "N" reply only marks the address
                        ' as found and shows the raw reply. Any other data is ignored here.
                        If HW_RS485Find.SearchAddress_Active Then
                            ' *** receiving the reply ***
                            If Tmp = "Y" Or Tmp = "N" Then  'reply on address request
                                HW_RS485Find.AddressFound = True
                                HW_RS485Find.lblReply.Text = Reply
                            End If
                        Else
                            ' This check runs before the Y/N test, so a pending address-change
                            ' request takes any non-empty "L:" reply as success. Clearing the
                            ' request flag makes the next "L:" reply go to the OLED branch
                            ' instead. Neither this branch nor the search branch returns, so
                            ' control goes on into the Select Case below.
                            If HW_RS485Find.NewAddressCheck_Request Then
                                'in case of successful address change
                                '---  Set new address and update the form accordingly ---
                                HW_RS485Find.AddressChanged_Success = True
                                HW_RS485Find.lblNotify1.ForeColor = Color.Green
                                HW_RS485Find.lblNotify1.Text = "Success: new address is " & HW_RS485Find.txtNewAddress.Text
                                HW_RS485Find.lblNotify1.Visible = True
                                HW_RS485Find.NewAddressCheck_Request = False
                            ElseIf Tmp = "Y" Or Tmp = "N" Then
                                ' Outside search and address-change mode, "Y" or "N" records
                                ' whether an OLED is fitted on the device chosen by
                                ' MainForm.CurDevInd.
                                allGiDevices(MainForm.CurDevInd).OLED_Installed = Tmp
                                If allGiDevices(MainForm.CurDevInd).OLED_Installed = "N" Then
                                    ' With "N" the seventh child of the first tree node is taken
                                    ' out of the settings tree. With "Y" that node is only
                                    ' expanded. A second "N" would remove whatever node then sits
                                    ' at index 6.
                                    MeterSettingsDialog.TreeView1.Nodes(0).Nodes(6).Remove()
                                Else
                                    MeterSettingsDialog.TreeView1.Nodes(0).Nodes(6).Expand()
                                End If
                                ' The OLED flag has been handled, but this path still returns
                                ' False, because k and m are never compared here.
                                Return Process_L_Message
                            Else
                                Console.WriteLine("Wrong reply for L command")
                                Return Process_L_Message
                            End If
                        End If
                    Else
                        Console.WriteLine("Reply character miossing for L command")
                        Return Process_L_Message
                    End If
                Else
                    Console.WriteLine("Wrong Reply for L command")
                    Return Process_L_Message
                End If
            Else
                Console.WriteLine("Delimiter is missing for L command")
                Return Process_L_Message
            End If
        End If
        ' The lowercase letter of the first argument chooses which reply is expected: "m" needs
        ' "LM", "t" needs "LT", and so on. When no case matches, as can happen after the search or
        ' address-change branches above, k and m both stay 0 and the function returns True.
        Select Case myCommandInfo.Arguments(0)
            Case "m"
                m = 1
                pos = InStr(Reply, Delimiter)
                If pos > 0 Then
                    Tmp = Left(Reply, pos - 1)
                    If Tmp = "LM" Then
                        Tmp = Mid(Reply, pos + 1)
                        If Len(Tmp) > 0 Then
                            ' The panel is updated only for a one-argument command. With more
                            ' arguments the reply is still parsed and counted as success, but no
                            ' control changes.
                            If myCommandInfo.NumOfArg = 1 Then
                                'one argument
                                If LCD_PanelIsVisible = False Then
                                    ' Only the exact text "S" selects the first combo entry. Any
                                    ' other non-empty data, such as "s" or "X", selects the
                                    ' second.
                                    If Tmp = "S" Then
                                        LCD_Panel.GetInstance().ComboBox1.SelectedIndex = 0
                                    Else
                                        LCD_Panel.GetInstance().ComboBox1.SelectedIndex = 1
                                    End If
                                End If
                            End If
                            ' k can reach at most 1, since only one case runs per call. This is
                            ' what makes the final test return True.
                            k = k + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Process_L_Message
                        End If
                    Else
                        Console.WriteLine("Command is not: L,M")
                        Return Process_L_Message
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Process_L_Message
                End If
            Case "t"
                m = 1
                pos = InStr(Reply, Delimiter)
                If pos > 0 Then
                    Tmp = Left(Reply, pos - 1)
                    If Tmp = "LT" Then
                        Tmp = Mid(Reply, pos + 1)
                        If Len(Tmp) > 0 Then
                            If myCommandInfo.NumOfArg = 1 Then
                                'one argument
                                If LCD_PanelIsVisible = False Then
                                    ' Val reads the leading number and gives 0 for text that does
                                    ' not start with one. CInt then rounds, so "12.6" becomes 13.
                                    ' A Try surrounds this line, so a value outside the control's
                                    ' range shows a message instead of throwing.
                                    Try
                                        LCD_Panel.GetInstance().NumericUpDown1.Value = CInt(Val(Tmp))
                                    Catch ex As Exception
                                        MessageBox.Show("The reported value is outside of the permissible range " & ex.Message & vbNewLine & _
                                                        "Please correct settings and try again!")
                                    End Try
                                End If
                            End If
                            k = k + 1
                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return Process_L_Message
                        End If
                    Else
                        Console.WriteLine("Command is not: L,T")
                        Return Process_L_Message
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Process_L_Message
                End If
            Case "c"
                m = 1
                pos = InStr(Reply, Delimiter)
                If pos > 0 Then
                    Tmp = Left(Reply, pos - 1)
                    If Tmp = "LC" Then
                        Tmp = Mid(Reply, pos + 1)
                        If Len(Tmp) > 0 Then
                            ' The brightness text is stored in the device record before the
                            ' argument-count and panel checks. The record changes even when no
                            ' panel is open or more than one argument was sent.
                            allGiDevices(MainForm.CurDevInd).OLED_SS_Brightness = Tmp
                            If myCommandInfo.NumOfArg = 1 Then
                                'one argument
                                If PresAlarmPanelIsVisible = False Then
                                    Try
                                        ' This case writes to PresAlarmPanel's NumLCD_BL, while
                                        ' case "b" writes to LCD_Panel's control of the same name.
                                        ' The two letters drive different panels.
                                        PresAlarmPanel.GetInstance().NumLCD_BL.Value = CInt(Val(Tmp))
                                    Catch ex As Exception
                                        MessageBox.Show("The reported value is outside of the permissible range " & ex.Message & vbNewLine & _
                                                        "Please correct settings and try again!")
                                    End Try
                                End If
                            End If
                            k = k + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Process_L_Message
                        End If
                    Else
                        Console.WriteLine("Command is not: L,C")
                        Return Process_L_Message
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Process_L_Message
                End If
            Case "b"
                m = 1
                pos = InStr(Reply, Delimiter)
                If pos > 0 Then
                    Tmp = Left(Reply, pos - 1)
                    If Tmp = "LB" Then
                        Tmp = Mid(Reply, pos + 1)
                        If Len(Tmp) > 0 Then
                            ' The raw backlight text is kept as it arrived. The numeric conversion
                            ' happens only for the control, so text like "12abc" is stored whole
                            ' but shown as 12.
                            allGiDevices(MainForm.CurDevInd).LCD_BackLight = Tmp
                            If myCommandInfo.NumOfArg = 1 Then
                                'one argument
                                If LCD_PanelIsVisible = False Then
                                    Try
                                        LCD_Panel.GetInstance().NumLCD_BL.Value = CInt(Val(Tmp))
                                    Catch ex As Exception
                                        MessageBox.Show("The value of the OLED brightness outside of the permissible range [1-255] " & ex.Message & vbNewLine & _
                                                        "Please correct settings and try again!")
                                    End Try
                                End If
                            End If
                            k = k + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Process_L_Message
                        End If
                    Else
                        Console.WriteLine("Command is not: L,B")
                        Return Process_L_Message
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Process_L_Message
                End If
            Case "s"
                m = 1
                pos = InStr(Reply, Delimiter)
                If pos > 0 Then
                    Tmp = Left(Reply, pos - 1)
                    If Tmp = "LS" Then
                        Tmp = Mid(Reply, pos + 1)
                        If Len(Tmp) > 0 Then
                            ' VB's IsNumeric accepts "&H"-prefixed hex text, so this rejects data
                            ' that is not a hex number, such as "2G". The early return gives False
                            ' and leaves the stored mask unchanged.
                            If Not IsNumeric("&H" & Tmp) Then Return Process_L_Message
                            ' The mask is stored without the "&H" prefix. The prefix is added only
                            ' to the local copy used for the checkboxes.
                            allGiDevices(MainForm.CurDevInd).LCD_Mask = Tmp
                            If LCD_PanelIsVisible = False Then
                                Tmp = "&H" & Tmp
                                If myCommandInfo.NumOfArg = 1 Then
                                    'one argument
                                    filter = CInt(Tmp)
                                    ' Bits 0 to 5 map to chkMask(0) to chkMask(5), and higher bits
                                    ' are ignored. With 43, boxes 0, 1, 3 and 5 are checked and
                                    ' boxes 2 and 4 are cleared.
                                    For i = 0 To 5
                                        filter2 = 1 << i
                                        bitValue = filter2 And filter
                                        If bitValue > 0 Then
                                            LCD_Panel.GetInstance().chkMask(i).Checked = True
                                        Else
                                            LCD_Panel.GetInstance().chkMask(i).Checked = False
                                        End If
                                    Next
                                End If
                            End If
                            k = k + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Process_L_Message
                        End If
                    Else
                        Console.WriteLine("Command is not: L,S")
                        Return Process_L_Message
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Process_L_Message
                End If
            Case "o"
                m = 1
                pos = InStr(Reply, Delimiter)
                If pos > 0 Then
                    Tmp = Left(Reply, pos - 1)
                    If Tmp = "LO" Then
                        Tmp = Mid(Reply, pos + 1)
                        If Len(Tmp) > 0 Then
                            allGiDevices(MainForm.CurDevInd).OLED_SS_Time_Delay = Tmp
                            If myCommandInfo.NumOfArg = 1 Then
                                'one argument
                                Dim timeDelay As Integer = CInt(Val(Tmp))
                                Dim timeDelaySec As Integer = timeDelay \ 60
                                Dim timeDelayMin As Integer = timeDelay - timeDelaySec * 60
                                If PresAlarmPanelIsVisible = False Then
                                    ' The Try covers only the two assignments. The conversion and
                                    ' division above it run whether or not the panel exists.
                                    Try
                                        PresAlarmPanel.GetInstance().NumericUpDown1.Value = timeDelaySec
                                        PresAlarmPanel.GetInstance().NumericUpDown2.Value = timeDelayMin
                                    Catch ex As Exception
                                        MessageBox.Show("The value of the OLED screen saver time delay outside of the permissible range [1-36000] " & ex.Message & vbNewLine & _
                                                        "Please correct settings and try again!")
                                    End Try
                                End If
                            End If
                            k = k + 1
                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return Process_L_Message
                        End If
                    Else
                        Console.WriteLine("Command is not: L,O")
                        Return Process_L_Message
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Process_L_Message
                End If
            Case "p"
                m = 1
                pos = InStr(Reply, Delimiter)
                If pos > 0 Then
                    Tmp = Left(Reply, pos - 1)
                    If Tmp = "LP" Then
                        Tmp = Mid(Reply, pos + 1)
                        If Len(Tmp) > 0 Then
                            allGiDevices(MainForm.CurDevInd).OLED_SS_Mode = Tmp
                            If myCommandInfo.NumOfArg = 1 Then
                                'one argument
                                If PresAlarmPanelIsVisible = False Then
                                    Try
                                        ' Here CInt converts the text directly instead of going
                                        ' through Val. Non-numeric data such as "x" throws, and
                                        ' the Catch turns that into the range message box.
                                        If CInt(Tmp) = 0 Then
                                            PresAlarmPanel.GetInstance().RadioButton1.Checked = True
                                        ElseIf CInt(Tmp) = 1 Then
                                            PresAlarmPanel.GetInstance().RadioButton2.Checked = True
                                        ElseIf CInt(Tmp) = 2 Then
                                            PresAlarmPanel.GetInstance().RadioButton3.Checked = True
                                        Else
                                            ' Any value other than 0, 1 or 2, for example 3, 7 or
                                            ' -1, selects the fourth radio button. Out-of-range
                                            ' modes therefore are not rejected.
                                            PresAlarmPanel.GetInstance().RadioButton4.Checked = True
                                        End If
                                    Catch ex As Exception
                                        MessageBox.Show("The value of the OLED screen saver mode outside of the permissible range [0-3] " & ex.Message & vbNewLine & _
                                                        "Please correct settings and try again!")
                                    End Try
                                End If
                            End If
                            k = k + 1
                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return Process_L_Message
                        End If
                    Else
                        Console.WriteLine("Command is not: L,P")
                        Return Process_L_Message
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Process_L_Message
                End If
            Case "d"
                m = 1
                pos = InStr(Reply, Delimiter)
                If pos > 0 Then
                    Tmp = Left(Reply, pos - 1)
                    If Tmp = "LD" Then
                        Tmp = Mid(Reply, pos + 1)
                        If Len(Tmp) > 0 Then
                            allGiDevices(MainForm.CurDevInd).FlowRateDPprecision = Tmp
                            If myCommandInfo.NumOfArg = 1 Then
                                'one argument
                                If LCD_PanelIsVisible = False Then
                                    ' Val gives 0 for text that does not start with a number. So
                                    ' "0" and "abc" both select the first radio button, while any
                                    ' other number selects the second.
                                    If CInt(Val(Tmp)) = 0 Then
                                        LCD_Panel.GetInstance().RadioButton1.Checked = True
                                    Else
                                        LCD_Panel.GetInstance().RadioButton2.Checked = True
                                    End If
                                End If
                            End If
                            k = k + 1
                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return Process_L_Message
                        End If
                    Else
                        Console.WriteLine("Command is not: L,T")
                        Return Process_L_Message
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Process_L_Message
                End If
            Case "a"
                m = 1
                pos = InStr(Reply, Delimiter)
                If pos > 0 Then
                    Tmp = Left(Reply, pos - 1)
                    If Tmp = "LA" Then
                        Tmp = Mid(Reply, pos + 1)
                        If Len(Tmp) > 0 Then
                            allGiDevices(MainForm.CurDevInd).OLED_MF_RunningAverage = Tmp
                            If myCommandInfo.NumOfArg = 1 Then
                                'one argument
                                If LCD_PanelIsVisible = False Then
                                    ' A Try surrounds this line, so a value outside the control's
                                    ' range shows a message instead of throwing.
                                    Try
                                        LCD_Panel.GetInstance().NumericUpDown2.Value = CInt(Val(Tmp))
                                    Catch ex As Exception
                                        MessageBox.Show("The reported running average is outside of the permissible range " & ex.Message & vbNewLine & _
                                                        "Please correct settings and try again!")
                                    End Try
                                End If
                            End If
                            k = k + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing for L,A")
                            Return Process_L_Message
                        End If
                    Else
                        Console.WriteLine("Command is not: L,A")
                        Return Process_L_Message
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing for L,A")
                    Return Process_L_Message
                End If
            Case "e"
                m = 1
                pos = InStr(Reply, Delimiter)
                If pos > 0 Then
                    Tmp = Left(Reply, pos - 1)
                    If Tmp = "LE" Then
                        Tmp = Mid(Reply, pos + 1)
                        If Len(Tmp) > 0 Then
                            allGiDevices(MainForm.CurDevInd).OLED_MF_DeadBand = Tmp
                            If myCommandInfo.NumOfArg = 1 Then
                                'one argument
                                If LCD_PanelIsVisible = False Then
                                    ' The dead band text goes into the text box unchanged, with no
                                    ' numeric check. Whatever the device reports, including
                                    ' non-numeric text, is shown as-is.
                                    LCD_Panel.GetInstance().txtDeadBand.Text = Tmp
                                End If
                            End If
                            k = k + 1
                        Else
                            Console.WriteLine("Data Field #1 is missing for L,E")
                            Return Process_L_Message
                        End If
                    Else
                        Console.WriteLine("Command is not: L,E")
                        Return Process_L_Message
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing for L,E")
                    Return Process_L_Message
                End If
        End Select
        ' The function gives True only when the chosen case set m to 1 and reached its k
        ' increment, or when no case matched and both counters stayed 0. Every early return above
        ' leaves the result False.
        If k = m Then Process_L_Message = True
    End Function

End Class
