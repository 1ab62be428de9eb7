' Validates text replies to SL commands and copies their values into the SEL and SEM panels and
' into the event-log record array. Process_SL_Message picks a reply format from the first argument
' held in myCommandInfo and splits the reply on ':', ',' or spaces. It counts each field it
' accepts and returns True only when that count equals the count expected for the format. Panel
' controls are written only when the panel's instance exists, while record replies also go into
' EL_FromEE.allELRecords. myCommandInfo must describe the command this reply answers before the
' call, because both the format and the record index come from it.
Partial Public Class ComPorts

#Region " **************************   My Command Info Declarations       ************************** "

#End Region

    ''' <summary>
    ''' Returns False as soon as a required delimiter, prefix or field is missing, after writing a
    ''' reason to the console. Otherwise it returns whether the number of accepted fields equals the
    ''' number the chosen format expects.
    ''' </summary>
    Friend Function Process_SL_Message(ByVal Reply As String) As Boolean
        Dim expectedNumOfFields As Integer
        Dim receivedNumOfFields As Integer
        Dim delimeter As String
        Dim value As String
        Dim pos As Integer
        ' Stays False on every early exit, so each failure branch returns False just by assigning
        ' this variable.
        Dim validationResult As Boolean = False
        Dim bitToTest As Integer
        Dim result As Integer
        Dim intValue As Integer
        Dim i As Integer
        Dim Status_tmp As String
        Dim LoopMode As String
        Dim IndexOfRecord As Integer
        Dim isSELnotVisible As Boolean
        Dim isSEMnotVisible As Boolean

        delimeter = ":"
        isSELnotVisible = False
        isSEMnotVisible = False
        ' Each panel's presence is checked once, from its panelInstance. Every GetInstance call
        ' below is guarded by one of these flags, so a closed panel is never touched and parsing
        ' still goes on.
        isSELnotVisible = (SEL_Panel.panelInstance Is Nothing)
        isSEMnotVisible = (SEM_Panel.panelInstance Is Nothing)
        ' The subcommand letter of the request, not the reply text, decides how the reply is
        ' parsed. A letter not listed here leaves both field counts at zero.
        Select Case myCommandInfo.Arguments(0)
            Case "s"
                expectedNumOfFields = 2
                ' InStr is 1-based and returns 0 when the text is not found, so Left(Reply, pos -
                ' 1) is the prefix before the colon and Mid(Reply, pos + 1) is everything after
                ' it.
                pos = InStr(Reply, delimeter)
                If pos > 0 Then
                    value = Left(Reply, pos - 1)
                    If value = "SLS" Then
                        Status_tmp = Mid(Reply, pos + 1)
                        delimeter = ","
                        pos = InStr(Status_tmp, delimeter)
                        If pos > 0 Then
                            value = Left(Status_tmp, pos - 1)
                            If Not isSELnotVisible Then
                                SEL_Panel.GetInstance().lblSEL_CI.Text = value
                                ' Val turns non-numeric or empty text into 0. For "SLS:5,3" the
                                ' label shows "5" and the spinner gets 4, while a first field of 0
                                ' or text puts 0 in the spinner rather than -1.
                                intValue = CInt(Val(value))
                                If intValue > 0 Then
                                    SEL_Panel.GetInstance().NumericUpDown1.Value = CInt(Val(value)) - 1
                                Else
                                    SEL_Panel.GetInstance().NumericUpDown1.Value = CInt(Val(value))
                                End If
                            End If
                            ' The first field is counted even when it is empty, as long as the
                            ' comma is present. Only the second field is checked for length.
                            receivedNumOfFields = receivedNumOfFields + 1
                            value = Mid(Status_tmp, pos + 1)
                            If Len(value) > 0 Then
                                If Not isSELnotVisible Then
                                    SEL_Panel.GetInstance().lblSEL_RC.Text = value
                                End If
                                ' With both fields counted, "SLS:5,3" reaches 2 and matches the
                                ' expected count of 2.
                                receivedNumOfFields = receivedNumOfFields + 1
                            Else
                                System.Console.WriteLine("Data Field #2 is missing")
                                Process_SL_Message = validationResult
                                Exit Function
                            End If
                        Else
                            System.Console.WriteLine("Data Field #1 is missing")
                            Process_SL_Message = validationResult
                            Exit Function
                        End If
                    Else
                        System.Console.WriteLine("Command is not: SL,S")
                        Process_SL_Message = validationResult
                        Exit Function
                    End If
                Else
                    System.Console.WriteLine("Delimiter ':' is missing")
                    Process_SL_Message = validationResult
                    Exit Function
                End If

            Case "m"
                expectedNumOfFields = 1
                ' With exactly one argument the reply is a read of the mask and drives the 16
                ' checkboxes. With more arguments the reply is only checked for format and
                ' counted.
                If myCommandInfo.NumOfArg = 1 Then
                    pos = InStr(Reply, delimeter)
                    If pos > 0 Then
                        value = Left(Reply, pos - 1)
                        If value = "SLM" Then
                            Status_tmp = Mid(Reply, pos + 1)
                            If Len(Status_tmp) > 0 Then
                                ' The payload is read as hexadecimal through the "&H" prefix.
                                ' "SLM:0005" gives 5, and text that is not valid hex makes CInt
                                ' throw out of this function, since nothing here catches it.
                                value = "&H" & Status_tmp
                                intValue = CInt(value)
                                If Not isSEMnotVisible Then
                                    ' Only bits 0 to 15 are mapped, bit i to chkMask(i). For 5,
                                    ' bits 0 and 2 are set, so boxes 0 and 2 are checked and the
                                    ' other 14 are cleared. Bits above 15 are ignored.
                                    For i = 0 To 15
                                        bitToTest = (1 << i)
                                        result = bitToTest And intValue
                                        If result > 0 Then
                                            SEM_Panel.GetInstance().chkMask(i).Checked = True
                                        Else
                                            SEM_Panel.GetInstance().chkMask(i).Checked = False
                                        End If
                                    Next
                                End If
                                receivedNumOfFields = receivedNumOfFields + 1
                            Else
                                System.Console.WriteLine("Data Field #1 is missing")
                                Process_SL_Message = validationResult
                                Exit Function
                            End If
                        Else
                            System.Console.WriteLine("Command is not: SL,M")
                            Process_SL_Message = validationResult
                            Exit Function
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ':' is missing")
                        Process_SL_Message = validationResult
                        Exit Function
                    End If
                Else
                    ' The same prefix, payload and hex checks as the one-argument branch apply
                    ' here, so a malformed reply still returns False.
                    pos = InStr(Reply, delimeter)
                    If pos > 0 Then
                        value = Left(Reply, pos - 1)
                        If value = "SLM" Then
                            Status_tmp = Mid(Reply, pos + 1)
                            If Len(Status_tmp) > 0 Then
                                value = "&H" & Status_tmp
                                intValue = CInt(value)
                                If Not isSELnotVisible Then
                                    For i = 0 To 15
                                        bitToTest = (1 << i)
                                        result = bitToTest And intValue
                                    Next
                                End If
                                receivedNumOfFields = receivedNumOfFields + 1
                            Else
                                System.Console.WriteLine("Data Field #1 is missing")
                                Process_SL_Message = validationResult
                                Exit Function
                            End If
                        Else
                            System.Console.WriteLine("Command is not: SL,M")
                            Process_SL_Message = validationResult
                            Exit Function
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ':' is missing")
                        Process_SL_Message = validationResult
                        Exit Function
                    End If
                End If


            Case "r"
                ' Record replies are parsed only when the request carried a record index. With any
                ' other argument count nothing is parsed, both counts stay at zero, and the
                ' function returns True.
                If myCommandInfo.NumOfArg = 2 Then
                    expectedNumOfFields = 3
                    ' The index selects the slot in allELRecords and must be within that array's
                    ' bounds, or the assignments below throw.
                    IndexOfRecord = CInt(Val(myCommandInfo.Arguments(1)))
                    delimeter = "EMPTY"
                    pos = InStr(Reply, delimeter)
                    ' A reply containing "EMPTY" anywhere clears the date, time and code labels
                    ' and shows "EMPTY". No field is counted, so the function returns False for an
                    ' empty record.
                    If pos > 0 Then
                        If Not isSELnotVisible Then
                            SEL_Panel.GetInstance().lblDate.Text = ""
                            SEL_Panel.GetInstance().lblTime.Text = ""
                            SEL_Panel.GetInstance().lblEventCode.Text = ""
                            SEL_Panel.GetInstance().lblEventDesc.Text = "EMPTY"
                        End If
                        If EL_FromEE.EL_Active Then
                        End If
                    Else
                        ' The record slot is written before any field is checked. A reply that
                        ' fails partway can leave that slot with only some fields updated.
                        EL_FromEE.allELRecords(IndexOfRecord).EventIndex = IndexOfRecord.ToString
                        ' The expected layout is date, space, time, space, then a colon-separated
                        ' tail. For "d t a:b:7" the date is "d", the time is "t" and the event
                        ' code is "7".
                        delimeter = " "
                        pos = InStr(Reply, delimeter)
                        If pos > 0 Then
                            value = Left(Reply, pos - 1)
                            EL_FromEE.allELRecords(IndexOfRecord).EL_Date = value
                            If Not isSELnotVisible Then
                                SEL_Panel.GetInstance().lblDate.Text = value
                            End If
                            receivedNumOfFields = receivedNumOfFields + 1
                            ' Status_tmp now holds the text after the date. The second space
                            ' search runs on it, so the time is the token between the first and
                            ' second spaces.
                            Status_tmp = Mid(Reply, pos + 1)
                            pos = InStr(Status_tmp, delimeter)
                            If pos > 0 Then
                                value = Left(Status_tmp, pos - 1)
                                EL_FromEE.allELRecords(IndexOfRecord).EL_Time = value
                                If Not isSELnotVisible Then
                                    SEL_Panel.GetInstance().lblTime.Text = value
                                End If
                                receivedNumOfFields = receivedNumOfFields + 1
                                value = Mid(Status_tmp, pos + 1)
                                If Len(value) > 0 Then
                                    delimeter = ":"
                                    ' The event code is whatever follows the second colon of the
                                    ' tail. If the tail has no colon at all, no message is printed
                                    ' and the function ends with 2 of 3 fields counted, returning
                                    ' False.
                                    pos = InStr(value, delimeter)
                                    If pos > 0 Then
                                        Status_tmp = Mid(value, pos + 1)
                                        pos = InStr(Status_tmp, delimeter)
                                        If pos > 0 Then
                                            value = Mid(Status_tmp, pos + 1)
                                            If Len(value) > 0 Then
                                                EL_FromEE.allELRecords(IndexOfRecord).EventCode = value
                                                ' The code is converted with Val before indexing
                                                ' EventCodeDesc, so a non-numeric code looks up
                                                ' entry 0. A code outside EventCodeDesc's bounds
                                                ' throws.
                                                EL_FromEE.allELRecords(IndexOfRecord).EventDescription = EventCodeDesc(CInt(Val(value)))
                                                If Not isSELnotVisible Then
                                                    SEL_Panel.GetInstance().lblEventCode.Text = value
                                                    SEL_Panel.GetInstance().lblEventDesc.Text = EventCodeDesc(CInt(Val(value)))
                                                End If
                                                If EL_FromEE.EL_Active Then
                                                    Status_tmp = EL_FromEE.allELRecords(IndexOfRecord).EventIndex & vbTab & EL_FromEE.allELRecords(IndexOfRecord).EL_Date & vbTab & EL_FromEE.allELRecords(IndexOfRecord).EL_Time & vbTab & EL_FromEE.allELRecords(IndexOfRecord).EventCode & vbTab & EL_FromEE.allELRecords(IndexOfRecord).EventDescription & vbCrLf
                                                End If
                                                ' An empty code after the second colon is not
                                                ' counted and prints nothing, which also leaves the
                                                ' result False.
                                                receivedNumOfFields = receivedNumOfFields + 1
                                            End If
                                        Else
                                            System.Console.WriteLine("Data Field #3 is missing")
                                            Process_SL_Message = validationResult
                                            Exit Function
                                        End If
                                    End If
                                Else
                                    System.Console.WriteLine("Data Field #2 is missing")
                                    Process_SL_Message = validationResult
                                    Exit Function
                                End If
                            Else
                                System.Console.WriteLine("Data Field #1 is missing")
                                Process_SL_Message = validationResult
                                Exit Function
                            End If
                        Else
                            ' This branch is reached when the reply has no space after the date,
                            ' even though the message names the colon.
                            System.Console.WriteLine("Delimiter ':' is missing")
                            Process_SL_Message = validationResult
                            Exit Function
                        End If
                    End If
                End If

            Case "l"
                expectedNumOfFields = 1
                pos = InStr(Reply, delimeter)
                If pos > 0 Then
                    value = Left(Reply, pos - 1)
                    If value = "SLL" Then
                        ' The loop-mode value must be exactly "E" or "D". Anything else, including
                        ' lowercase or trailing text, is rejected as out of range.
                        LoopMode = Mid(Reply, pos + 1)
                        If Len(LoopMode) > 0 Then
                            If LoopMode = "E" Or LoopMode = "D" Then
                                ' The radio buttons are updated only when the request had one
                                ' argument. With more arguments the reply is only validated and
                                ' counted.
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not isSELnotVisible Then
                                        ' "E" selects RadioButton1 and "D" selects RadioButton2.
                                        ' Both buttons are set explicitly so exactly one of them
                                        ' ends up checked.
                                        If LoopMode = "E" Then
                                            SEL_Panel.GetInstance().RadioButton1.Checked = True
                                            SEL_Panel.GetInstance().RadioButton2.Checked = False
                                        Else
                                            SEL_Panel.GetInstance().RadioButton1.Checked = False
                                            SEL_Panel.GetInstance().RadioButton2.Checked = True
                                        End If
                                    End If
                                End If
                                receivedNumOfFields = receivedNumOfFields + 1
                            Else
                                System.Console.WriteLine("Value of Loop Mode is out of range.")
                                Process_SL_Message = validationResult
                                Exit Function
                            End If
                        Else
                            System.Console.WriteLine("Argument#1 is missing")
                            Process_SL_Message = validationResult
                            Exit Function
                        End If
                    Else
                        System.Console.WriteLine("Command is not: SL,L")
                        Process_SL_Message = validationResult
                        Exit Function
                    End If
                Else
                    System.Console.WriteLine("Delimiter ':' is missing")
                    Process_SL_Message = validationResult
                    Exit Function
                End If

        End Select

        ' Each format counts up to its expected total only when every field is present: s needs 2,
        ' r needs 3, and m and l need 1. An unrecognised subcommand leaves both counts at 0, so it
        ' also yields True.
        If receivedNumOfFields = expectedNumOfFields Then
            validationResult = True
        End If

        Process_SL_Message = validationResult
    End Function


End Class
