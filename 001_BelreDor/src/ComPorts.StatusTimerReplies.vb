' Parses status replies from the serial device link and pushes their values into the shared device
' records and into the main form's status bar or open panels. Each handler takes one reply of the
' form "<command>:<data>" and checks the prefix before the first colon. It splits the data at
' commas and converts hex fields by prefixing "&H". It returns True only when the whole reply was
' accepted; each rejection writes a line to the console and returns False. The C, DM and DL
' handlers read myCommandInfo, so that info must describe the command this reply answers. All
' writes go to allGiDevices or allPiDevices at MainForm.CurDevInd, so that index must point at the
' device that sent the reply.
Imports System.IO.Ports
Imports System.Windows.Forms
Imports System.Windows.Forms.VisualStyles


Partial Public Class ComPorts

#Region "Primary Message Processing Functions"

#Region "Status Update Commands"

    ''' <summary>
    ''' Handles the "S:&lt;motor hex&gt;,&lt;valve hex&gt;" status reply. The motor field becomes
    ''' MotorStatusReading and the valve field becomes RelayStatusReading. Valve bits pick the text
    ''' and colours of two status labels. The MainForm sync and PI update flags then decide whether
    ''' the registers are stored and the labels written. Returns True only if parsing reaches the
    ''' end.
    ''' </summary>
    Friend Function Process_S_Message(ByVal Reply As String) As Boolean
        Dim Length As Integer
        Dim DivName As String
        Dim ReplyName As String
        Dim LeftString As String
        Dim RightString As String
        Dim HexValue As String
        Dim MotorNumReading As Integer
        Dim MotorStatusReading As Integer
        Dim MyPattern As String
        Dim myRawData As String
        Dim MostRecentErr As String
        Dim MR_Motor_Flag As Integer
        Dim MR_Motor_String As String
        Dim MR_Valve_String As String

        ' Stays False on every early return, so any rejected reply reports failure.
        Dim CheckSum As Boolean = False
        Dim cnt As Integer
        Dim pos1 As Integer
        Dim RelayStatusReading As Integer
        Dim SavedRegister As Integer

        Dim PanelIsActive As Boolean

        Dim TmpMotorString As String
        Dim TmpValveString As String

        ' Both readings start at 0, so a field that fails hex conversion counts as all bits clear.
        ' For example, an unreadable valve field yields "V:INTERMEDIATE" and "VO:Not Active".
        RelayStatusReading = 0
        MotorStatusReading = 0

        PanelIsActive = False
        PanelIsActive = (FUC_Panel.panelInstance Is Nothing)

        DivName = ":"
        ReplyName = "S"
        Length = 2
        ' InStr is 1-based and returns 0 when the text is absent, so pos1 - 1 is the length before
        ' the colon. For "S:1A,40", pos1 = 2, LeftString = "S" and RightString = "1A,40".
        pos1 = InStr(Reply, DivName)
        If (pos1 > 0) Then
            LeftString = Left(Reply, pos1 - 1)
            If (LeftString = ReplyName) Then
                RightString = Mid(Reply, pos1 + 1)
                If Len(RightString) > 0 Then
                    DivName = ","
                    ' Only the first comma splits the data; everything after it, including any
                    ' further commas, is taken as the valve field.
                    pos1 = InStr(RightString, DivName)

                    If (pos1 > 0) Then
                        LeftString = Left(RightString, pos1 - 1)
                        ' Prefixing "&H" lets IsNumeric and CInt read the field as hex, so "1A"
                        ' becomes 26. A non-hex motor field leaves MotorStatusReading at 0 without
                        ' rejecting the reply.
                        HexValue = "&H" & LeftString
                        If IsNumeric(HexValue) Then
                            MotorStatusReading = CInt(HexValue)
                        End If
                        ' An empty motor field, as in "S:,40", is the case that rejects the reply
                        ' here.
                        If Len(LeftString) > 0 Then
                            TmpValveString = Mid(RightString, pos1 + 1)
                            HexValue = "&H" & TmpValveString
                            If IsNumeric(HexValue) Then
                                RelayStatusReading = CInt(HexValue)
                            Else
                                ' Fallback for a valve field written with an "x" marker: the
                                ' digits after the first "x" are read as hex, so "0x40" gives 64.
                                ' If that also fails, the reading stays 0.
                                DivName = "x"
                                pos1 = InStr(TmpValveString, DivName)
                                If pos1 > 0 Then
                                    HexValue = "&H" + Mid(TmpValveString, pos1 + 1)
                                    If IsNumeric(HexValue) Then
                                        RelayStatusReading = CInt(HexValue)
                                    End If
                                End If

                            End If

                            ' Polling is restarted as soon as a well-formed reply arrives, before
                            ' any label is touched.
                            If (MainForm.RunPIupdateActive = True) Then
                                MainForm.tmrPIRead.Start()
                            End If

                            ' Length is reused as a bit mask from here on. The MaxSteps bits are
                            ' tested first, so the valve shows closed whenever they are set, even
                            ' if bit 32 is also set. Only when they are clear does bit 32 mean
                            ' open, and neither gives the intermediate state. The colours change
                            ' at once, but the text is written only further down, under the sync
                            ' conditions.
                            Length = MaxSteps
                            cnt = Length And RelayStatusReading
                            If cnt > 0 Then
                                MyPattern = "V:CLOSED"
                                MainForm.ToolStripStatusLabel18.ForeColor = Color.DarkGreen
                                MainForm.ToolStripStatusLabel18.BackColor = Color.LightYellow
                            Else
                                Length = 32
                                cnt = Length And RelayStatusReading
                                If cnt > 0 Then
                                    MyPattern = "V: OPEN"
                                    MainForm.ToolStripStatusLabel18.ForeColor = Color.Red
                                    MainForm.ToolStripStatusLabel18.BackColor = Color.Yellow

                                Else
                                    MyPattern = "V:INTERMEDIATE"
                                    MainForm.ToolStripStatusLabel18.ForeColor = Color.Black
                                    MainForm.ToolStripStatusLabel18.BackColor = Color.White
                                End If
                            End If
                            ' The second valve uses bit 64 for closed and bit 128 for open,
                            ' checked in that order. 0xC0 (192) shows "VO:CLOSE", 0x80 (128) shows
                            ' "VO:OPEN" and 0x20 (32) shows "VO:Not Active".
                            Length = 64
                            cnt = Length And RelayStatusReading
                            If cnt > 0 Then
                                MR_Valve_String = "VO:CLOSE"
                                MainForm.ToolStripStatusLabel15.ForeColor = Color.DarkGreen
                                MainForm.ToolStripStatusLabel15.BackColor = Color.LightYellow

                            Else
                                Length = 128
                                cnt = Length And RelayStatusReading
                                If cnt > 0 Then
                                    MR_Valve_String = "VO:OPEN"
                                    MainForm.ToolStripStatusLabel15.ForeColor = Color.Red
                                    MainForm.ToolStripStatusLabel15.BackColor = Color.Yellow
                                Else
                                    MR_Valve_String = "VO:Not Active"
                                    MainForm.ToolStripStatusLabel15.ForeColor = Color.Black
                                    MainForm.ToolStripStatusLabel15.BackColor = Color.White
                                End If
                            End If

                            ' With neither sync-all nor run-all PI update active, the reply is
                            ' always stored and shown. With sync-all active and no run-all update,
                            ' it is stored and shown only when CurDevIndexTmp equals CurDevInd.
                            ' The device record gets the raw hex strings, not the converted
                            ' numbers.
                            If ((MainForm.SyncAllActive = False) And (MainForm.RunAllPIupdateActive = False)) Then
                                allGiDevices(MainForm.CurDevInd).MotorStatusRegister = LeftString
                                allGiDevices(MainForm.CurDevInd).ValveStatusRegister = TmpValveString
                                ProcessMotorRegister(MotorStatusReading)
                                ' The MS label gets the whole payload after the colon, e.g.
                                ' "MS:1A,40".
                                MainForm.ToolStripStatusLabel16.Text = "MS:" + RightString
                                MainForm.ToolStripStatusLabel18.Text = MyPattern
                                MainForm.ToolStripStatusLabel15.Text = MR_Valve_String
                            ElseIf MainForm.RunAllPIupdateActive = False Then
                                If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                    allGiDevices(MainForm.CurDevInd).MotorStatusRegister = LeftString
                                    allGiDevices(MainForm.CurDevInd).ValveStatusRegister = TmpValveString
                                    ProcessMotorRegister(MotorStatusReading)
                                    MainForm.ToolStripStatusLabel16.Text = "MS:" + RightString
                                    MainForm.ToolStripStatusLabel18.Text = MyPattern
                                    MainForm.ToolStripStatusLabel15.Text = MR_Valve_String
                                End If
                            End If

                            ' During a run-all PI update, the registers are stored for the current
                            ' device only while AllDevSynchronized is False. The motor register is
                            ' processed and the labels written only when CurDevIndexTmp also
                            ' equals CurDevInd. Once AllDevSynchronized is True, nothing is stored
                            ' or shown, though the label colours set above have already changed.
                            If MainForm.RunAllPIupdateActive = True Then
                                If MainForm.AllDevSynchronized = False Then
                                    allGiDevices(MainForm.CurDevInd).MotorStatusRegister = LeftString
                                    allGiDevices(MainForm.CurDevInd).ValveStatusRegister = TmpValveString

                                    If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                        ProcessMotorRegister(MotorStatusReading)
                                        allGiDevices(MainForm.CurDevInd).MotorStatusRegister = LeftString
                                        allGiDevices(MainForm.CurDevInd).ValveStatusRegister = TmpValveString
                                        MainForm.ToolStripStatusLabel16.Text = "MS:" + RightString
                                        MainForm.ToolStripStatusLabel18.Text = MyPattern
                                        MainForm.ToolStripStatusLabel15.Text = MR_Valve_String
                                    End If

                                End If

                            End If

                            ' A single-device sync finishes on its S reply. This unlocks the menu
                            ' and toolbar and, if PI updating is on, builds the one-device grid and
                            ' restarts polling for it. The alarm hold value is taken from the stored
                            ' flow alarm reading.
                            If MainForm.SyncCurrentActive = True Then
                                MainForm.SyncCurrentActive = False
                                MainForm.MenuStrip1.Enabled = True
                                MainForm.ToolStrip1.Enabled = True
                                If MainForm.RunPIupdateActive = True Then
                                    MainForm.TotalPIDev = 1
                                    MainForm.InitializeTableLayoutCurrent()
                                    MainForm.tmrPIRead.Enabled = True
                                    MainForm.tmrPIRead.Start()
                                    MainForm.FAlarmStatusHold = allPiDevices(MainForm.CurDevInd).FlowAlarmReading
                                End If
                            End If

                            ' SavedRegister starts at 0 and is raised only on this full path, so
                            ' the test below turns True exactly when the reply got through every
                            ' step.
                            SavedRegister = SavedRegister + 1

                        Else
                            ' This and each rejection below return False at once, skipping every
                            ' store, label and timer change above.
                            System.Console.WriteLine("Wrong response for S command")
                            Return CheckSum
                            Exit Function
                        End If
                    Else
                        System.Console.WriteLine("Delimiter ',' is missing for S command")
                        Return CheckSum
                        Exit Function
                    End If
                Else
                    System.Console.WriteLine("Data Field #1 is missing")
                    Return CheckSum
                    Exit Function
                End If

            Else
                ' A reply from another command, e.g. "C:...", is rejected here even though it has
                ' a colon.
                System.Console.WriteLine("Command is not: 'S' ")
                Return CheckSum
                Exit Function
            End If
        Else
            System.Console.WriteLine("Delimiter ':' is missing")
            Return CheckSum
            Exit Function
        End If

        If (SavedRegister = 1) Then
            CheckSum = True
        End If
        Return CheckSum

    End Function

    ''' <summary>
    ''' Handles replies to the C commands. The expected reply comes from myCommandInfo.Arguments(0),
    ''' the sub-command that was sent: T, P, S or N. Each case checks its two-letter reply prefix
    ''' before the colon and stores the data in the device records. If the matching panel exists, it
    ''' also stores the data in that panel's controls. Returns True after a matched case completes,
    ''' False otherwise.
    ''' </summary>
    Friend Function Process_C_Message(ByVal Reply As String) As Boolean
        Dim pos1 As Integer
        Dim LeftString As String
        Dim RightString As String
        Dim DivName As String
        Dim ReplyCommand As String
        Dim ReplyCommandMark As Integer
        Dim CheckSum As Boolean = False
        Dim PanelIsActive As Boolean
        Dim PanelIsActive1 As Boolean
        Dim PanelIsActive2 As Boolean

        DivName = ":"

        PanelIsActive = False
        PanelIsActive1 = False
        PanelIsActive2 = False

        ' Each flag is True when its panel has no instance, so panel controls are written only
        ' while the flag is False. The device records are updated either way.
        PanelIsActive = (FUC_Panel.panelInstance Is Nothing)
        PanelIsActive1 = (CopyFilePanel.panelInstance Is Nothing)
        PanelIsActive2 = (NG_Panel.panelInstance Is Nothing)

        ' The reply is parsed against the command that was sent, so a reply belonging to another
        ' command fails the prefix check and is rejected.
        Select Case myCommandInfo.Arguments(0)
            Case "t", "T"
                ' One argument is a read: the reply "CT:<value>" is stored as text unchanged. Two
                ' arguments expect exactly "CT:Z", after which the stored reading and the label
                ' are set to "0.0". Any other argument count is rejected.
                If (myCommandInfo.NumOfArg = 1) Then
                    ReplyCommandMark = 1
                    If Len(Reply) > 0 Then
                        pos1 = InStr(Reply, DivName)
                        If pos1 > 0 Then
                            LeftString = Left(Reply, pos1 - 1)
                            If LeftString = "CT" Then
                                RightString = Mid(Reply, pos1 + 1)
                                If Len(RightString) > 0 Then
                                    allPiDevices(MainForm.CurDevInd).CalTimerReading = RightString
                                    If PanelIsActive = False Then
                                        FUC_Panel.GetInstance.lblMaintTimer.Text = RightString
                                    End If
                                Else
                                    System.Console.WriteLine("Reply Data for C,T command are missing")
                                    Return CheckSum
                                    Exit Function
                                End If
                            Else
                                System.Console.WriteLine("Wrong Reply for C,T command")
                                Return CheckSum
                                Exit Function
                            End If
                        Else
                            System.Console.WriteLine("Delimiter is missing for C,T command")
                            Return CheckSum
                            Exit Function
                        End If
                    Else
                        System.Console.WriteLine("Response missing for C,T command")
                        Return CheckSum
                        Exit Function
                    End If
                ElseIf myCommandInfo.NumOfArg = 2 Then
                    If Len(Reply) > 0 Then
                        pos1 = InStr(Reply, DivName)
                        If pos1 > 0 Then
                            LeftString = Left(Reply, pos1 - 1)
                            If LeftString = "CT" Then
                                RightString = Mid(Reply, pos1 + 1)
                                ' Any payload other than exactly "Z" rejects the reply and leaves
                                ' the stored timer reading unchanged.
                                If RightString = "Z" Then
                                    allPiDevices(MainForm.CurDevInd).CalTimerReading = "0.0"
                                    If PanelIsActive = False Then

                                        FUC_Panel.GetInstance.lblMaintTimer.Text = "0.0"
                                    End If
                                Else
                                    System.Console.WriteLine("Reply Data for C,T,Z command are missing")
                                    Return CheckSum
                                    Exit Function
                                End If
                            Else
                                System.Console.WriteLine("Wrong Reply for C,T,Z command")
                                Return CheckSum
                                Exit Function
                            End If
                        Else
                            System.Console.WriteLine("Delimiter is missing for C,T,Z command")
                            Return CheckSum
                            Exit Function
                        End If
                    Else
                        System.Console.WriteLine("Response missing for C,T,Z command")
                        Return CheckSum
                        Exit Function
                    End If
                Else
                    System.Console.WriteLine("Wrong Number of Arguments for C,T command")
                    Return CheckSum
                    Exit Function
                End If

            Case "p", "P"
                ReplyCommandMark = 1
                If Len(Reply) > 0 Then
                    pos1 = InStr(Reply, DivName)
                    If pos1 > 0 Then
                        LeftString = Left(Reply, pos1 - 1)
                        If LeftString = "CP" Then
                            RightString = Mid(Reply, pos1 + 1)
                            If Len(RightString) > 0 Then
                                ' The same string goes to the device record and to
                                ' ADCReferenceCal.TimeSincePowerUp, so both hold the last CP
                                ' reply.
                                allPiDevices(MainForm.CurDevInd).PoweUpTimerReading = RightString
                                ADCReferenceCal.TimeSincePowerUp = RightString
                                If PanelIsActive = False Then
                                    FUC_Panel.GetInstance.lblPowerUpTimer.Text = RightString
                                End If

                            Else
                                System.Console.WriteLine("Reply Data for C,P command are missing")
                                Return CheckSum
                                Exit Function
                            End If
                        Else
                            System.Console.WriteLine("Wrong Reply for C,P command")
                            Return CheckSum
                            Exit Function
                        End If
                    Else
                        System.Console.WriteLine("Delimiter is missing for C,P command")
                        Return CheckSum
                        Exit Function
                    End If
                Else
                    System.Console.WriteLine("Response missing for C,P command")
                    Return CheckSum
                    Exit Function
                End If

            Case "s", "S"
                ReplyCommandMark = 1
                If Len(Reply) > 0 Then
                    pos1 = InStr(Reply, DivName)
                    If pos1 > 0 Then
                        LeftString = Left(Reply, pos1 - 1)
                        If LeftString = "CS" Then
                            RightString = Mid(Reply, pos1 + 1)
                            If Len(RightString) > 0 Then
                                DivName = ","
                                ' The payload is split at the first comma, so "CS:20,1013.25"
                                ' gives STD_T = "20" and STD_P = "1013.25". A payload without a
                                ' comma is rejected before anything is stored.
                                pos1 = InStr(RightString, DivName)
                                If pos1 > 0 Then
                                    LeftString = Left(RightString, pos1 - 1)

                                    ' This label gets the whole payload, e.g. "20,1013.25". It
                                    ' must be written before RightString is cut down to the part
                                    ' after the comma.
                                    If PanelIsActive1 = False Then
                                        CopyFilePanel.GetInstance.lblDeviceFunction.Text = RightString
                                    End If

                                    RightString = Mid(RightString, pos1 + 1)

                                    allGiDevices(MainForm.CurDevInd).STD_T = LeftString
                                    allGiDevices(MainForm.CurDevInd).STD_P = RightString

                                    If PanelIsActive2 = False Then
                                        NG_Panel.GetInstance.txtSTD_Temp.Text = LeftString
                                        NG_Panel.GetInstance.txtSTD_Pres.Text = RightString
                                    End If

                                Else
                                    System.Console.WriteLine("Second Delimiter is missing for C,S command")
                                    Return CheckSum
                                    Exit Function
                                End If
                            Else
                                System.Console.WriteLine("Reply Data for C,S command are missing")
                                Return CheckSum
                                Exit Function
                            End If
                        Else
                            System.Console.WriteLine("Wrong Reply for C,S command")
                            Return CheckSum
                            Exit Function
                        End If
                    Else
                        System.Console.WriteLine("Delimiter is missing for C,S command")
                        Return CheckSum
                        Exit Function
                    End If
                Else
                    System.Console.WriteLine("Response missing for C,S command")
                    Return CheckSum
                    Exit Function
                End If

            Case "n", "N"
                ReplyCommandMark = 1
                If Len(Reply) > 0 Then
                    pos1 = InStr(Reply, DivName)
                    If pos1 > 0 Then
                        LeftString = Left(Reply, pos1 - 1)
                        If LeftString = "CN" Then
                            RightString = Mid(Reply, pos1 + 1)
                            If Len(RightString) > 0 Then
                                DivName = ","
                                ' Same split as the S case, into NORM_T and NORM_P; any later
                                ' commas stay in the second value.
                                pos1 = InStr(RightString, DivName)
                                If pos1 > 0 Then
                                    LeftString = Left(RightString, pos1 - 1)
                                    RightString = Mid(RightString, pos1 + 1)

                                    allGiDevices(MainForm.CurDevInd).NORM_T = LeftString
                                    allGiDevices(MainForm.CurDevInd).NORM_P = RightString

                                    If PanelIsActive2 = False Then
                                        NG_Panel.GetInstance.txtNormTemp.Text = LeftString
                                        NG_Panel.GetInstance.txtNormPressure.Text = RightString
                                    End If

                                Else
                                    System.Console.WriteLine("Second Delimiter is missing for C,N command")
                                    Return CheckSum
                                    Exit Function
                                End If
                            Else
                                System.Console.WriteLine("Reply Data for C,N command are missing")
                                Return CheckSum
                                Exit Function
                            End If
                        Else
                            System.Console.WriteLine("Wrong Reply for C,N command")
                            Return CheckSum
                            Exit Function
                        End If
                    Else
                        System.Console.WriteLine("Delimiter is missing for C,N command")
                        Return CheckSum
                        Exit Function
                    End If
                Else
                    System.Console.WriteLine("Response missing for C,N command")
                    Return CheckSum
                    Exit Function
                End If

            ' An unknown sub-command returns False without a console message.
            Case Else
                Return CheckSum

        End Select

        ' Only a matched case that passed all of its checks reaches this point.
        CheckSum = True
        Return CheckSum
    End Function

#End Region

#Region "Maintenance and AER Settings"

    ''' <summary>
    ''' Handles "DM:&lt;hex mask&gt;". It parses the mask and, when the command was sent with no
    ''' arguments and AER_Panel has an instance, sets that panel's first 14 check boxes from bits 0
    ''' to 13. Returns True when the prefix and the hex field are valid, whether or not the panel
    ''' was updated.
    ''' </summary>
    Friend Function Process_DM_Message(ByVal Reply As String) As Boolean
        Dim Mask As Integer
        Dim BitValue As Integer
        Dim AndAnswer As Integer
        Dim Mcnt As Byte
        Dim pos1 As Integer
        Dim LeftString As String
        Dim RightString As String
        Dim DivName As String
        Dim ReplyCommand As String
        Dim ReplyCommandMark As Integer
        Dim ReplyCount As Integer
        Dim CheckSum As Boolean = False

        Dim PanelIsActive As Boolean

        DivName = ":"

        PanelIsActive = False

        PanelIsActive = (AER_Panel.panelInstance Is Nothing)

        ReplyCommand = "DM"
        ReplyCommandMark = 1

        pos1 = InStr(Reply, DivName)
        If pos1 > 0 Then
            LeftString = Left(Reply, pos1 - 1)
            If LeftString = ReplyCommand Then
                RightString = Mid(Reply, pos1 + 1)
                If Len(RightString) > 0 Then
                    ' A field that is not valid hex logs to the console and returns False.
                    LeftString = "&H" & RightString
                    If Not IsNumeric(LeftString) Then
                        System.Console.WriteLine("Data Field #1 is not valid hex")
                        Return CheckSum
                    End If
                    Mask = CInt(LeftString)

                    ' Only a zero-argument command updates the boxes; for any other argument count
                    ' the mask is parsed and then dropped.
                    If myCommandInfo.NumOfArg = 0 Then
                        If PanelIsActive = False Then
                            ' Box n follows bit n of the mask. "DM:5" gives mask 5, so boxes 0 and
                            ' 2 are checked and boxes 1 and 3 to 13 are cleared. Bits 14 and up
                            ' are ignored.
                            For Mcnt = 0 To 13
                                BitValue = 1 << Mcnt
                                AndAnswer = BitValue And Mask
                                If AndAnswer > 0 Then
                                    AER_Panel.GetInstance.chkMask(Mcnt).Checked = True
                                Else
                                    AER_Panel.GetInstance.chkMask(Mcnt).Checked = False
                                End If
                            Next
                        End If
                    End If

                    ' ReplyCount starts at 0 and reaches ReplyCommandMark (1) only here, so the
                    ' final test is True exactly on this path.
                    ReplyCount = ReplyCount + 1
                Else
                    System.Console.WriteLine("Data Field #1 is missing")
                    Return CheckSum
                    Exit Function
                End If

            Else
                System.Console.WriteLine("Command is not: DM")
                Return CheckSum
                Exit Function
            End If
        Else
            System.Console.WriteLine("Delimiter ':' is missing")
            Return CheckSum
            Exit Function
        End If

        If (ReplyCount = ReplyCommandMark) Then
            CheckSum = True
        End If
        Return CheckSum

    End Function

    ''' <summary>
    ''' Parses "DL:&lt;hex mask&gt;" the same way as the DM handler, but sets the 14 check boxes on
    ''' SEM_Panel. Returns True when the prefix and the hex field are valid.
    ''' </summary>
    Friend Function Process_DL_Message(ByVal Reply As String) As Boolean
        Dim Mask As Integer
        Dim BitValue As Integer
        Dim AndAnswer As Integer
        Dim Mcnt As Byte
        Dim pos1 As Integer
        Dim LeftString As String
        Dim RightString As String
        Dim DivName As String
        Dim ReplyCommand As String
        Dim ReplyCommandMark As Integer
        Dim ReplyCount As Integer
        Dim CheckSum As Boolean = False
        Dim PanelIsActive As Boolean

        DivName = ":"

        PanelIsActive = False

        PanelIsActive = (SEM_Panel.panelInstance Is Nothing)

        ReplyCommand = "DL"
        ReplyCommandMark = 1

        pos1 = InStr(Reply, DivName)
        If pos1 > 0 Then
            LeftString = Left(Reply, pos1 - 1)
            If LeftString = ReplyCommand Then
                RightString = Mid(Reply, pos1 + 1)
                If Len(RightString) > 0 Then
                    LeftString = "&H" & RightString
                    ' A field that is not valid hex returns False here as well.
                    If Not IsNumeric(LeftString) Then
                        System.Console.WriteLine("Data Field #1 is not valid hex")
                        Return CheckSum
                    End If
                    Mask = CInt(LeftString)

                    ' As in the DM handler, boxes change only for a zero-argument command and only
                    ' while SEM_Panel has an instance.
                    If myCommandInfo.NumOfArg = 0 Then
                        If PanelIsActive = False Then
                            ' For "DL:3FFF" the mask is 16383 with bits 0 to 13 all set, so every
                            ' box is checked; "DL:0" clears them all.
                            For Mcnt = 0 To 13
                                BitValue = 1 << Mcnt
                                AndAnswer = BitValue And Mask
                                If AndAnswer > 0 Then
                                    SEM_Panel.GetInstance.chkMask(Mcnt).Checked = True
                                Else
                                    SEM_Panel.GetInstance.chkMask(Mcnt).Checked = False
                                End If
                            Next
                        End If
                    End If
                    ReplyCount = ReplyCount + 1

                Else
                    System.Console.WriteLine("Data Field #1 is missing")
                    Return CheckSum
                    Exit Function
                End If

            Else
                System.Console.WriteLine("Command is not: DL")
                Return CheckSum
                Exit Function
            End If
        Else
            System.Console.WriteLine("Delimiter ':' is missing")
            Return CheckSum
            Exit Function
        End If

        ' True only when the data field was parsed, as in the DM handler.
        If (ReplyCount = ReplyCommandMark) Then
            CheckSum = True
        End If
        Return CheckSum

    End Function

#End Region

#End Region


End Class
