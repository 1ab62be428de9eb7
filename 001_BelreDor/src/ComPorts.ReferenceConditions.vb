' Interprets the text of replies to TC commands and shows the bits of a motor register value on
' the main form's labels. Process_TC_Message picks a reply layout from the first argument in
' myCommandInfo, checks that the reply starts with the matching three-letter prefix and a ':',
' then checks its comma-separated fields. It counts the fields that pass and returns True when
' that count equals the number the layout expects. Each failed check writes a message to the
' console and returns False. For the T, A and C layouts, a one-argument command also copies the
' value into a text box on the NG_Panel instance, but only when NG_Panel.panelInstance is set.
' ProcessMotorRegister decodes one register value, bit by bit, into the text and colours of
' MainForm.lblValue(0) to lblValue(12), and does nothing when element 12 is Nothing.
Partial Public Class ComPorts

#Region " Communication Functions "

    '*** Process TC Command Reply String
    Friend Function Process_TC_Message(Reply As String) As Boolean
        ' The reply is expected as a three-letter prefix, a ':', then the data, for example
        ' "TCT:21.4". i counts the fields that pass their checks and starts at zero as a fresh
        ' local; value is the count the chosen layout needs, and the result is True when they
        ' match.
        Dim i As Integer, value As Integer, found As Boolean, flag As Boolean
        Dim data As String, index As Integer, Delimiter As String

        ' flag stays False on every early Return, so each error path reports failure without
        ' setting it.
        flag = False ' Set Initial State
        ' Delimiter starts as ':' to split the prefix from the data. The S, P and Q branches
        ' switch it to ',' to split the data into fields; only one branch runs per call, so the
        ' switch never affects another case.
        Delimiter = ":" ' Start with this delimiter
        ' found is overwritten on the next line. It ends up True when NG_Panel.panelInstance is
        ' Nothing, so the text boxes are written only in the found = False branches, when the
        ' panel exists.
        found = False

        '*** Is the main panel instantiated?
        found = (NG_Panel.panelInstance Is Nothing)

        ' Selects by the first command argument, in upper or lower case. A letter other than M, S,
        ' T, A, C, P or Q matches no case, so value and i both stay 0, and the check after End
        ' Select then returns True.
        Select Case myCommandInfo.Arguments(0)
            Case "m", "M"

                ' M expects one field. "TCM:x" with any non-empty x gives i = 1, and the check
                ' after End Select returns True.
                value = 1
                ' InStr is 1-based and returns 0 when ':' is absent, so index > 0 means a
                ' delimiter was found. Left(Reply, index - 1) is then the prefix before it; for
                ' "TCM:7", index is 4 and the prefix is "TCM".
                index = InStr(Reply, Delimiter)
                '*** Find First Delimiter
                If index > 0 Then
                    data = Left(Reply, index - 1)
                    If data = "TCM" Then
                        ' Mid from index + 1 keeps everything after the first ':', including any
                        ' later ':' characters, as the data.
                        data = Mid(Reply, index + 1)
                        If Len(data) > 0 Then
                            If myCommandInfo.NumOfArg = 1 Then
                                If found = False Then
                                Else
                                End If
                            End If
                            ' The field is counted whether or not NumOfArg is 1 and whether or not
                            ' the panel exists, so success depends only on the reply's layout.
                            i = i + 1
                        Else
                            System.Console.WriteLine("Data Field #1 is missing for TC,M command")
                            Return flag
                        End If
                    Else
                        System.Console.WriteLine("Command is not: TC,M")
                        Return flag
                    End If
                Else
                    System.Console.WriteLine("Delimiter ':' is missing for TC,M")
                    Return flag
                End If

            Case "s", "S"

                ' S expects five fields: the first must be exactly "E" or "D", and the fifth is
                ' everything after the fourth comma. "TCS:E,10,20,30,40" reaches i = 5 and returns
                ' True, while "TCS:X,10,20,30,40" fails with the field #1 wrong-value message.
                value = 5
                index = InStr(Reply, Delimiter)
                '*** Find First Delimiter
                If index > 0 Then
                    data = Left(Reply, index - 1)
                    If data = "TCS" Then
                        data = Mid(Reply, index + 1)
                        If Len(data) > 0 Then
                            ' From here on, fields are split at commas. The ':' has already been
                            ' cut off with the prefix.
                            Delimiter = ","
                            index = InStr(data, Delimiter)
                            If index > 0 Then
                                Dim NewData As String
                                ' The first field is the text before the first comma. An empty
                                ' one, as in "TCS:,1,2,3,4", ends with "Data Field #1 is missing"
                                ' rather than a wrong-value message.
                                NewData = Left(data, index - 1)
                                If Len(NewData) > 0 Then
                                    '*** Check for correct values ("E" or "D") for STD Switch motor
                                    '*** This is data field #1
                                    If (NewData = "E" Or NewData = "D") Then
                                        If found = False Then
                                        Else
                                        End If
                                        i = i + 1     ' Increment valid data field counter
                                        ' From here, data and NewData take turns holding the text
                                        ' that remains, and each step cuts one field off the
                                        ' front. For "E,10,20,30,40": NewData "10,20,30,40", field
                                        ' 2 "10", data "20,30,40", field 3 "20", NewData "30,40",
                                        ' field 4 "30", data "40".
                                        NewData = Mid(data, index + 1)
                                        index = InStr(NewData, Delimiter)
                                        If index > 0 Then
                                            data = Left(NewData, index - 1)
                                            If Len(data) > 0 Then
                                                If found = False Then
                                                Else
                                                End If
                                                '*** This counts as the second data field
                                                i = i + 1     ' Increment valid data field counter
                                                ' data is now the text after the second comma. A
                                                ' reply such as "TCS:E,1," leaves it empty and gives
                                                ' the message about a field missing after the second
                                                ' delimiter.
                                                data = Mid(NewData, index + 1)
                                                If Len(data) > 0 Then
                                                    index = InStr(data, Delimiter)
                                                    If index > 0 Then
                                                        NewData = Left(data, index - 1)
                                                        If Len(NewData) > 0 Then
                                                            If found = False Then
                                                            Else
                                                            End If

                                                            '*** This counts as the third data field
                                                            i = i + 1     ' Increment valid data field counter
                                                            NewData = Mid(data, index + 1)
                                                            ' A reply with only three commas, such as
                                                            ' "TCS:E,1,2,3", stops here with the
                                                            ' fourth-delimiter message, because no comma follows
                                                            ' the third field.
                                                            index = InStr(NewData, Delimiter)
                                                            If index > 0 Then
                                                                data = Left(NewData, index - 1)
                                                                If Len(data) > 0 Then
                                                                    If found = False Then
                                                                    Else
                                                                    End If

                                                                    '*** This counts as the fourth data field
                                                                    i = i + 1     ' Increment valid data field counter
                                                                    ' The fifth field is not split any further, so
                                                                    ' "TCS:E,1,2,3,4,5" still passes, with "4,5" as its
                                                                    ' fifth field.
                                                                    data = Mid(NewData, index + 1)
                                                                    If Len(data) > 0 Then
                                                                        If found = False Then
                                                                        Else
                                                                        End If

                                                                        '*** This counts as the fifth data field
                                                                        i = i + 1     ' Increment valid data field counter

                                                                        '*** Is this the last Data field?
                                                                        If i = value Then
                                                                            ' Each of the five checks added one to i, so i is 5
                                                                            ' here and this Return is always taken. None of the
                                                                            ' S fields is gated on NumOfArg.
                                                                            flag = True ' This is last FIELD!
                                                                            Return flag
                                                                        End If
                                                                    Else
                                                                        System.Console.WriteLine("Data Field #5 missing for TC,S command")
                                                                        Return flag
                                                                    End If
                                                                Else
                                                                    System.Console.WriteLine("Data Field #4 missing or has wrong value for TC,S command")
                                                                    Return flag
                                                                End If
                                                            Else
                                                                System.Console.WriteLine("Fourth ',' Delimiter is missing for TC,S command")
                                                                Return flag
                                                            End If
                                                        Else
                                                            System.Console.WriteLine("Data Field #3 missing or has wrong value for TC,S command")
                                                            Return flag
                                                        End If
                                                    Else
                                                        System.Console.WriteLine("Third ',' Delimiter is missing for TC,S command")
                                                        Return flag
                                                    End If
                                                Else
                                                    System.Console.WriteLine("Data Field missing after second ',' delimiter for TC,S command")
                                                    Return flag
                                                End If
                                            Else
                                                System.Console.WriteLine("Data Field #2 missing or has wrong value for TC,S command")
                                                Return flag
                                            End If
                                        Else
                                            System.Console.WriteLine("Second ',' Delimiter is missing for TC,S command")
                                            Return flag
                                        End If
                                    Else
                                        System.Console.WriteLine("Data Field #1 has wrong value for TC,S command")
                                        Return flag
                                    End If
                                Else
                                    System.Console.WriteLine("Data Field #1 is missing for TC,S command")
                                    Return flag
                                End If
                            Else
                                System.Console.WriteLine("First ',' Delimiter is missing for TC,S command")
                                Return flag
                            End If
                        Else
                            System.Console.WriteLine("Data Field is missing for TC,S command")
                            Return flag
                        End If
                    Else
                        System.Console.WriteLine("Command is not: TC,S")
                        Return flag
                    End If
                Else
                    System.Console.WriteLine("Delimiter ':' is missing for TC,S command")
                    Return flag
                End If

            Case "t", "T"

                ' T expects one field. With a one-argument command and an existing panel, the data
                ' is shown in txtSTD_Temp.
                value = 1
                index = InStr(Reply, Delimiter)
                '*** Find First Delimiter
                If index > 0 Then
                    data = Left(Reply, index - 1)
                    If data = "TCT" Then
                        data = Mid(Reply, index + 1)
                        If Len(data) > 0 Then
                            If myCommandInfo.NumOfArg = 1 Then
                                If found = False Then
                                    ' The data text is copied unchanged, with no numeric check;
                                    ' "TCT:21.4" shows 21.4.
                                    NG_Panel.GetInstance.txtSTD_Temp.Text = data
                                Else
                                End If
                            End If
                            ' Counted even when nothing is written to the panel, as in the M case.
                            i = i + 1
                        Else
                            System.Console.WriteLine("Data Field #1 is missing")
                            Return flag
                        End If
                    Else
                        System.Console.WriteLine("Command is not: TC,T")
                        Return flag
                    End If
                Else
                    System.Console.WriteLine("Delimiter ':' is missing for TC,T")
                    Return flag
                End If

            Case "a", "A"

                ' A follows the same steps as T, but the value goes to txtNormTemp.
                value = 1
                index = InStr(Reply, Delimiter)
                '*** Find First Delimiter
                If index > 0 Then
                    data = Left(Reply, index - 1)
                    If data = "TCA" Then
                        data = Mid(Reply, index + 1)
                        If Len(data) > 0 Then
                            If myCommandInfo.NumOfArg = 1 Then
                                If found = False Then
                                    ' Raw text after the ':' goes into the box; "TCA:-3" shows -3.
                                    NG_Panel.GetInstance.txtNormTemp.Text = data
                                Else
                                End If
                            End If
                            ' Counted whether or not the text box was written.
                            i = i + 1
                        Else
                            System.Console.WriteLine("Data Field #1 is missing")
                            Return flag
                        End If
                    Else
                        System.Console.WriteLine("Command is not: TC,A")
                        Return flag
                    End If
                Else
                    System.Console.WriteLine("Delimiter ':' is missing for TC,A")
                    Return flag
                End If

            Case "c", "C"

                ' C follows the same steps as T, but the value goes to txtSTD_Pres.
                value = 1
                index = InStr(Reply, Delimiter)
                '*** Find First Delimiter
                If index > 0 Then
                    data = Left(Reply, index - 1)
                    If data = "TCC" Then
                        data = Mid(Reply, index + 1)
                        If Len(data) > 0 Then
                            If myCommandInfo.NumOfArg = 1 Then
                                If found = False Then
                                    ' The data text is copied without any conversion.
                                    NG_Panel.GetInstance.txtSTD_Pres.Text = data
                                Else
                                End If
                            End If
                            ' Counted whether or not the text box was written.
                            i = i + 1
                        Else
                            System.Console.WriteLine("Data Field #1 is missing")
                            Return flag
                        End If
                    Else
                        System.Console.WriteLine("Command is not: TC,C")
                        Return flag
                    End If
                Else
                    System.Console.WriteLine("Delimiter ':' is missing for TC,C")
                    Return flag
                End If

            Case "p", "P"

                ' A TC,P reply has three comma-separated fields, and the third is everything after
                ' the second comma. Example: "TCP:1,2,3" counts three fields.
                value = 3
                index = InStr(Reply, Delimiter)
                '*** Find First Delimiter
                If index > 0 Then
                    data = Left(Reply, index - 1)
                    If data = "TCP" Then
                        data = Mid(Reply, index + 1)
                        If Len(data) > 0 Then
                            ' From here on, the fields are split at commas.
                            Delimiter = ","
                            index = InStr(data, Delimiter)
                            If index > 0 Then
                                Dim NewData As String
                                NewData = Left(data, index - 1)
                                ' An empty first field, as in "TCP:,2,3", ends with the field #1
                                ' wrong-value message; emptiness is the only check made on it.
                                If Len(NewData) > 0 Then
                                    If myCommandInfo.NumOfArg = 1 Then
                                        If found = False Then
                                        Else
                                        End If
                                    End If
                                    i = i + 1
                                    ' NewData is the text after the first comma; for "1,2,3" it is
                                    ' "2,3", and the search for the next comma starts there.
                                    NewData = Mid(data, index + 1)
                                    index = InStr(NewData, Delimiter)
                                    If index > 0 Then
                                        data = Left(NewData, index - 1)
                                        If Len(data) > 0 Then
                                            If myCommandInfo.NumOfArg = 1 Then
                                                If found = False Then
                                                Else
                                                End If
                                            End If

                                            '*** This counts as the second data field
                                            i = i + 1     ' Increment valid data field counter
                                            ' For "TCP:1,2," this leaves data empty and ends with
                                            ' the message about a field missing after the second
                                            ' delimiter.
                                            data = Mid(NewData, index + 1)
                                            If Len(data) > 0 Then
                                                ' The third field is counted whatever NumOfArg is,
                                                ' as the first two are.
                                                If myCommandInfo.NumOfArg = 1 Then
                                                    If found = False Then
                                                    Else
                                                    End If
                                                End If

                                                '*** This counts as the third data field
                                                i = i + 1     ' Increment valid data field counter

                                                '*** Is this the last Data field?
                                                If i = value Then
                                                    ' Each of the three checks added one to i, so i is 3
                                                    ' here and this Return is always taken; S, P and Q
                                                    ' never reach the check after End Select.
                                                    flag = True ' This is last FIELD!
                                                    Return flag
                                                End If
                                            Else
                                                System.Console.WriteLine("Data Field missing after second ',' delimiter for TC,P command")
                                                Return flag
                                            End If
                                        Else
                                            System.Console.WriteLine("Data Field #2 missing or has wrong value for TC,P command")
                                            Return flag
                                        End If
                                    Else
                                        System.Console.WriteLine("Second ',' Delimiter is missing for TC,P command")
                                        Return flag
                                    End If
                                Else
                                    System.Console.WriteLine("Data Field #1 has wrong value for TC,P command")
                                    Return flag
                                End If
                            Else
                                System.Console.WriteLine("First ',' Delimiter is missing for TC,P command")
                                Return flag
                            End If
                        Else
                            System.Console.WriteLine("Data Field is missing for TC,P command")
                            Return flag
                        End If
                    Else
                        System.Console.WriteLine("Command is not: TC,P")
                        Return flag
                    End If
                Else
                    System.Console.WriteLine("Delimiter ':' is missing for TC,P command")
                    Return flag
                End If

            Case "q", "Q"

                ' Q uses the same three-field layout as P, but with the prefix "TCQ". "TCQ:5,6,7"
                ' returns True, and "TCQ:5,6" stops with the second-delimiter message.
                value = 3
                index = InStr(Reply, Delimiter)
                '*** Find First Delimiter
                If index > 0 Then
                    data = Left(Reply, index - 1)
                    If data = "TCQ" Then
                        data = Mid(Reply, index + 1)
                        If Len(data) > 0 Then
                            ' Fields are split at commas from here on.
                            Delimiter = ","
                            index = InStr(data, Delimiter)
                            If index > 0 Then
                                Dim NewData As String
                                NewData = Left(data, index - 1)
                                ' An empty first field gives the field #1 wrong-value message, as
                                ' in P.
                                If Len(NewData) > 0 Then
                                    If myCommandInfo.NumOfArg = 1 Then
                                        If found = False Then
                                        Else
                                        End If
                                    End If
                                    i = i + 1
                                    ' NewData is the text after the first comma; the second field
                                    ' is the text up to the next comma.
                                    NewData = Mid(data, index + 1)
                                    index = InStr(NewData, Delimiter)
                                    If index > 0 Then
                                        data = Left(NewData, index - 1)
                                        If Len(data) > 0 Then
                                            If myCommandInfo.NumOfArg = 1 Then
                                                If found = False Then
                                                Else
                                                End If
                                            End If

                                            '*** This counts as the second data field
                                            i = i + 1     ' Increment valid data field counter
                                            ' data is the rest after the second comma, kept whole
                                            ' as the third field, so "TCQ:5,6,7,8" passes with
                                            ' "7,8".
                                            data = Mid(NewData, index + 1)
                                            If Len(data) > 0 Then
                                                ' As with TC,P, the third field is counted whatever
                                                ' NumOfArg is.
                                                If myCommandInfo.NumOfArg = 1 Then
                                                    If found = False Then
                                                    Else
                                                    End If
                                                End If

                                                '*** This counts as the third data field
                                                i = i + 1     ' Increment valid data field counter

                                                '*** Is this the last Data field?
                                                If i = value Then
                                                    ' i is 3 here, so this Return is always taken.
                                                    flag = True ' This is last FIELD!
                                                    Return flag
                                                End If
                                            Else
                                                System.Console.WriteLine("Data Field missing after second ',' delimiter for TC,Q command")
                                                Return flag
                                            End If
                                        Else
                                            System.Console.WriteLine("Data Field #2 missing or has wrong value for TC,Q command")
                                            Return flag
                                        End If
                                    Else
                                        System.Console.WriteLine("Second ',' Delimiter is missing for TC,Q command")
                                        Return flag
                                    End If
                                Else
                                    System.Console.WriteLine("Data Field #1 has wrong value for TC,Q command")
                                    Return flag
                                End If
                            Else
                                System.Console.WriteLine("First ',' Delimiter is missing for TC,Q command")
                                Return flag
                            End If
                        Else
                            System.Console.WriteLine("Data Field is missing for TC,Q command")
                            Return flag
                        End If
                    Else
                        System.Console.WriteLine("Command is not: TC,Q")
                        Return flag
                    End If
                Else
                    System.Console.WriteLine("Delimiter ':' is missing for TC,Q command")
                    Return flag
                End If

        End Select ' Cycle through response checking

        ' Only the one-field cases M, T, A and C, plus an argument letter that matched no case,
        ' reach this check; every other path has already returned.
        If i = value Then
            flag = True
        End If

        Return flag
    End Function

    ''' <summary>
    ''' Sets MainForm.lblValue(0) to lblValue(12) from the bits of MotorRegister. Active-looking
    ''' states are shown in red on yellow, and the others in dark green on light yellow, except that
    ''' Stopped on label 5 is green. Bits 13 and 14 are never read. For example, 37 (bits 0, 2 and
    ''' 5) shows label 0 Active, label 2 Closed, label 4 Reverse-&gt;Up, label 5 Acceleration and
    ''' labels 8 to 11 Active; labels 1 and 3 show Disabled, and labels 6, 7 and 12 show Not Active.
    ''' </summary>
    Private Sub ProcessMotorRegister(MotorRegister As Integer)
        Dim MotorBit As Integer, Mask As Integer, result As Integer

        '*** Check if Motor form is open?
        Dim ll As Boolean
        ' Only element 12, the highest index this method writes, is tested. When it is Nothing,
        ' the whole update is skipped and no label changes.
        ll = MainForm.lblValue(12) Is Nothing

        '*** Make sure the Motor data form is NOT closed
        If Not ll Then
            '*** Check Motor Register bit 0 first
            MotorBit = 1
            ' And with a one-bit mask gives either 0 or the mask itself, so Mask > 0 tests whether
            ' that single bit is set.
            Mask = MotorBit And MotorRegister
            '*** Is the bit ON?
            If Mask > 0 Then
                '*** The bit is ON
                MainForm.lblValue(0).Text = "Active"
                MainForm.lblValue(0).ForeColor = Color.Red
                MainForm.lblValue(0).BackColor = Color.Yellow
            Else
                MainForm.lblValue(0).Text = "Disabled"
                MainForm.lblValue(0).ForeColor = Color.DarkGreen
                MainForm.lblValue(0).BackColor = Color.LightYellow
            End If

            '*** Check Motor Register bit 1
            MotorBit = 2
            Mask = MotorBit And MotorRegister
            '*** Is the bit ON?
            If Mask > 0 Then
                '*** The bit is ON
                MainForm.lblValue(1).Text = "Active"
                MainForm.lblValue(1).ForeColor = Color.Red
                MainForm.lblValue(1).BackColor = Color.Yellow
            Else
                MainForm.lblValue(1).Text = "Disabled"
                MainForm.lblValue(1).ForeColor = Color.DarkGreen
                MainForm.lblValue(1).BackColor = Color.LightYellow
            End If

            '*** Check Motor Register bit 2
            MotorBit = 4
            ' Bit 2 uses the words "Closed" and "Open" instead of Active and Disabled; set still
            ' takes the red-on-yellow colours.
            Mask = MotorBit And MotorRegister
            '*** Is the bit ON?
            If Mask > 0 Then
                '*** The bit is ON
                MainForm.lblValue(2).Text = "Closed"
                MainForm.lblValue(2).ForeColor = Color.Red
                MainForm.lblValue(2).BackColor = Color.Yellow
            Else
                MainForm.lblValue(2).Text = "Open"
                MainForm.lblValue(2).ForeColor = Color.DarkGreen
                MainForm.lblValue(2).BackColor = Color.LightYellow
            End If

            '*** Check Motor Register bit 3
            MotorBit = 8
            Mask = MotorBit And MotorRegister
            '*** Is the bit ON?
            If Mask > 0 Then
                '*** The bit is ON
                MainForm.lblValue(3).Text = "Active"
                MainForm.lblValue(3).ForeColor = Color.Red
                MainForm.lblValue(3).BackColor = Color.Yellow
            Else
                MainForm.lblValue(3).Text = "Disabled"
                MainForm.lblValue(3).ForeColor = Color.DarkGreen
                MainForm.lblValue(3).BackColor = Color.LightYellow
            End If

            '*** Check Motor Register bit 4
            MotorBit = 16
            ' Mask is 16 when bit 4 is set and 0 when it is clear.
            Mask = MotorBit And MotorRegister

            ' Bit 4 is tested the other way round from bits 0 to 3. Clear shows "Reverse->Up" in
            ' red on yellow, and set shows "Forward->Dn" in green.
            If Mask = 0 Then
                MainForm.lblValue(4).Text = "Reverse->Up"
                MainForm.lblValue(4).ForeColor = Color.Red
                MainForm.lblValue(4).BackColor = Color.Yellow
            Else
                MainForm.lblValue(4).Text = "Forward->Dn"
                MainForm.lblValue(4).ForeColor = Color.DarkGreen
                MainForm.lblValue(4).BackColor = Color.LightYellow
            End If

            '*** Check Motor Register bit 5 and bit 6 for 'STOPPED'
            MotorBit = 32
            ' Bits 5 and 6 are read together, into Mask and result, to pick one of four states for
            ' label 5. Neither bit gives Stopped, bit 5 alone gives Acceleration, bit 6 alone
            ' gives Deceleration, and both give Constant Speed. For example, 32 shows Acceleration
            ' and 96 shows Constant Speed.
            Mask = MotorBit And MotorRegister
            MotorBit = 64
            result = MotorBit And MotorRegister

            If Mask = 0 And result = 0 Then
                MainForm.lblValue(5).Text = "Stopped"
                MainForm.lblValue(5).ForeColor = Color.DarkGreen
                MainForm.lblValue(5).BackColor = Color.LightYellow
            ElseIf Mask > 0 And result = 0 Then
                MainForm.lblValue(5).Text = "Acceleration"
                MainForm.lblValue(5).ForeColor = Color.Red
                MainForm.lblValue(5).BackColor = Color.Yellow
            ElseIf Mask = 0 And result > 0 Then
                MainForm.lblValue(5).Text = "Deceleration"
                MainForm.lblValue(5).ForeColor = Color.Red
                MainForm.lblValue(5).BackColor = Color.Yellow
            Else
                MainForm.lblValue(5).Text = "Constant Speed"
                MainForm.lblValue(5).ForeColor = Color.Red
                MainForm.lblValue(5).BackColor = Color.Yellow
            End If


            '*** Check Motor Register bit 7 and 8
            For Dec8 As Byte = 7 To 8
                ' 1 << 7 is 128 and 1 << 8 is 256. Dec8 - 1 puts bits 7 and 8 on labels 6 and 7,
                ' right after label 5.
                MotorBit = 1 << Dec8
                Mask = MotorBit And MotorRegister
                '*** Is the bit ON?
                If Mask > 0 Then
                    '*** The bit is ON
                    MainForm.lblValue(Dec8 - 1).Text = "Active"
                    MainForm.lblValue(Dec8 - 1).ForeColor = Color.Red
                    MainForm.lblValue(Dec8 - 1).BackColor = Color.Yellow
                Else
                    ' A clear bit 7 or 8 shows "Not Active" in green.
                    MainForm.lblValue(Dec8 - 1).Text = "Not Active"
                    MainForm.lblValue(Dec8 - 1).ForeColor = Color.DarkGreen
                    MainForm.lblValue(Dec8 - 1).BackColor = Color.LightYellow
                End If
            Next Dec8

            '*** Check Motor Register bit 9 to 12
            For Dec8 As Byte = 9 To 12
                ' Bits 9 to 12 (masks 512 to 4096) go to labels 8 to 11 and are inverted: a clear
                ' bit reads "Active". A register of 512 shows label 8 Not Active and labels 9 to
                ' 11 Active.
                MotorBit = 1 << Dec8
                Mask = MotorBit And MotorRegister
                If Mask = 0 Then
                    MainForm.lblValue(Dec8 - 1).Text = "Active"
                    MainForm.lblValue(Dec8 - 1).ForeColor = Color.Red
                    MainForm.lblValue(Dec8 - 1).BackColor = Color.Yellow
                Else
                    MainForm.lblValue(Dec8 - 1).Text = "Not Active"
                    MainForm.lblValue(Dec8 - 1).ForeColor = Color.DarkGreen
                    MainForm.lblValue(Dec8 - 1).BackColor = Color.LightYellow
                End If
            Next Dec8

            '*** Check Motor Register bit #15
            MotorBit = 32768
            ' 32768 is bit 15. Because bits 13 and 14 are skipped, label 12 comes straight after
            ' label 11.
            Mask = MotorBit And MotorRegister
            '*** Is the bit ON?
            If Mask > 0 Then
                '*** The bit is ON
                MainForm.lblValue(12).Text = "Active"
                MainForm.lblValue(12).ForeColor = Color.Red
                MainForm.lblValue(12).BackColor = Color.Yellow

            Else
                MainForm.lblValue(12).Text = "Not Active"
                MainForm.lblValue(12).ForeColor = Color.DarkGreen
                MainForm.lblValue(12).BackColor = Color.LightYellow

            End If

        End If
    End Sub

#End Region

End Class
