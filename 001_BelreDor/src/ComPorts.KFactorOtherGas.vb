' Parses serial replies to K-factor and other-gas commands, checking each reply's header and
' comma-separated fields against the command held in myCommandInfo, and returns True when the
' number of fields parsed equals the count expected for that command. K-factor replies update the
' record of the currently selected device in allGiDevices and the K-factor status label on
' MainForm. Other-gas replies are only shown in OtherGasPanel. Address replies drive flags and
' labels on HW_RS485Find. Both parsers take the text before ':' as the header, then peel fields
' off the rest at each ',' with InStr, Left and Mid, logging and returning False at the first
' missing piece.
Imports System.IO.Ports
Imports System.Timers

Partial Public Class ComPorts

    ''' <summary>
    ''' Parses a reply to a K command. The branch is chosen by the first argument of the command
    ''' that was sent, not by the reply, so myCommandInfo must still describe the command this reply
    ''' answers. Each branch sets ExpectedFields and counts accepted fields in FieldCount. Any
    ''' structural problem logs to the console and returns False at once, leaving whatever was
    ''' already written to the device record in place.
    ''' </summary>
    Friend Function Process_K_Message(ByVal Reply As String) As Boolean
        Dim FieldCount As Integer
        Dim ExpectedFields As Integer
        Dim DataStr As String
        Dim DelimPos As Integer
        Dim PanelClosed As Boolean
        Dim Delimiter As String
        Dim Success As Boolean = False
        Dim RemainStr As String
        Dim TempStr As String
        Dim StatusText As String

        Delimiter = ":"
        PanelClosed = False
        PanelClosed = FindDirectoriesPanel.panelInstance Is Nothing

        ' An argument with no case below leaves FieldCount and ExpectedFields both 0, so the final
        ' check returns True without reading Reply.
        Select Case myCommandInfo.Arguments(0)
            ' Full status reply 'KS:mode,index,userValue,density'. Example 'KS:U,5,1.25,0.8': mode
            ' 'U' and index 5 are stored, the user value 1.25 is stored and the label set to
            ' 'KF:U,1.25', and density 0.8 is stored. Three fields are counted, so the result is
            ' True; the density is required but not counted.
            Case "s"
                ExpectedFields = 3
                ' InStr is 1-based and finds the first ':', so Left takes the header before it and
                ' Mid(..., DelimPos + 1) takes the rest; Mid past the end yields an empty string.
                DelimPos = InStr(Reply, Delimiter)
                If DelimPos > 0 Then
                    DataStr = Left(Reply, DelimPos - 1)
                    If DataStr = "KS" Then
                        RemainStr = Mid(Reply, DelimPos + 1)
                        ' From here fields are comma separated; each step takes the text before
                        ' the next comma and continues with what follows it.
                        Delimiter = ","
                        DelimPos = InStr(RemainStr, Delimiter)
                        If DelimPos > 0 Then
                            DataStr = Left(RemainStr, DelimPos - 1)
                            allGiDevices(My.Forms.MainForm.CurDevInd).KfactorMode = DataStr
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not PanelClosed Then
                                    TempStr = "Disabled"
                                    Select Case DataStr
                                        Case "D"
                                            TempStr = "Disabled"
                                        Case "I"
                                            TempStr = "Internal"
                                        Case "U"
                                            TempStr = "User Defined"
                                    End Select
                                End If
                            End If
                            FieldCount += 1

                            RemainStr = Mid(RemainStr, DelimPos + 1)
                            DelimPos = InStr(RemainStr, Delimiter)
                            If DelimPos > 0 Then
                                DataStr = Left(RemainStr, DelimPos - 1)
                                ' The internal index is stored only when it lies from 1 to 26; an
                                ' out-of-range value is skipped but still counted as a field.
                                If CInt(DataStr) > 0 And CInt(DataStr) < 27 Then allGiDevices(My.Forms.MainForm.CurDevInd).KFInternalIndex = DataStr
                                FieldCount += 1

                                RemainStr = Mid(RemainStr, DelimPos + 1)
                                DelimPos = InStr(RemainStr, Delimiter)
                                If DelimPos > 0 Then
                                    TempStr = Left(RemainStr, DelimPos - 1)
                                    If Len(TempStr) > 0 Then
                                        ' A user value that is not positive is neither stored nor
                                        ' shown; Val gives 0 for non-numeric text. Such a value is
                                        ' still counted below as long as it is non-empty.
                                        If Val(TempStr) > 0 Then
                                            allGiDevices(My.Forms.MainForm.CurDevInd).KFUserDefindVal = TempStr
                                            If allGiDevices(My.Forms.MainForm.CurDevInd).KfactorMode = "I" Then
                                                StatusText = "KF:I," & allGiDevices(My.Forms.MainForm.CurDevInd).KFInternalIndex
                                            ElseIf allGiDevices(My.Forms.MainForm.CurDevInd).KfactorMode = "U" Then
                                                ' '#0.0###' keeps at least one and at most four
                                                ' decimals: 2 shows as '2.0' and 1.23456 as
                                                ' '1.2346'.
                                                StatusText = "KF:U," & Format(Val(allGiDevices(My.Forms.MainForm.CurDevInd).KFUserDefindVal), "#0.0###")
                                            Else
                                                StatusText = "KF:D,1.000"
                                            End If
                                            My.Forms.MainForm.ToolStripStatusLabel14.Text = StatusText
                                        End If
                                        FieldCount += 1

                                        ' The density is everything after the third comma; it must
                                        ' be non-empty and is stored only when positive.
                                        DataStr = Mid(RemainStr, DelimPos + 1)
                                        If Len(DataStr) > 0 Then
                                            If Val(DataStr) > 0 Then
                                                allGiDevices(My.Forms.MainForm.CurDevInd).UserDefindKFdensityVal = DataStr
                                            End If
                                        Else
                                            Console.WriteLine("Data Field #4 is missing")
                                            Return Success
                                        End If
                                    Else
                                        Console.WriteLine("Data Field #3 is missing")
                                        Return Success
                                    End If
                                Else
                                    Console.WriteLine("Third coma delimiter is missing")
                                    Return Success
                                End If
                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return Success
                            End If
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Success
                        End If
                    Else
                        Console.WriteLine("Command is not: AP")
                        Return Success
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Success
                End If

            ' Set-default reply, which must be exactly 'KD'. Only a one-argument command is
            ' checked. With any other argument count nothing is parsed, both counters stay 0 and
            ' the result is True.
            Case "D"
                If myCommandInfo.NumOfArg = 1 Then
                    ExpectedFields = 1
                    If Reply = "KD" Then
                        allGiDevices(My.Forms.MainForm.CurDevInd).KfactorMode = "D"
                        If Not My.Forms.MainForm.RunAllPIupdateActive And Not My.Forms.MainForm.SyncAllActive Then My.Forms.MainForm.ToolStripStatusLabel14.Text = "KF:D,1.000"
                        FieldCount += 1
                    Else
                        Console.WriteLine("Command is not: K,D")
                        Return Success
                    End If
                End If

            ' Internal-table reply 'KI:index,name'. Example 'KI:3,Methane' stores mode 'I', index
            ' '3' and name 'Methane', shows 'KF:I,3' and counts 2 fields. Argument counts other
            ' than 1 or 2 skip parsing and return True.
            Case "I"
                If myCommandInfo.NumOfArg = 1 Or myCommandInfo.NumOfArg = 2 Then
                    ExpectedFields = 2
                    DelimPos = InStr(Reply, Delimiter)
                    If DelimPos > 0 Then
                        DataStr = Left(Reply, DelimPos - 1)
                        If DataStr = "KI" Then
                            RemainStr = Mid(Reply, DelimPos + 1)
                            Delimiter = ","
                            DelimPos = InStr(RemainStr, Delimiter)
                            If DelimPos > 0 Then
                                DataStr = Left(RemainStr, DelimPos - 1)
                                allGiDevices(My.Forms.MainForm.CurDevInd).KfactorMode = "I"
                                ' The index is stored as received, with no 1 to 26 range check as
                                ' in the status reply.
                                allGiDevices(My.Forms.MainForm.CurDevInd).KFInternalIndex = DataStr
                                FieldCount += 1

                                RemainStr = Mid(RemainStr, DelimPos + 1)
                                If Len(RemainStr) > 0 Then
                                    ' The name is everything after the first comma, so it may
                                    ' itself contain commas.
                                    allGiDevices(My.Forms.MainForm.CurDevInd).KFInternalIndexName = RemainStr
                                    If Not My.Forms.MainForm.RunAllPIupdateActive And Not My.Forms.MainForm.SyncAllActive Then My.Forms.MainForm.ToolStripStatusLabel14.Text = "KF:I," & allGiDevices(My.Forms.MainForm.CurDevInd).KFInternalIndex
                                    FieldCount += 1
                                Else
                                    Console.WriteLine("Data Field #2 is missing")
                                    Return Success
                                End If
                            Else
                                Console.WriteLine("Data Field #1 is missing")
                                Return Success
                            End If
                        Else
                            Console.WriteLine("Command is not: K,I")
                            Return Success
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return Success
                    End If
                End If

            Case "U"
                ' User-defined reply 'KU:value,density'. Example 'KU:1.5,0.9' stores mode 'U' and
                ' value '1.5', shows 'KF:U,1.5' and stores density '0.9'. Only the density counts
                ' toward the single expected field.
                If myCommandInfo.NumOfArg = 1 Or myCommandInfo.NumOfArg = 3 Then
                    ExpectedFields = 1
                    DelimPos = InStr(Reply, Delimiter)
                    If DelimPos > 0 Then
                        DataStr = Left(Reply, DelimPos - 1)
                        If DataStr = "KU" Then
                            RemainStr = Mid(Reply, DelimPos + 1)
                            If Len(RemainStr) > 0 Then
                                Delimiter = ","
                                DelimPos = InStr(RemainStr, Delimiter)
                                If DelimPos > 0 Then
                                    DataStr = Left(RemainStr, DelimPos - 1)
                                    ' Mode, value and label are written before the density is
                                    ' checked, so a reply missing the density returns False with
                                    ' these already changed.
                                    allGiDevices(My.Forms.MainForm.CurDevInd).KfactorMode = "U"
                                    allGiDevices(My.Forms.MainForm.CurDevInd).KFUserDefindVal = DataStr
                                    If Not My.Forms.MainForm.RunAllPIupdateActive And Not My.Forms.MainForm.SyncAllActive Then My.Forms.MainForm.ToolStripStatusLabel14.Text = "KF:U," & Format(Val(allGiDevices(My.Forms.MainForm.CurDevInd).KFUserDefindVal), "#0.0###")

                                    RemainStr = Mid(RemainStr, DelimPos + 1)
                                    If Len(RemainStr) > 0 Then
                                        allGiDevices(My.Forms.MainForm.CurDevInd).UserDefindKFdensityVal = RemainStr
                                        FieldCount += 1
                                    Else
                                        Console.WriteLine("Argument#2 is missing")
                                        Return Success
                                    End If
                                Else
                                    Console.WriteLine("Coma delimiter is missing")
                                    Return Success
                                End If
                            Else
                                Console.WriteLine("Argument#1 is missing")
                                Return Success
                            End If
                        Else
                            Console.WriteLine("Command is not: K,U")
                            Return Success
                        End If
                    Else
                        Console.WriteLine("Delimiter ':' is missing")
                        Return Success
                    End If
                End If

            ' Address reply 'KN:x'. This branch never sets ExpectedFields or counts fields, so any
            ' reply that passes the header and non-empty checks returns True; its only effect is
            ' on HW_RS485Find.
            Case "n", "N"
                DelimPos = InStr(Reply, Delimiter)
                If DelimPos > 0 Then
                    DataStr = Left(Reply, DelimPos - 1)
                    If DataStr = "KN" Then
                        RemainStr = Mid(Reply, DelimPos + 1)
                        If Len(RemainStr) > 0 Then
                            ' While an address search runs, only 'D' or 'E' after the colon, as in
                            ' 'KN:E', marks the address found and shows the raw reply. Other
                            ' values pass without effect.
                            If My.Forms.HW_RS485Find.SearchAddress_Active Then
                                If RemainStr = "D" Or RemainStr = "E" Then
                                    My.Forms.HW_RS485Find.AddressFound = True
                                    My.Forms.HW_RS485Find.lblReply.Text = Reply
                                End If
                            Else
                                ' Outside a search, any non-empty reply confirms a pending
                                ' new-address check. The request flag is cleared so that a later
                                ' KN reply does not report success again.
                                If My.Forms.HW_RS485Find.NewAddressCheck_Request Then
                                    My.Forms.HW_RS485Find.AddressChanged_Success = True
                                    My.Forms.HW_RS485Find.lblNotify1.ForeColor = Color.Green
                                    My.Forms.HW_RS485Find.lblNotify1.Text = "Success: new address is " & My.Forms.HW_RS485Find.txtNewAddress.Text
                                    My.Forms.HW_RS485Find.lblNotify1.Visible = True
                                    My.Forms.HW_RS485Find.NewAddressCheck_Request = False
                                End If
                            End If
                        Else
                            Console.WriteLine("Argument#1 is missing for 'K,N' command")
                            Return Success
                        End If
                    Else
                        Console.WriteLine("Command is not: K,N")
                        Return Success
                    End If
                Else
                    Console.WriteLine("Delimiter for 'K,N' command ':' is missing")
                    Return Success
                End If
        End Select

        ' Branches that returned early never reach this point.
        If FieldCount = ExpectedFields Then Success = True
        Return Success
    End Function

    ''' <summary>
    ''' Parses a reply to an OG command. Each branch expects 'OG' plus the upper-case form of the
    ''' command's first argument as the header; for example, argument 'g' expects 'OGG:...'. Values
    ''' are written only into OtherGasPanel, and only for a one-argument command while the panel is
    ''' open. With the panel closed, the reply is validated and counted, then its values are
    ''' discarded.
    ''' </summary>
    Friend Function Process_OG_Message(ByVal Reply As String) As Boolean
        Dim FieldCount As Integer
        Dim ExpectedFields As Integer
        Dim DataStr As String
        Dim DelimPos As Integer
        Dim PanelClosed As Boolean
        Dim Delimiter As String
        Dim Success As Boolean = False
        Dim RemainStr As String

        Delimiter = ":"
        PanelClosed = False
        ' GetInstance is called below only when this shows that an instance already exists.
        PanelClosed = OtherGasPanel.panelInstance Is Nothing

        Select Case myCommandInfo.Arguments(0)
            ' Mode reply 'OGM:n': 0 selects RadioButton1 and any other value selects RadioButton2.
            ' Because Val returns 0 for non-numeric text, 'OGM:x' also selects RadioButton1.
            Case "m"
                ExpectedFields = 1
                DelimPos = InStr(Reply, Delimiter)
                If DelimPos > 0 Then
                    DataStr = Left(Reply, DelimPos - 1)
                    If DataStr = "OGM" Then
                        DataStr = Mid(Reply, DelimPos + 1)
                        If Len(DataStr) > 0 Then
                            ' Only a one-argument command, a query, updates the panel; a reply to
                            ' a command that carried a value is only validated and counted.
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not PanelClosed Then
                                    If Val(DataStr) = 0 Then
                                        OtherGasPanel.GetInstance().RadioButton1.Checked = True
                                    Else
                                        OtherGasPanel.GetInstance().RadioButton2.Checked = True
                                    End If
                                End If
                            End If
                            FieldCount += 1
                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return Success
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,M")
                        Return Success
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Success
                End If

            ' The g, r, z and w replies share one pattern: the header 'OG' plus the letter, then a
            ' non-empty value copied verbatim into TextBox1, TextBox2, TextBox5 or TextBox6
            ' respectively.
            Case "g"
                ExpectedFields = 1
                DelimPos = InStr(Reply, Delimiter)
                If DelimPos > 0 Then
                    DataStr = Left(Reply, DelimPos - 1)
                    If DataStr = "OGG" Then
                        DataStr = Mid(Reply, DelimPos + 1)
                        If Len(DataStr) > 0 Then
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not PanelClosed Then OtherGasPanel.GetInstance().TextBox1.Text = DataStr
                            End If
                            FieldCount += 1
                        Else
                            Console.WriteLine("Data Field #1is missing")
                            Return Success
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,G")
                        Return Success
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Success
                End If

            Case "r"
                ExpectedFields = 1
                DelimPos = InStr(Reply, Delimiter)
                If DelimPos > 0 Then
                    DataStr = Left(Reply, DelimPos - 1)
                    If DataStr = "OGR" Then
                        DataStr = Mid(Reply, DelimPos + 1)
                        If Len(DataStr) > 0 Then
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not PanelClosed Then OtherGasPanel.GetInstance().TextBox2.Text = DataStr
                            End If
                            FieldCount += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Success
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,R")
                        Return Success
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Success
                End If

            ' Two-value reply 'OGC:a,b'. Example 'OGC:12.5,3' puts '12.5' in TextBox3 and '3' in
            ' TextBox4 and counts 2 fields. The first value may be empty, so 'OGC:,3' still counts
            ' it, but the text after the comma must not be.
            Case "c"
                ExpectedFields = 2
                DelimPos = InStr(Reply, Delimiter)
                If DelimPos > 0 Then
                    DataStr = Left(Reply, DelimPos - 1)
                    If DataStr = "OGC" Then
                        RemainStr = Mid(Reply, DelimPos + 1)
                        Delimiter = ","
                        DelimPos = InStr(RemainStr, Delimiter)
                        If DelimPos > 0 Then
                            DataStr = Left(RemainStr, DelimPos - 1)
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not PanelClosed Then OtherGasPanel.GetInstance().TextBox3.Text = DataStr
                            End If
                            FieldCount += 1

                            ' The second value is everything after the first comma, so any further
                            ' commas stay inside it.
                            DataStr = Mid(RemainStr, DelimPos + 1)
                            If Len(DataStr) > 0 Then
                                If myCommandInfo.NumOfArg = 1 Then
                                    If Not PanelClosed Then OtherGasPanel.GetInstance().TextBox4.Text = DataStr
                                End If
                                FieldCount += 1
                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return Success
                            End If
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Success
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,C")
                        Return Success
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Success
                End If

            Case "z"
                ExpectedFields = 1
                DelimPos = InStr(Reply, Delimiter)
                If DelimPos > 0 Then
                    DataStr = Left(Reply, DelimPos - 1)
                    If DataStr = "OGZ" Then
                        DataStr = Mid(Reply, DelimPos + 1)
                        If Len(DataStr) > 0 Then
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not PanelClosed Then OtherGasPanel.GetInstance().TextBox5.Text = DataStr
                            End If
                            FieldCount += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Success
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,Z")
                        Return Success
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Success
                End If

            Case "w"
                ExpectedFields = 1
                DelimPos = InStr(Reply, Delimiter)
                If DelimPos > 0 Then
                    DataStr = Left(Reply, DelimPos - 1)
                    If DataStr = "OGW" Then
                        DataStr = Mid(Reply, DelimPos + 1)
                        If Len(DataStr) > 0 Then
                            If myCommandInfo.NumOfArg = 1 Then
                                If Not PanelClosed Then OtherGasPanel.GetInstance().TextBox6.Text = DataStr
                            End If
                            FieldCount += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Success
                        End If
                    Else
                        Console.WriteLine("Command is not: OG,W")
                        Return Success
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Success
                End If
        End Select

        ' An argument with no case above leaves both counts at 0 and so returns True.
        If FieldCount = ExpectedFields Then Success = True
        Return Success
    End Function

End Class
