' Parses replies to totalizer commands and copies their fields into the shared device records, the
' open totalizer panels and the main form's polling state. One function reads the command that was
' sent from myCommandInfo: its address argument, its sub-command letter and its argument count. It
' checks that the reply echoes the matching header before a colon, then walks the comma-separated
' data fields one at a time with InStr and Mid. Each counted field raises a counter, and the
' function reports success when that counter equals the number of fields the sub-command is
' expected to carry. Some replies also move sync and all-device polling forward by starting
' main-form timers.
Imports System.IO.Ports

Partial Public Class ComPorts

    ''' <summary>
    ''' Returns True when Reply holds exactly the number of counted fields expected for the
    ''' sub-command in myCommandInfo. That object must describe the command this reply answers,
    ''' because the address and sub-command are never read from Reply itself. Argument 0 picks
    ''' totalizer 1 or 2 and argument 1 picks the reply kind. Settings go to allGiDevices and
    ''' readings go to allPiDevices, both at MainForm.CurDevInd, except the all-device mode replies,
    ''' which use the AllPI_TM indexes.
    ''' </summary>
    Friend Function Process_T_Message(ByVal Reply As String) As Boolean
        Dim j, k As Integer
        ' Holds the unparsed remainder of the reply after the header. Every case reuses it as a
        ' moving cursor, and the set case also borrows it briefly for the unit text.
        Dim myPODelay As String
        Dim myRunTotal As Boolean
        Dim Tmp_string, Tmp_string1, temp_string As String
        ' Count that k must reach for success. It stays 0 when no case assigns it, and the bare
        ' acknowledgement replies expect 0.
        Dim myNumOfExpectedParameters As Integer
        ' True when the matching panel has no instance. Every UI write below is guarded by Not on
        ' this flag, so panel controls are touched only while that panel exists, while the device
        ' records are updated either way.
        Dim I_am_in_Total1 As Boolean
        Dim I_am_in_Total2 As Boolean
        Dim TotalAddress As Integer
        Dim TLoc As Point
        Dim TopOfStartBtn As Integer

        ' Setting the result first means each Exit Function, and each branch that falls through
        ' with too few fields, returns False.
        Process_T_Message = False
        ' The colon separates the echoed header from the data fields in every reply kind handled
        ' here.
        Tmp_string = ":"   'this is a delimitator in the incoming message
        k = 0

        I_am_in_Total1 = False
        I_am_in_Total2 = False
        If Total1Panel.panelInstance Is Nothing Then
            I_am_in_Total1 = True
        End If
        If Total2Panel.panelInstance Is Nothing Then
            I_am_in_Total2 = True
        End If

        ' Val reads the leading number of the address argument, so "1" gives 1 and a non-numeric
        ' argument gives 0, which skips all parsing.
        TotalAddress = CInt(Val(myCommandInfo.Arguments(0)))
        If TotalAddress = 1 Or TotalAddress = 2 Then
            Select Case myCommandInfo.Arguments(1)
                Case "s"
                    If myCommandInfo.NumOfArg = 2 Then '2 data field are expected for SET totalizer mode and Configuration
                        ' Counted fields are mode, volume limit, the Total1PODelay text, the
                        ' auto-reset flag and the auto-reset delay; the start-at-flow field is
                        ' parsed but not counted. For T1S:E,12.5,1000,30,1,60 the counter reaches
                        ' 5 and the function returns True.
                        myNumOfExpectedParameters = 5
                        ' InStr is 1-based and returns 0 when the colon is absent. Left(Reply, j -
                        ' 1) then takes the echoed header, for example T1S from T1S:E,...
                        j = InStr(Reply, Tmp_string)
                        If j > 0 Then
                            Tmp_string1 = Microsoft.VisualBasic.Left(Reply, j - 1)
                            ' The header may be T1S or T2S whatever the address argument says; the
                            ' address alone picks which totalizer's fields are written.
                            If Tmp_string1 = "T1S" Or Tmp_string1 = "T2S" Then
                                myPODelay = Mid(Reply, j + 1)
                                ' From here fields are split on commas. Tmp_string is changed
                                ' again for the unit split and restored before the later fields.
                                Tmp_string = ","
                                j = InStr(myPODelay, Tmp_string)
                                If j > 0 Then
                                    Tmp_string1 = Microsoft.VisualBasic.Left(myPODelay, j - 1)
                                    If TotalAddress = 1 Then
                                        ' The mode is stored as the raw field text. On the panel,
                                        ' E selects RadioButton1 and any other value selects
                                        ' RadioButton2, clearing RadioButton1 explicitly.
                                        allGiDevices(MainForm.CurDevInd).Total1Mode = Tmp_string1
                                        If Not I_am_in_Total1 Then
                                            If Tmp_string1 = "E" Then
                                                Total1Panel.GetInstance().RadioButton1.Checked = True
                                            Else
                                                Total1Panel.GetInstance().RadioButton1.Checked = False
                                                Total1Panel.GetInstance().RadioButton2.Checked = True
                                            End If
                                        End If
                                    Else
                                        ' Totalizer 2 gets the same mode handling as totalizer 1,
                                        ' but its branch also finishes any running sync, as below.
                                        allGiDevices(MainForm.CurDevInd).Total2Mode = Tmp_string1
                                        If Not I_am_in_Total2 Then
                                            If Tmp_string1 = "E" Then
                                                Total2Panel.GetInstance().RadioButton1.Checked = True
                                            Else
                                                Total2Panel.GetInstance().RadioButton1.Checked = False
                                                Total2Panel.GetInstance().RadioButton2.Checked = True
                                            End If
                                        End If
                                        ' Only the totalizer-2 set reply closes the current-device
                                        ' sync. It clears SyncCurrentActive and re-enables the
                                        ' menu and tool strips. When single-device updating is
                                        ' running, it also rebuilds the layout for one device,
                                        ' restarts tmrPIRead and copies the current flow,
                                        ' temperature and pressure alarm readings into the main
                                        ' form's hold fields.
                                        If MainForm.SyncCurrentActive Then

                                            MainForm.SyncCurrentActive = False
                                            MainForm.MenuStrip1.Enabled = True
                                            MainForm.ToolStrip1.Enabled = True
                                            If MainForm.RunPIupdateActive Then

                                                MainForm.TotalPIDev = 1
                                                MainForm.InitializeTableLayoutCurrent()
                                                MainForm.tmrPIRead.Enabled = True
                                                MainForm.tmrPIRead.Start()
                                                MainForm.FAlarmStatusHold = allPiDevices(MainForm.CurDevInd).FlowAlarmReading
                                                MainForm.TAlarmStatusHold = allPiDevices(MainForm.CurDevInd).TempAlarmReading
                                                MainForm.PAlarmStatusHold = allPiDevices(MainForm.CurDevInd).PresAlarmReading
                                            End If
                                        End If

                                        ' During sync-all, the same reply marks the device as
                                        ' present on the bus and copies its alarm readings into
                                        ' its own hold fields. It then clears both hit-limit flags
                                        ' and starts tmrSincAll to carry the sync on.
                                        If MainForm.SyncAllActive Then
                                            allPiDevices(MainForm.CurDevInd).ActuallyOnBus = True
                                            allPiDevices(MainForm.CurDevInd).FlowAlarmStatusHold = allPiDevices(MainForm.CurDevInd).FlowAlarmReading
                                            allPiDevices(MainForm.CurDevInd).TempAlarmStatusHold = allPiDevices(MainForm.CurDevInd).TempAlarmReading
                                            allPiDevices(MainForm.CurDevInd).PresAlarmStatusHold = allPiDevices(MainForm.CurDevInd).PresAlarmReading
                                            allPiDevices(MainForm.CurDevInd).Total1HitLimit = False
                                            allPiDevices(MainForm.CurDevInd).Total2HitLimit = False
                                            MainForm.tmrSincAll.Start()
                                        End If

                                    End If
                                    ' Mid(s, j + 1) drops the consumed field and its comma. With
                                    ' E,12.5,1000,30,1,60 and j = 2 the cursor becomes
                                    ' 12.5,1000,30,1,60.
                                    myPODelay = Mid(myPODelay, j + 1)
                                    k = k + 1
                                    Tmp_string = ","
                                    j = InStr(myPODelay, Tmp_string)
                                    ' The second comma closes the start-at-flow field.
                                    If j > 0 Then
                                        Tmp_string1 = Microsoft.VisualBasic.Left(myPODelay, j - 1)
                                        If TotalAddress = 1 Then
                                            ' The start-at-flow value is parsed with Val, so
                                            ' non-numeric text becomes 0. This field does not
                                            ' raise k.
                                            allGiDevices(MainForm.CurDevInd).StartTotal1atFlow = Val(Tmp_string1)
                                            If Not I_am_in_Total1 Then
                                                ' The format shows one or two decimals: 12.5 appears
                                                ' as 12.5, 3 as 3.0 and 1.234 as 1.23.
                                                Total1Panel.GetInstance().txtAlarmHFL.Text = Format(allGiDevices(MainForm.CurDevInd).StartTotal1atFlow, "###0.0#")
                                            End If
                                        Else
                                            allGiDevices(MainForm.CurDevInd).StartTotal2atFlow = Val(Tmp_string1)
                                            If Not I_am_in_Total2 Then
                                                Total2Panel.GetInstance().txtAlarmHFL.Text = Format(allGiDevices(MainForm.CurDevInd).StartTotal2atFlow, "###0.0#")
                                            End If
                                        End If


                                        myPODelay = Mid(myPODelay, j + 1)
                                        j = InStr(myPODelay, Tmp_string)
                                        If j > 0 Then
                                            Tmp_string1 = Microsoft.VisualBasic.Left(myPODelay, j - 1)
                                            k = k + 1
                                            ' The cursor is saved here because myPODelay is reused
                                            ' just below for the unit text. It is restored
                                            ' afterwards, and the volume-limit field is skipped a
                                            ' second time to reach the next field.
                                            temp_string = myPODelay
                                            Tmp_string = "/"
                                            If TotalAddress = 1 Then
                                                allGiDevices(MainForm.CurDevInd).Total1VolLimit = Val(Tmp_string1)
                                                If Not I_am_in_Total1 Then
                                                    Total1Panel.GetInstance().txtAlarmLFL.Text = allGiDevices(MainForm.CurDevInd).Total1VolLimit
                                                    ' Only the part of MassFlowUnits before the first
                                                    ' slash is shown as the volume unit, so kg/h gives
                                                    ' kg for both labels. Without a slash, a fixed
                                                    ' literal is shown instead.
                                                    myPODelay = allGiDevices(MainForm.CurDevInd).MassFlowUnits
                                                    j = InStr(myPODelay, Tmp_string)
                                                    If j > 0 Then
                                                        Tmp_string1 = Microsoft.VisualBasic.Left(myPODelay, j - 1)
                                                        Total1Panel.GetInstance().lblTVEU.Text = Tmp_string1
                                                        Total1Panel.GetInstance().lblLFU.Text = Tmp_string1
                                                    Else
                                                        Total1Panel.GetInstance().lblTVEU.Text = "%*s"
                                                        Total1Panel.GetInstance().lblLFU.Text = "%*s"
                                                    End If
                                                End If
                                            Else
                                                allGiDevices(MainForm.CurDevInd).Total2VolLimit = Val(Tmp_string1)
                                                If Not I_am_in_Total2 Then
                                                    Total2Panel.GetInstance().txtAlarmLFL.Text = allGiDevices(MainForm.CurDevInd).Total2VolLimit
                                                    myPODelay = allGiDevices(MainForm.CurDevInd).MassFlowUnits
                                                    j = InStr(myPODelay, Tmp_string)
                                                    If j > 0 Then
                                                        Tmp_string1 = Microsoft.VisualBasic.Left(myPODelay, j - 1)
                                                        Total2Panel.GetInstance().lblTVEU.Text = Tmp_string1
                                                        Total2Panel.GetInstance().lblLFU.Text = Tmp_string1
                                                    Else
                                                        Total2Panel.GetInstance().lblTVEU.Text = "%*s"
                                                        Total2Panel.GetInstance().lblLFU.Text = "%*s"
                                                    End If
                                                End If
                                            End If
                                            ' Both the restore and the switch back to a comma are
                                            ' needed on every path, because Tmp_string was set to
                                            ' a slash above even when no panel is open.
                                            myPODelay = temp_string
                                            Tmp_string = ","
                                            j = InStr(myPODelay, Tmp_string)
                                            If j > 0 Then
                                                myPODelay = Mid(myPODelay, j + 1)
                                                j = InStr(myPODelay, Tmp_string)
                                                If j > 0 Then
                                                    k = k + 1
                                                    Tmp_string1 = Microsoft.VisualBasic.Left(myPODelay, j - 1)

                                                    If TotalAddress = 1 Then

                                                        ' The delay is kept as raw text in both the record
                                                        ' and the text box; it is not converted with Val.
                                                        allGiDevices(MainForm.CurDevInd).Total1PODelay = Tmp_string1
                                                        If Not I_am_in_Total1 Then
                                                            Total1Panel.GetInstance().txtPODelay.Text = Tmp_string1
                                                        End If
                                                    Else
                                                        allGiDevices(MainForm.CurDevInd).Total2PODelay = Tmp_string1
                                                        If Not I_am_in_Total2 Then
                                                            Total2Panel.GetInstance().txtPODelay.Text = Tmp_string1
                                                        End If
                                                    End If

                                                    myPODelay = Mid(myPODelay, j + 1)
                                                    j = InStr(myPODelay, Tmp_string)
                                                    If j > 0 Then
                                                        k = k + 1
                                                        Tmp_string1 = Microsoft.VisualBasic.Left(myPODelay, j - 1)
                                                        ' Val turns 0 into False and any non-zero number
                                                        ' into True. Text that does not start with a number
                                                        ' also reads as 0 and gives False.
                                                        If (Val(Tmp_string1)) = 0 Then
                                                            myRunTotal = False
                                                        Else
                                                            myRunTotal = True
                                                        End If
                                                        If TotalAddress = 1 Then
                                                            allGiDevices(MainForm.CurDevInd).Total1AutoResetMode = myRunTotal
                                                            If Not I_am_in_Total1 Then
                                                                Total1Panel.GetInstance().chbARMode.Checked = myRunTotal
                                                            End If
                                                        Else
                                                            allGiDevices(MainForm.CurDevInd).Total2AutoResetMode = myRunTotal
                                                            If Not I_am_in_Total2 Then
                                                                Total2Panel.GetInstance().chbARMode.Checked = myRunTotal
                                                            End If
                                                        End If

                                                        myPODelay = Mid(myPODelay, j + 1)
                                                        ' The last field is whatever follows the fifth
                                                        ' comma, so no trailing delimiter is expected. An
                                                        ' empty remainder leaves k at 4 and the result
                                                        ' False.
                                                        If Len(myPODelay) > 0 Then
                                                            k = k + 1
                                                            If TotalAddress = 1 Then
                                                                allGiDevices(MainForm.CurDevInd).Total1ARDelay = myPODelay
                                                                If Not I_am_in_Total1 Then
                                                                    Total1Panel.GetInstance().txtARDelay.Text = myPODelay
                                                                End If
                                                            Else
                                                                allGiDevices(MainForm.CurDevInd).Total2ARDelay = myPODelay
                                                                If Not I_am_in_Total2 Then
                                                                    Total2Panel.GetInstance().txtARDelay.Text = myPODelay
                                                                End If
                                                            End If


                                                        Else
                                                            ' Each failure branch here only writes to the
                                                            ' console. Fields parsed earlier stay stored, and k
                                                            ' falls short of 5.
                                                            Console.WriteLine("Last data field is missing")
                                                        End If
                                                    Else
                                                        Console.WriteLine("Sixth data field is missing")
                                                    End If
                                                Else
                                                    Console.WriteLine("Fifth data field is missing")
                                                End If
                                            Else
                                                Console.WriteLine("Fifth data field is missing")
                                            End If
                                        Else
                                            Console.WriteLine("Fourth data field is missing")
                                        End If
                                    Else
                                        Console.WriteLine("Third ',' delimiter is missing")
                                    End If
                                Else
                                    Console.WriteLine("First ',' delimiter is missing")
                                End If
                            Else
                                Console.WriteLine("Wrong argument #1")
                            End If
                        Else
                            Console.WriteLine("Delimiter ':' is missing")
                        End If
                    Else
                        Console.WriteLine("Wrong number of arguments")
                    End If


                ' Handles a mode reply of the form T1:E or T2:D. Its header has no letter suffix,
                ' and one counted field is expected.
                Case "E", "D"
                    If (myCommandInfo.NumOfArg = 2) Then
                        myNumOfExpectedParameters = 1
                        j = InStr(Reply, Tmp_string)
                        If j > 0 Then
                            Tmp_string1 = Microsoft.VisualBasic.Left(Reply, j - 1)
                            If Tmp_string1 = "T1" Or Tmp_string1 = "T2" Then
                                myPODelay = Mid(Reply, j + 1)
                                If Len(myPODelay) > 0 Then
                                    If TotalAddress = 1 Then
                                        ' While all devices are being polled, the reply belongs to
                                        ' the device at AllPI_TM1_Index and its display row
                                        ' AllPI_TM1_RawIndex, not to CurDevInd. The request flag
                                        ' is cleared after use, so a further mode reply with no
                                        ' new request is not stored.
                                        If MainForm.RunAllPIupdateActive Then
                                            If MainForm.AllPI_TM1_Request Then
                                                allGiDevices(MainForm.AllPI_TM1_Index).Total1Mode = myPODelay
                                                If myPODelay = "D" Then
                                                    MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).BackColor = Color.Red
                                                    MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).Text = "D"
                                                Else
                                                    MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).BackColor = Color.GreenYellow
                                                    MainForm.Tot1OnOff(MainForm.AllPI_TM1_RawIndex).Text = "E"
                                                End If
                                                MainForm.AllPI_TM1_Request = False
                                            End If
                                        Else
                                            allGiDevices(MainForm.CurDevInd).Total1Mode = myPODelay
                                        End If


                                        ' In single-device updating, row 0 of the on/off
                                        ' indicators shows the mode; this is skipped while a
                                        ' current-device sync is running. D shows red and any
                                        ' other text shows E in green-yellow, though the record
                                        ' keeps the raw text.
                                        If MainForm.RunPIupdateActive Then
                                            If Not MainForm.SyncCurrentActive Then
                                                If myPODelay = "D" Then
                                                    MainForm.Tot1OnOff(0).BackColor = Color.Red
                                                    MainForm.Tot1OnOff(0).Text = "D"
                                                Else
                                                    MainForm.Tot1OnOff(0).BackColor = Color.GreenYellow
                                                    MainForm.Tot1OnOff(0).Text = "E"
                                                End If
                                            End If
                                        End If
                                    Else
                                        If MainForm.RunAllPIupdateActive Then
                                            If MainForm.AllPI_TM2_Request Then
                                                ' Mirrors the totalizer-1 handling, using the
                                                ' AllPI_TM2 index, display row and request flag.
                                                allGiDevices(MainForm.AllPI_TM2_Index).Total2Mode = myPODelay
                                                If myPODelay = "D" Then
                                                    MainForm.Tot2OnOff(MainForm.AllPI_TM2_RawIndex).BackColor = Color.Red
                                                    MainForm.Tot2OnOff(MainForm.AllPI_TM2_RawIndex).Text = "D"
                                                Else
                                                    MainForm.Tot2OnOff(MainForm.AllPI_TM2_RawIndex).BackColor = Color.GreenYellow
                                                    MainForm.Tot2OnOff(MainForm.AllPI_TM2_RawIndex).Text = "E"
                                                End If
                                                MainForm.AllPI_TM2_Request = False
                                            End If
                                        Else
                                            allGiDevices(MainForm.CurDevInd).Total2Mode = myPODelay
                                        End If


                                        If MainForm.RunPIupdateActive Then
                                            If Not MainForm.SyncCurrentActive Then
                                                If myPODelay = "D" Then
                                                    MainForm.Tot2OnOff(0).BackColor = Color.Red
                                                    MainForm.Tot2OnOff(0).Text = "D"
                                                Else
                                                    MainForm.Tot2OnOff(0).BackColor = Color.GreenYellow
                                                    MainForm.Tot2OnOff(0).Text = "E"
                                                End If
                                            End If
                                        End If

                                    End If
                                    ' k is raised for any non-empty value, even one other than E
                                    ' or D.
                                    k = k + 1
                                Else
                                    Console.WriteLine("Argument#1 is missing")
                                    ' Exit Function leaves the result False, as set at the start.
                                    Exit Function
                                End If
                            Else
                                Console.WriteLine("Command is not: PA,E or PA,D")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Delimiter ':' is missing")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Wrong number of arguments")
                    End If

                Case "c"
                    If myCommandInfo.NumOfArg = 4 Then '2 data field are expected for SET commana of period and volume
                        ' Both start-at-flow and volume limit are counted here. T2C:5.0,200 sets
                        ' StartTotal2atFlow to 5 and Total2VolLimit to 200 with k = 2. This case
                        ' updates the records only, not the panels.
                        myNumOfExpectedParameters = 2
                        j = InStr(Reply, Tmp_string)
                        If j > 0 Then
                            Tmp_string1 = Microsoft.VisualBasic.Left(Reply, j - 1)
                            If Tmp_string1 = "T1C" Or Tmp_string1 = "T2C" Then
                                myPODelay = Mid(Reply, j + 1)
                                Tmp_string = ","
                                j = InStr(myPODelay, Tmp_string)
                                If j > 0 Then
                                    Tmp_string1 = Microsoft.VisualBasic.Left(myPODelay, j - 1)
                                    If TotalAddress = 1 Then
                                        allGiDevices(MainForm.CurDevInd).StartTotal1atFlow = Val(Tmp_string1)
                                    Else
                                        allGiDevices(MainForm.CurDevInd).StartTotal2atFlow = Val(Tmp_string1)
                                    End If
                                    ' The second field is the entire rest of the text after the
                                    ' first comma.
                                    Tmp_string1 = Mid(myPODelay, j + 1)
                                    k = k + 1
                                    If Len(Tmp_string1) > 0 Then
                                        k = k + 1
                                        If TotalAddress = 1 Then
                                            allGiDevices(MainForm.CurDevInd).Total1VolLimit = Val(Tmp_string1)
                                        Else
                                            allGiDevices(MainForm.CurDevInd).Total2VolLimit = Val(Tmp_string1)
                                        End If
                                    Else
                                        Console.WriteLine("Data Field #2 is missing")
                                        Exit Function
                                    End If
                                Else
                                    Console.WriteLine("First ',' delimiter is missing")
                                End If
                            Else
                                Console.WriteLine("Command is not: T,1,C, or T,2,C")
                            End If
                        Else
                            Console.WriteLine("Delimiter ':' is missing")
                        End If
                    Else
                        Console.WriteLine("Wrong number of arguments")
                    End If
                Case "p"
                    If myCommandInfo.NumOfArg = 3 Then
                        myNumOfExpectedParameters = 1
                        j = InStr(Reply, Tmp_string)
                        If j > 0 Then
                            Tmp_string1 = Microsoft.VisualBasic.Left(Reply, j - 1)
                            If Tmp_string1 = "T1P" Or Tmp_string1 = "T2P" Then
                                myPODelay = Mid(Reply, j + 1)
                                ' The whole text after the colon is stored as the delay, without a
                                ' further split.
                                If Len(myPODelay) > 0 Then
                                    k = k + 1
                                    If TotalAddress = 1 Then
                                        allGiDevices(MainForm.CurDevInd).Total1PODelay = myPODelay
                                    Else
                                        allGiDevices(MainForm.CurDevInd).Total2PODelay = myPODelay
                                    End If
                                Else
                                    Console.WriteLine("Data Field #1 is missing")

                                    Exit Function
                                End If
                            Else
                                Console.WriteLine("Command is not: T,1,P, or T,2,P")
                            End If
                        Else
                            Console.WriteLine("Delimiter ':' is missing")
                        End If
                    Else
                        Console.WriteLine("Wrong number of arguments")
                    End If
                Case "r"
                    If myCommandInfo.NumOfArg = 2 Then ' ONE data field is expected for read totalizer has 1
                        myNumOfExpectedParameters = 1
                        j = InStr(Reply, Tmp_string)
                        If j > 0 Then
                            Tmp_string1 = Microsoft.VisualBasic.Left(Reply, j - 1)
                            If Tmp_string1 = "T1R" Or Tmp_string1 = "T2R" Then
                                myPODelay = Mid(Reply, j + 1)
                                If Len(myPODelay) > 0 Then
                                    ' Readings go to allPiDevices as raw text, not to
                                    ' allGiDevices, which holds the settings.
                                    If TotalAddress = 1 Then
                                        allPiDevices(MainForm.CurDevInd).Total1Reading = myPODelay
                                        If Not I_am_in_Total1 Then
                                            Total1Panel.GetInstance().lblToalReading.Text = myPODelay
                                        End If
                                    Else
                                        allPiDevices(MainForm.CurDevInd).Total2Reading = myPODelay
                                        If Not I_am_in_Total2 Then
                                            Total2Panel.GetInstance().lblToalReading.Text = myPODelay
                                        End If

                                        ' A totalizer-2 reading outside all-device polling hides
                                        ' the event register controls, their labels and their
                                        ' reset buttons, and stops tmrPIRead. It also sets the
                                        ' form width to a fixed 825, clears both event hold codes
                                        ' and disables the log control button.
                                        If Not MainForm.RunAllPIupdateActive Then
                                            MainForm.txtEvRegister.Visible = False
                                            MainForm.txtDiagEventsReg.Visible = False
                                            MainForm.tmrPIRead.Enabled = False
                                            MainForm.Width = 825
                                            MainForm.lblPIData.Visible = False
                                            MainForm.lblDEventsList.Visible = False
                                            MainForm.lblDERlist.Visible = False
                                            MainForm.cmdResetDER.Visible = False
                                            MainForm.cmdResetDiagEventsReg.Visible = False
                                            MainForm.EventCodeHold = 0
                                            MainForm.DiagEventCodeHold = 0
                                            MainForm.btnPILogControl.Enabled = False
                                        End If
                                        If MainForm.RunAllPIupdateActive Then
                                            ' In all-device polling, each totalizer-2 reading
                                            ' taken while AllDevSynchronized is set rebuilds the
                                            ' table, highlights the device just read and steps to
                                            ' the next device.
                                            If MainForm.AllDevSynchronized Then

                                                ' SuspendLayout and ResumeLayout batch any layout
                                                ' work done while GetAllPITable rebuilds the table.
                                                MainForm.TableLayoutPanel1.SuspendLayout()
                                                MainForm.PITable = MainForm.GetAllPITable()
                                                MainForm.TableLayoutPanel1.ResumeLayout()

                                                Dim DeviceBackColor As System.Drawing.Color
                                                ' The colour of the first tag cell serves as the
                                                ' neutral row colour. All device-number cells are
                                                ' reset to it, then the row for AllDev is
                                                ' highlighted blue with white text. This happens
                                                ' before AllDev advances, so the highlight marks the
                                                ' device whose reading just arrived.
                                                DeviceBackColor = MainForm.TagName(0).BackColor

                                                For ii As Integer = 0 To MainForm.TableLayoutPanel1.RowCount - 1 Step 1
                                                    MainForm.DeviceNum(ii).BackColor = DeviceBackColor
                                                    MainForm.DeviceNum(ii).ForeColor = Color.Black
                                                Next

                                                MainForm.DeviceNum(MainForm.AllDev).BackColor = System.Drawing.Color.Blue
                                                MainForm.DeviceNum(MainForm.AllDev).ForeColor = Color.White

                                                TLoc = MainForm.TableLayoutPanel1.Location
                                                ' The log control button sits 14 pixels below the
                                                ' rebuilt table. A table at Y = 40 with height 300
                                                ' puts it at Y = 354.
                                                TopOfStartBtn = TLoc.Y + MainForm.TableLayoutPanel1.Height + 14

                                                MainForm.btnPILogControl.Location = New Point(14, TopOfStartBtn)

                                                ' A successful reading clears this device's error
                                                ' counter.
                                                If allPiDevices(MainForm.CurDevInd).AllPIErrorCounter > 0 Then
                                                    allPiDevices(MainForm.CurDevInd).AllPIErrorCounter = 0
                                                End If


                                                ' AllDev cycles through 0 to TotalPIDev - 1. With
                                                ' TotalPIDev = 3, AllDev 1 becomes 2, while AllDev 2
                                                ' wraps to 0 and sets AllPIallRead to mark a
                                                ' completed pass.
                                                If MainForm.AllDev < MainForm.TotalPIDev - 1 Then

                                                    MainForm.AllDev = MainForm.AllDev + 1

                                                Else
                                                    MainForm.AllDev = 0
                                                    MainForm.AllPIallRead = True
                                                End If
                                                ' AllPIDevIndexes maps the polling position to the
                                                ' device array index. The new device's RS845Address
                                                ' becomes the current address before tmrAllPIRead is
                                                ' started again.
                                                MainForm.CurDevInd = MainForm.AllPIDevIndexes(MainForm.AllDev)
                                                MainForm.strCurrentAddress = allGiDevices(MainForm.CurDevInd).RS845Address
                                                MainForm.tmrAllPIRead.Start()


                                            End If
                                        End If


                                    End If
                                    k = k + 1
                                Else
                                    Console.WriteLine("Argument#1 is missing")
                                    Exit Function
                                End If
                            Else
                                Console.WriteLine("Command is not: PA,E or PA,D")
                                Exit Function
                            End If
                        Else
                            Console.WriteLine("Delimiter ':' is missing")
                            Exit Function
                        End If
                    Else
                        Console.WriteLine("Wrong number of arguments")
                    End If
                Case "i"
                    If myCommandInfo.NumOfArg = 3 Then

                        myNumOfExpectedParameters = 1
                        j = InStr(Reply, Tmp_string)
                        If j > 0 Then
                            Tmp_string1 = Microsoft.VisualBasic.Left(Reply, j - 1)
                            If Tmp_string1 = "T1I" Or Tmp_string1 = "T2I" Then
                                myPODelay = Mid(Reply, j + 1)
                                If Len(myPODelay) > 0 Then
                                    k = k + 1
                                    If TotalAddress = 1 Then
                                        ' The auto-reset delay, as in T1I:60, is stored as raw
                                        ' text.
                                        allGiDevices(MainForm.CurDevInd).Total1ARDelay = myPODelay
                                    Else
                                        allGiDevices(MainForm.CurDevInd).Total2ARDelay = myPODelay
                                    End If
                                Else
                                    Console.WriteLine("Data Field #1 is missing")
                                    Exit Function
                                End If
                            Else
                                Console.WriteLine("Command is not: T,1,I, or T,2,I")
                            End If
                        Else
                            Console.WriteLine("Delimiter ':' is missing")
                        End If
                    Else
                        Console.WriteLine("Wrong number of arguments")
                    End If
                Case "a"
                    If myCommandInfo.NumOfArg = 3 Then

                        myNumOfExpectedParameters = 1
                        j = InStr(Reply, Tmp_string)
                        If j > 0 Then
                            Tmp_string1 = Microsoft.VisualBasic.Left(Reply, j - 1)
                            If Tmp_string1 = "T1A" Or Tmp_string1 = "T2A" Then
                                myPODelay = Mid(Reply, j + 1)
                                If Len(myPODelay) > 0 Then
                                    k = k + 1
                                    ' Same rule as in the set reply: zero or non-numeric text
                                    ' gives False and any other number gives True, so T1A:2 turns
                                    ' auto-reset on.
                                    If (Val(myPODelay)) = 0 Then
                                        myRunTotal = False
                                    Else
                                        myRunTotal = True
                                    End If
                                    If TotalAddress = 1 Then
                                        allGiDevices(MainForm.CurDevInd).Total1AutoResetMode = myRunTotal
                                    Else
                                        allGiDevices(MainForm.CurDevInd).Total2AutoResetMode = myRunTotal
                                    End If

                                Else
                                    Console.WriteLine("Data Field #1 is missing")
                                    Exit Function
                                End If
                            Else
                                Console.WriteLine("Command is not: T,1,A, or T,2,A")

                            End If
                        Else
                            Console.WriteLine("Delimiter ':' is missing")
                        End If
                    Else
                        Console.WriteLine("Wrong number of arguments")
                    End If
                Case "l"
                    If myCommandInfo.NumOfArg = 2 Or myCommandInfo.NumOfArg = 3 Then

                        myNumOfExpectedParameters = 1
                        j = InStr(Reply, Tmp_string)
                        If j > 0 Then
                            Tmp_string1 = Microsoft.VisualBasic.Left(Reply, j - 1)
                            If Tmp_string1 = "T1L" Or Tmp_string1 = "T2L" Then
                                myPODelay = Mid(Reply, j + 1)
                                If Len(myPODelay) > 0 Then
                                    k = k + 1
                                    ' A non-zero value locks the totalizer. On the panel, the
                                    ' check box mirrors the lock and Button1 is enabled only while
                                    ' unlocked, so T2L:1 checks the box and disables the button.
                                    If (Val(myPODelay)) = 0 Then
                                        myRunTotal = False
                                    Else
                                        myRunTotal = True
                                    End If
                                    If TotalAddress = 1 Then
                                        allGiDevices(MainForm.CurDevInd).Total1Locked = myRunTotal
                                        If Not I_am_in_Total1 Then
                                            If (Val(myPODelay)) = 0 Then
                                                Total1Panel.GetInstance().CheckBox1.Checked = myRunTotal
                                                Total1Panel.GetInstance().Button1.Enabled = True
                                            Else
                                                Total1Panel.GetInstance().CheckBox1.Checked = myRunTotal
                                                Total1Panel.GetInstance().Button1.Enabled = False
                                            End If
                                        End If

                                    Else
                                        allGiDevices(MainForm.CurDevInd).Total2Locked = myRunTotal
                                        If Not I_am_in_Total2 Then
                                            If (Val(myPODelay)) = 0 Then
                                                Total2Panel.GetInstance().CheckBox1.Checked = False
                                                Total2Panel.GetInstance().Button1.Enabled = True
                                            Else
                                                Total2Panel.GetInstance().CheckBox1.Checked = True
                                                Total2Panel.GetInstance().Button1.Enabled = False
                                            End If
                                        End If


                                    End If
                                Else
                                    Console.WriteLine("Data Field #1 is missing")
                                    Exit Function
                                End If
                            Else
                                Console.WriteLine("Command is not: T,1,M, or T,2,M")
                            End If
                        Else
                            Console.WriteLine("Delimiter ':' is missing")
                        End If

                    Else
                        Console.WriteLine("Wrong number of arguments")
                    End If
                Case "z"
                    If myCommandInfo.NumOfArg = 2 Then
                        myNumOfExpectedParameters = 0
                        ' A bare T1Z or T2Z acknowledges the reset. The stored and shown readings
                        ' become 0.0, k stays 0 and, with 0 expected, the function returns True.
                        If Reply = "T1Z" Or Reply = "T2Z" Then
                            If TotalAddress = 1 Then
                                allPiDevices(MainForm.CurDevInd).Total1Reading = "0.0"
                                If Not I_am_in_Total1 Then
                                    Total1Panel.GetInstance().lblToalReading.Text = "0.0"
                                End If
                            Else
                                allPiDevices(MainForm.CurDevInd).Total2Reading = "0.0"
                                If Not I_am_in_Total2 Then
                                    Total2Panel.GetInstance().lblToalReading.Text = "0.0"
                                End If
                            End If
                        Else
                            j = InStr(Reply, Tmp_string)
                            If j > 0 Then
                                Tmp_string1 = Microsoft.VisualBasic.Left(Reply, j - 1)
                                If Tmp_string1 = "T1Z" Or Tmp_string1 = "T2Z" Then
                                    myPODelay = Mid(Reply, j + 1)
                                    If Len(myPODelay) > 0 Then
                                        ' Only LOCKED is reported to the user, in red, through the
                                        ' UserInterfaceData event. Any non-empty text after the
                                        ' colon raises k to 1, which no longer matches the 0
                                        ' expected, so T1Z:LOCKED returns False.
                                        If myPODelay = "LOCKED" Then
                                            If TotalAddress = 1 Then
                                                RaiseEvent UserInterfaceData("DisplayStatus", "Can Not Reset! Totalizer #1 is LOCKED", Color.Red)
                                            Else
                                                RaiseEvent UserInterfaceData("DisplayStatus", "Can Not Reset! Totalizer #2 is LOCKED", Color.Red)
                                            End If
                                        End If
                                        k = k + 1
                                    Else
                                        Console.WriteLine("Argument#1 is missing")
                                        Exit Function
                                    End If
                                Else
                                    Console.WriteLine("Command is not: PA,E or PA,D")
                                    Exit Function
                                End If
                            Else
                                Console.WriteLine("Delimiter ':' is missing")
                                Exit Function
                            End If
                        End If
                    Else
                        Console.WriteLine("Wrong number of arguments")
                    End If
                Case "b"
                    If myCommandInfo.NumOfArg = 2 Then
                        myNumOfExpectedParameters = 0
                        ' A bare T1B or T2B sets the panel's RestoreCompleted flag. For totalizer
                        ' 1, the panel's Timer1 is also started.
                        If Reply = "T1B" Or Reply = "T2B" Then
                            If TotalAddress = 1 Then
                                If Not I_am_in_Total1 Then 'this is backup verification process
                                    Total1Panel.GetInstance().RestoreCompleted = True
                                    Total1Panel.GetInstance().Timer1.Start()
                                End If
                            Else
                                If Not I_am_in_Total2 Then
                                    Total2Panel.GetInstance().RestoreCompleted = True

                                End If
                            End If
                        Else
                            j = InStr(Reply, Tmp_string)
                            If j > 0 Then
                                Tmp_string1 = Microsoft.VisualBasic.Left(Reply, j - 1)
                                If Tmp_string1 = "T1B" Or Tmp_string1 = "T2B" Then
                                    myPODelay = Mid(Reply, j + 1)
                                    If Len(myPODelay) > 0 Then
                                        ' As with reset, LOCKED is reported in red. Any suffix
                                        ' leaves the result False, because k becomes 1 against 0
                                        ' expected.
                                        If myPODelay = "LOCKED" Then
                                            If TotalAddress = 1 Then
                                                RaiseEvent UserInterfaceData("DisplayStatus", "Can Not Restore! Totalizer #1 is LOCKED", Color.Red)
                                            Else
                                                RaiseEvent UserInterfaceData("DisplayStatus", "Can Not Restore! Totalizer #2 is LOCKED", Color.Red)
                                            End If
                                        End If
                                        k = k + 1
                                    Else
                                        Console.WriteLine("Argument#1 is missing")
                                        Exit Function
                                    End If
                                Else
                                    Console.WriteLine("Command is not: PA,E or PA,D")
                                    Exit Function
                                End If
                            Else
                                Console.WriteLine("Delimiter ':' is missing")
                                Exit Function
                            End If
                        End If
                    Else
                        Console.WriteLine("Wrong number of arguments")
                    End If


            End Select
        Else
            Console.WriteLine("Wrong value of arguments #0")
        End If

        ' Success requires the counted fields to match exactly the expected count set by the
        ' chosen case.
        If k = myNumOfExpectedParameters Then
            Process_T_Message = True
        End If

    End Function

End Class
