Option Strict Off

Partial Public Class ComPorts


#Region "Private Process_..._Message Functions for every command"

    
    ''' <summary>
    ''' Checks an SC reply against the sub-command letter in myCommandInfo.Arguments(0), which may
    ''' be either case. The reply must be the three-letter echo, a ':' and the data, e.g. "SCR:12".
    ''' Accepted values are stored for MainForm.CurDevInd, and every rejected reply logs a line and
    ''' returns False at once.
    ''' </summary>
    Friend Function Process_SC_Message(ByVal Reply As String) As Boolean

        ' myArg first holds the echoed command, the text before the first ':'. In the A and D
        ' cases it is reused for the first value of the pair.
        Dim myArg As String
        Dim datalength As Integer
        ' Ind is the 1-based position that InStr returns, or 0 when the delimiter is absent, so
        ' each "Ind > 0" test is the presence check for that delimiter.
        Dim Ind As Integer
        Dim Status As Boolean = False
        Dim Delim As String = ":"
        ' ind1 is an Integer, so it starts at 0. A case raises it to its expected count only after
        ' its value or values have been stored.
        Dim ind1 As Integer
        Dim myStr2 As String
        Dim myStr3 As String
        ' ArgCounter is the number of values the selected case expects. Comparing it with ind1
        ' after the Select decides the returned Status.
        Dim ArgCounter As Integer

        Dim panelIsNothing As Boolean = False
        ' panelInstance is tested once per reply, and every panel write below is skipped when it
        ' is Nothing. The stored device values are updated either way.
        panelIsNothing = (PWM_DSP_Panel.panelInstance Is Nothing)

        ' The sub-command letter comes from the class field myCommandInfo, not from the reply.
        ' That field must already describe the command this reply answers, because the echo is
        ' checked against the letter taken from it.
        Select Case myCommandInfo.Arguments(0)
            Case "m", "M"
                ' M expects one value, so the reply is accepted once ind1 reaches 1.
                ArgCounter = 1
                '############################################################
                Ind = InStr(Reply, Delim)
                ' Left(Reply, Ind - 1) keeps only the text before the first ':', so "SCM:E" gives
                ' "SCM". A reply that starts with ':' gives an empty echo and fails the next test.
                If Ind > 0 Then
                    myArg = Left(Reply, Ind - 1)
                    If myArg = "SCM" Then
                        ' Mid from Ind + 1 keeps everything after the first ':', including any
                        ' further colons. So "SCM:E:1" yields "E:1" and is rejected as wrong data.
                        myStr2 = Mid(Reply, Ind + 1)
                        ' A reply that ends at the colon, such as "SCM:", has length 0 and takes
                        ' the missing-data branch.
                        datalength = Len(myStr2)
                        If datalength > 0 Then
                            ' Only the exact single letters "E" or "D" are accepted; "e" or "ED"
                            ' are rejected.
                            If myStr2 = "E" Or myStr2 = "D" Then
                                ' The mode is written to whichever device MainForm.CurDevInd
                                ' selects at the moment the reply is processed.
                                allGiDevices(MainForm.CurDevInd).SC_NLES_Mode = myStr2
                                ' Setting ind1 here, after the store, is what lets the final
                                ' comparison with ArgCounter return True.
                                ind1 = 1
                                ' The stored mode is updated for any NumOfArg, but the panel only
                                ' follows it when NumOfArg is 1.
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not panelIsNothing Then
                                        If myStr2 = "E" Then
                                            ' On this panel "E" checks RadioButton5 and "D" checks
                                            ' RadioButton4.
                                            PWM_DSP_Panel.GetInstance.RadioButton5.Checked = True
                                        Else
                                            PWM_DSP_Panel.GetInstance.RadioButton4.Checked = True
                                        End If
                                    End If
                                End If
                            Else
                                ' Any data other than exactly "E" or "D" ends here with False, and
                                ' the stored mode keeps its previous value.
                                Console.WriteLine("Wrong Data for SC,M Command")
                                Return Status
                            End If
                        Else
                            Console.WriteLine("Data are missing for SC,M Command")
                            Return Status
                        End If

                    Else
                        ' An echo for another sub-command is rejected here even if its data is
                        ' valid. For example, "SCP:E" while M is pending fails this test.
                        Console.WriteLine("Command is not:SC,M")
                        Return Status
                    End If
                Else
                    ' A reply with no ':' at all, such as "SCM", returns False before anything is
                    ' stored.
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Status
                End If


            ' P follows the same steps as M. The accepted letter goes into SenRawNLES_Mode and
            ' drives a different radio-button pair.
            Case "p", "P"
                ArgCounter = 1
                '############################################################
                Ind = InStr(Reply, Delim)
                If Ind > 0 Then
                    myArg = Left(Reply, Ind - 1)
                    If myArg = "SCP" Then
                        myStr2 = Mid(Reply, Ind + 1)
                        datalength = Len(myStr2)
                        If datalength > 0 Then
                            If myStr2 = "E" Or myStr2 = "D" Then
                                ' As with M, the stored value changes even when the panel is
                                ' closed or NumOfArg is not 1.
                                allGiDevices(MainForm.CurDevInd).SenRawNLES_Mode = myStr2
                                ind1 = 1
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not panelIsNothing Then
                                        If myStr2 = "E" Then
                                            ' "E" checks RadioButton7 and "D" checks RadioButton6.
                                            PWM_DSP_Panel.GetInstance.RadioButton7.Checked = True
                                        Else
                                            PWM_DSP_Panel.GetInstance.RadioButton6.Checked = True
                                        End If
                                    End If
                                End If
                            Else
                                Console.WriteLine("Wrong Data for SC,P Command")
                                Return Status
                            End If
                        Else
                            Console.WriteLine("Data are missing for SC,P Command")
                            Return Status
                        End If

                    Else
                        Console.WriteLine("Command is not:SC,P")
                        Return Status
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing for ZC,P")
                    Return Status
                End If


            ' R, F and T share one pattern: a single number checked against 1..255, stored as the
            ' received text, and shown on the panel as an integer.
            Case "r", "R"
                ArgCounter = 1
                '############################################################
                Ind = InStr(Reply, Delim)
                If Ind > 0 Then
                    myArg = Left(Reply, Ind - 1)
                    If myArg = "SCR" Then
                        myStr2 = Mid(Reply, Ind + 1)
                        datalength = Len(myStr2)
                        ' Both bounds are inclusive. "SCR:1" and "SCR:255" pass, while "SCR:0.5"
                        ' gives Val 0.5, fails the lower bound and is rejected.
                        If datalength > 0 Then
                            ' Val reads the leading number and returns 0 for text that does not
                            ' start with one, so non-numeric data fails the 1..255 check.
                            If Val(myStr2) >= 1.0 And Val(myStr2) <= 255.0 Then
                                ' The reply text is stored as received. The panel gets its integer
                                ' value.
                                allGiDevices(MainForm.CurDevInd).PWM_FlowDamping = myStr2
                                ' The test uses Val, but the raw text is stored. So "SCR:12abc"
                                ' passes as 12 and is stored as "12abc", while the panel shows 12.
                                ind1 = 1
                                ' Assigning a NumericUpDown Value outside the control's
                                ' Minimum..Maximum throws ArgumentOutOfRangeException. By that
                                ' point the device value has already been stored.
                                If myCommandInfo.NumOfArg = 1 Then
                                    ' CInt rounds to the nearest integer, with ties going to the
                                    ' even number, so "12.5" shows as 12.
                                    If Not panelIsNothing Then PWM_DSP_Panel.GetInstance.NumericUpDown1.Value = CInt(Val(myStr2))
                                End If
                            Else
                                ' Example: "SCR:256" gives Val 256, which fails the upper bound,
                                ' so nothing is stored and False is returned.
                                Console.WriteLine("Value of DP Flow Damping is out of range.")
                                Return Status
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing for SC,R")
                            Return Status
                        End If

                    Else
                        Console.WriteLine("Command is not: SC,R")
                        Return Status
                    End If

                Else
                    Console.WriteLine("Delimiter ':' is missing for SC,R command")
                    Return Status
                End If


            ' F runs the same parse-and-range steps as R for the "SCF" echo.
            Case "f", "F"
                ArgCounter = 1
                '############################################################
                Ind = InStr(Reply, Delim)
                If Ind > 0 Then
                    myArg = Left(Reply, Ind - 1)
                    If myArg = "SCF" Then
                        myStr2 = Mid(Reply, Ind + 1)
                        datalength = Len(myStr2)
                        If datalength > 0 Then
                            ' Same 1..255 range as SC,R. The value is stored in AP_Damping and
                            ' shown in numFlowDamp.
                            If Val(myStr2) >= 1.0 And Val(myStr2) <= 255.0 Then
                                ' Example: "SCF:40" passes, stores "40" in AP_Damping, sets ind1
                                ' to 1, and the call returns True.
                                allGiDevices(MainForm.CurDevInd).AP_Damping = myStr2
                                ind1 = 1
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not panelIsNothing Then
                                        If Not panelIsNothing Then PWM_DSP_Panel.GetInstance.numFlowDamp.Value = CInt(Val(myStr2))
                                    End If
                                End If
                            Else
                                ' Nothing is stored on this path, so AP_Damping keeps its earlier
                                ' text.
                                Console.WriteLine("Value is out of range for SC,F")
                                Return Status
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing for SC,F command")
                            Return Status
                        End If

                    Else
                        Console.WriteLine("Command is not: SC,F")
                        Return Status
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing for SC,F")
                    Return Status
                End If

            ' T runs the same steps again for the "SCT" echo.
            Case "t", "T"
                ArgCounter = 1
                '############################################################
                Ind = InStr(Reply, Delim)
                If Ind > 0 Then
                    myArg = Left(Reply, Ind - 1)
                    If myArg = "SCT" Then
                        myStr2 = Mid(Reply, Ind + 1)
                        datalength = Len(myStr2)
                        If datalength > 0 Then
                            ' Same 1..255 range. The value is stored in TempDamping and shown in
                            ' NumericUpDown2.
                            If Val(myStr2) >= 1.0 And Val(myStr2) <= 255.0 Then
                                ' Example: "SCT:255" is at the inclusive upper bound, so
                                ' TempDamping becomes "255".
                                allGiDevices(MainForm.CurDevInd).TempDamping = myStr2
                                ind1 = 1
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not panelIsNothing Then
                                        If Not panelIsNothing Then PWM_DSP_Panel.GetInstance.NumericUpDown2.Value = CInt(Val(myStr2))
                                    End If
                                End If
                            Else
                                ' "SCT:300" and non-numeric data such as "SCT:x" both end here.
                                Console.WriteLine("Value is out of range for SC,T")
                                Return Status
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing for SC,T command")
                            Return Status
                        End If

                    Else
                        Console.WriteLine("Command is not: SC,T")
                        Return Status
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing for SC,T")
                    Return Status
                End If
                '############################################################
            Case "a", "A"
                ' A and D expect two values. ind1 jumps straight to 2 once both have passed, so
                ' there is no partial count.
                ArgCounter = 2
                '############################################################
                Ind = InStr(Reply, Delim)
                If Ind > 0 Then
                    myArg = Left(Reply, Ind - 1)
                    If myArg = "SCA" Then
                        myStr2 = Mid(Reply, Ind + 1)
                        datalength = Len(myStr2)
                        ' A non-zero length only shows that something follows ':'. "SCA:0.5" has
                        ' data but no ',' and fails at the second-delimiter test.
                        If datalength > 0 Then
                            ' Delim is a local, so switching it to ',' for the value pair affects
                            ' only this call; the next reply starts again with ':'.
                            Delim = ","
                            ' InStr finds only the first ','. "SCA:0.2,0.3,0.4" splits into "0.2"
                            ' and "0.3,0.4". Val stops at the comma and reads 0.3, so the check
                            ' passes and "0.3,0.4" is stored as received.
                            Ind = InStr(myStr2, Delim)
                            If Ind > 0 Then
                                ' myArg is reused here for the first value, replacing the echo it
                                ' held.
                                myArg = Left(myStr2, Ind - 1)
                                ' Everything after the first ',' becomes the second value.
                                myStr3 = Mid(myStr2, Ind + 1)
                                ' Both values must be in 0.01..0.99 before either is stored, so a
                                ' reply with one bad value leaves both stored values unchanged.
                                ' Example: "SCA:0.25,0.75" gives A_0 "0.25" and A_1 "0.75".
                                If Val(myArg) >= 0.01 And Val(myArg) <= 0.99 Then
                                    If Val(myStr3) >= 0.01 And Val(myStr3) <= 0.99 Then
                                        ' Both fields are written together, only after both range
                                        ' checks have passed.
                                        allGiDevices(MainForm.CurDevInd).NLES_A_0 = myArg
                                        allGiDevices(MainForm.CurDevInd).NLES_A_1 = myStr3
                                        ind1 = 2
                                        If myCommandInfo.NumOfArg = 1 Then
                                            If Not panelIsNothing Then
                                                ' The text boxes receive the strings as received,
                                                ' not the Val results.
                                                PWM_DSP_Panel.GetInstance.txtA0.Text = myArg
                                                PWM_DSP_Panel.GetInstance.txtA1.Text = myStr3
                                            End If
                                        End If
                                    Else
                                        ' Example: "SCA:0.5,1" gives Val 1 for the second value,
                                        ' which is above 0.99, so both stored values stay
                                        ' unchanged.
                                        Console.WriteLine("Value of A_1 is out of range.")
                                        Return Status
                                    End If
                                Else
                                    ' Example: "SCA:0,0.5" gives Val 0 for the first value, below
                                    ' 0.01, so the second value is never examined.
                                    Console.WriteLine("Value of A_0 is out of range.")
                                    Return Status
                                End If
                            Else
                                ' The data exists but contains no ',', so only one value could be
                                ' read.
                                Console.WriteLine("Second Delimiter ',' is missing for SC,A command")
                                Return Status
                            End If
                        Else
                            Console.WriteLine("Data are missing for SC,A command")
                            Return Status
                        End If
                    Else
                        Console.WriteLine("Command is not: SC,A")
                        Return Status
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing for SC,A command")
                    Return Status
                End If
                '############################################################
            Case "d", "D"
                ' D repeats the A procedure for the "SCD" echo. Its pair goes into NLES_D_0 and
                ' NLES_D_1 and into txtD0 and txtD1.
                ArgCounter = 2
                '############################################################
                Ind = InStr(Reply, Delim)
                If Ind > 0 Then
                    myArg = Left(Reply, Ind - 1)
                    If myArg = "SCD" Then
                        myStr2 = Mid(Reply, Ind + 1)
                        datalength = Len(myStr2)
                        If datalength > 0 Then
                            ' Delim switches to ',' for the pair, as in A.
                            Delim = ","
                            Ind = InStr(myStr2, Delim)
                            If Ind > 0 Then
                                myArg = Left(myStr2, Ind - 1)
                                myStr3 = Mid(myStr2, Ind + 1)
                                ' Same rule as SC,A: nothing is stored unless both values are in
                                ' 0.01..0.99.
                                If Val(myArg) >= 0.01 And Val(myArg) <= 0.99 Then
                                    If Val(myStr3) >= 0.01 And Val(myStr3) <= 0.99 Then
                                        ' Example: "SCD:0.10,0.90" stores "0.10" and "0.90" and
                                        ' sets ind1 to 2, so True is returned.
                                        allGiDevices(MainForm.CurDevInd).NLES_D_0 = myArg
                                        allGiDevices(MainForm.CurDevInd).NLES_D_1 = myStr3
                                        ind1 = 2
                                        If myCommandInfo.NumOfArg = 1 Then
                                            If Not panelIsNothing Then
                                                PWM_DSP_Panel.GetInstance.txtD0.Text = myArg
                                                PWM_DSP_Panel.GetInstance.txtD1.Text = myStr3
                                            End If
                                        End If
                                    Else
                                        ' The first value passed, but nothing is stored because
                                        ' the pair is all-or-nothing.
                                        Console.WriteLine("Value of D_1 is out of range.")
                                        Return Status
                                    End If
                                Else
                                    Console.WriteLine("Value of D_0 is out of range.")
                                    Return Status
                                End If
                            Else
                                ' Example: "SCD:0.5" reaches here with data but no separator.
                                Console.WriteLine("Second Delimiter ',' is missing for SC,D command")
                                Return Status
                            End If

                        Else
                            Console.WriteLine("Data are missing for SC,D command")
                            Return Status
                        End If

                    Else
                        Console.WriteLine("Command is not: SC,D")
                        Return Status
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing for SC,D command")
                    Return Status
                End If
                '#####################################################################################
        End Select

        ' A and D set ind1 to 2 only after both values pass and are stored, so only then does it
        ' equal their ArgCounter of 2.
        If ArgCounter = ind1 Then
            ' Status is only set True here. Every rejection above returns the initial False
            ' directly.
            Status = True
        End If
        Return Status

    End Function

   
    ''' <summary>
    ''' FT replies are checked and shown on the FFT panel only; unlike SC, no value is written into
    ''' allGiDevices. The sub-command letters are matched in lower case only. Every rejected reply
    ''' logs a line and returns False at once.
    ''' </summary>
    Friend Function Process_FT_Message(ByVal Reply As String) As Boolean

        ' These locals play the same roles as in Process_SC_Message. Here, though, ind1 grows by
        ' one per accepted field rather than being assigned.
        Dim myArg As String
        Dim datalength As Integer
        Dim Ind As Integer
        Dim Status As Boolean = False
        Dim Delim As String = ":"
        Dim ind1 As Integer
        Dim myStr2 As String
        Dim ArgCounter As Integer

        Dim panelIsNothing As Boolean = False
        ' Same rule for the FFT panel: panel writes are skipped when panelInstance is Nothing.
        panelIsNothing = (FFT_DSP_Panel.panelInstance Is Nothing)
        Select Case myCommandInfo.Arguments(0)
            Case "a"
                ' A expects two fields, a mode letter and a target level, each adding one to ind1.
                ArgCounter = 2
                '************************************************************
                Ind = InStr(Reply, Delim)
                If Ind > 0 Then
                    myArg = Left(Reply, Ind - 1)
                    If myArg = "FTA" Then
                        ' The data length is not tested here. "FTA:" has no ',' and reaches the
                        ' Argument#1 branch.
                        myStr2 = Mid(Reply, Ind + 1)
                        Delim = ","
                        ' Delim becomes ',' for splitting the mode from the level. It is a local,
                        ' so later calls start again with ':'.
                        Ind = InStr(myStr2, Delim)
                        If Ind > 0 Then
                            ' The first field is the mode letter. No value is rejected here; it
                            ' only chooses which ComboBox2 item to show.
                            myArg = Left(myStr2, Ind - 1)
                            ' The mode is shown before the level is checked, so a reply whose
                            ' level is empty or out of range still changes ComboBox2 before False
                            ' is returned. Any letter other than "A" selects "Manual".
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not panelIsNothing Then
                                    If myArg = "A" Then
                                        FFT_DSP_Panel.GetInstance.ComboBox2.SelectedItem = "Automatic"
                                    Else
                                        FFT_DSP_Panel.GetInstance.ComboBox2.SelectedItem = "Manual"
                                    End If
                                End If
                            End If
                            ' myArg now holds everything after the first ',', which is taken as
                            ' the level.
                            myArg = Mid(myStr2, Ind + 1)
                            ' The mode field is counted before the level is looked at.
                            ind1 += 1
                            datalength = Len(myArg)
                            ' "FTA:A," has an empty level and is rejected, after ComboBox2 may
                            ' already have changed.
                            If datalength > 0 Then
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not panelIsNothing Then
                                        ' The 0..4095 check runs only when the panel is written.
                                        ' With NumOfArg not 1, or no panel open, any non-empty
                                        ' level is counted as accepted.
                                        If Val(myArg) <= 4095.0 And Val(myArg) >= 0.0 Then
                                            ' Val returns a Double, and Option Strict Off lets it
                                            ' convert implicitly to the Decimal Value of the
                                            ' NumericUpDown.
                                            FFT_DSP_Panel.GetInstance.numFFT_TL.Value = Val(myArg)
                                        Else
                                            ' Example: "FTA:A,5000" with the panel open shows
                                            ' "Automatic", then fails here because 5000 exceeds
                                            ' 4095.
                                            Console.WriteLine("Value of FFT Target Level out of range.")
                                            Return Status
                                        End If
                                    End If
                                End If
                                ' Example: "FTA:A,2048" with the panel open and NumOfArg 1 shows
                                ' "Automatic", sets numFFT_TL to 2048 and brings ind1 to 2, so
                                ' True is returned.
                                ind1 += 1
                            Else
                                Console.WriteLine("Argument#2 is missing")
                                Return Status
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return Status
                        End If
                    Else
                        Console.WriteLine("Command is not: FT,A")
                        Return Status
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Status
                End If

                '*****************************************************************

            Case "s"
                ' S expects an index field and a rate field.
                ArgCounter = 2
                '*****************************************************************
                Ind = InStr(Reply, Delim)
                If Ind > 0 Then
                    myArg = Left(Reply, Ind - 1)
                    If myArg = "FTS" Then
                        ' Unlike A, the path taken here depends on NumOfArg before any delimiter
                        ' is looked at.
                        myStr2 = Mid(Reply, Ind + 1)
                        ' With NumOfArg 1 the data is an "index,rate" pair. Otherwise the whole
                        ' data is checked as a single index in 0..5, and only one field is
                        ' counted.
                        If myCommandInfo.NumOfArg = 1 Then
                            ' In the pair form, ',' splits the index from the rate text.
                            Delim = ","
                            Ind = InStr(myStr2, Delim)
                            If Ind > 0 Then
                                myArg = Left(myStr2, Ind - 1)
                                ' The index must be in 0..5 inclusive. "FTS:6,x" fails here before
                                ' the rate is read.
                                If Val(myArg) >= 0.0 And Val(myArg) <= 5.0 Then
                                    If myCommandInfo.NumOfArg = 1 Then
                                        ' CInt rounds to the nearest even number on a tie, so a
                                        ' value such as "2.5" selects index 2. ComboBox1 needs at
                                        ' least six items for index 5.
                                        If Not panelIsNothing Then FFT_DSP_Panel.GetInstance.ComboBox1.SelectedIndex = CInt(Val(myArg))
                                    End If
                                    ' The index is counted before the rate field is examined.
                                    ind1 += 1
                                    ' Everything after the first ',' is the rate text.
                                    myArg = Mid(myStr2, Ind + 1)
                                    datalength = Len(myArg)
                                    If datalength > 0 Then
                                        ' The second field is shown as received, without a range
                                        ' check.
                                        If Not panelIsNothing Then FFT_DSP_Panel.GetInstance.lblSR.Text = myArg
                                        ' Example: "FTS:3,1000" selects index 3, shows "1000" in
                                        ' lblSR and brings ind1 to 2, so True is returned.
                                        ind1 += 1
                                    Else
                                        ' ComboBox1 may already have changed before this
                                        ' rejection.
                                        Console.WriteLine("Data Field #2 is missing")
                                        Return Status
                                    End If
                                Else
                                    Console.WriteLine("Value of FFT Sample Rate is out of range.")
                                    Return Status
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Return Status
                            End If
                        Else
                            ' In the single-field form, the whole data is read by Val, so "FTS:4"
                            ' passes this test.
                            If Val(myStr2) >= 0.0 And Val(myStr2) <= 5.0 Then
                                ind1 += 1
                            Else
                                Console.WriteLine("Value of FFT Sample Rate is out of range.")
                                Return Status
                            End If

                        End If
                    Else
                        Console.WriteLine("Command is not: FT,S")
                        Return Status
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Status
                End If
                '********************************************************************
            Case "t"
                ' T expects one numeric field in 0..4095.
                ArgCounter = 1
                '********************************************************************************
                Ind = InStr(Reply, Delim)
                If Ind > 0 Then
                    myArg = Left(Reply, Ind - 1)
                    If myArg = "FTT" Then
                        myStr2 = Mid(Reply, Ind + 1)
                        datalength = Len(myStr2)
                        If datalength > 0 Then
                            ' 0..4095 is the accepted trigger level range; the panel gets the
                            ' integer value.
                            If Val(myStr2) >= 0 And Val(myStr2) <= 4095 Then
                                ' The range is checked whether or not the panel is written, unlike
                                ' the FT,A level.
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not panelIsNothing Then FFT_DSP_Panel.GetInstance.numFFTtrigLevel.Value = CInt(Val(myStr2))
                                End If
                                ' The field counts as accepted even when the panel is closed or
                                ' NumOfArg is not 1.
                                ind1 += 1
                            Else
                                ' Example: "FTT:4096" is one past the upper bound and ends here.
                                Console.WriteLine("Value of FFT Trigger Level is out of range.")
                                Return Status
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return Status
                        End If
                    Else
                        Console.WriteLine("Command is not: FT,T")
                        Return Status
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Status
                End If
                '*********************************************************************************
            Case "n"
                ' N is handled like T, but for the "FTN" echo and the numFFT_MNT control.
                ArgCounter = 1
                '*********************************************************************************
                Ind = InStr(Reply, Delim)
                If Ind > 0 Then
                    myArg = Left(Reply, Ind - 1)
                    If myArg = "FTN" Then
                        myStr2 = Mid(Reply, Ind + 1)
                        datalength = Len(myStr2)
                        If datalength > 0 Then
                            ' Same 0..4095 range as FT,T.
                            If Val(myStr2) >= 0 And Val(myStr2) <= 4095 Then
                                If myCommandInfo.NumOfArg = 1 Then
                                    ' CInt rounds a fractional level such as "10.5" to the nearest
                                    ' even integer, 10, before display.
                                    If Not panelIsNothing Then FFT_DSP_Panel.GetInstance.numFFT_MNT.Value = CInt(Val(myStr2))
                                End If
                                ind1 += 1
                            Else
                                Console.WriteLine("Value of FFT Minimum Noize Threshold is out of range.")
                                Return Status
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return Status
                        End If
                    Else
                        Console.WriteLine("Command is not: FT,N")
                        Return Status
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Status
                End If
                '*********************************************************************************
            Case "m"
                ' M accepts only the exact letters "E" or "D" and shows them as RadioButton1's
                ' state.
                ArgCounter = 1
                '*********************************************************************************
                Ind = InStr(Reply, Delim)
                If Ind > 0 Then
                    myArg = Left(Reply, Ind - 1)
                    If myArg = "FTM" Then
                        myStr2 = Mid(Reply, Ind + 1)
                        datalength = Len(myStr2)
                        If datalength > 0 Then
                            ' "e" or "ED" is rejected, as in the SC mode cases.
                            If myStr2 = "E" Or myStr2 = "D" Then
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not panelIsNothing Then
                                        ' Unlike the SC modes, "D" here only clears RadioButton1
                                        ' and does not check a second button.
                                        If myStr2 = "E" Then
                                            FFT_DSP_Panel.GetInstance.RadioButton1.Checked = True
                                        Else
                                            FFT_DSP_Panel.GetInstance.RadioButton1.Checked = False
                                        End If
                                    End If
                                End If
                                ' The field is counted for either letter, whether or not the panel
                                ' is open.
                                ind1 += 1
                            Else
                                Console.WriteLine("Value of FFT Mode is out of range.")
                                Return Status
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return Status
                        End If
                    Else
                        Console.WriteLine("Command is not: FT,M")
                        Return Status
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Status
                End If
                '*********************************************************************************
            Case "d"
                ' D uses the same E/D rule as M for the "FTD" echo and RadioButton4.
                ArgCounter = 1
                '*********************************************************************************
                Ind = InStr(Reply, Delim)
                If Ind > 0 Then
                    myArg = Left(Reply, Ind - 1)
                    If myArg = "FTD" Then
                        myStr2 = Mid(Reply, Ind + 1)
                        datalength = Len(myStr2)
                        If datalength > 0 Then
                            If myStr2 = "E" Or myStr2 = "D" Then
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not panelIsNothing Then
                                        ' "E" checks RadioButton4, and "D" only clears it.
                                        If myStr2 = "E" Then
                                            FFT_DSP_Panel.GetInstance.RadioButton4.Checked = True
                                        Else
                                            FFT_DSP_Panel.GetInstance.RadioButton4.Checked = False
                                        End If
                                    End If
                                End If

                                ' As in M, the count rises even when no panel write took place.
                                ind1 += 1
                            Else
                                Console.WriteLine("Value of FFT Damping Mode is out of range.")
                                Return Status
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing")
                            Return Status
                        End If
                    Else
                        Console.WriteLine("Command is not: FT,D")
                        Return Status
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Status
                End If
                '*********************************************************************************

        End Select

        ' Each accepted field adds one to ind1, so Status is True only when the number of accepted
        ' fields equals the ArgCounter set by the case.
        If ArgCounter = ind1 Then
            ' Example: T, N, M and D expect 1, so a single accepted field gives True. A and S
            ' expect 2.
            Status = True
        End If
        ' A False result means a log line was written for the failing field, unless the
        ' end-of-Select counts differ.
        Return Status

    End Function

   


#End Region



End Class
