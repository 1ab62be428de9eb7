' Handles the meter settings grids (engineering-unit combo boxes and totalizer and alarm toggle
' buttons) and the Tools and Commands menu items. Single-device handlers read element 0 of each
' control array, compare it with the cached state in ComPorts.allGiDevices(CurDevInd), and queue a
' text command at once through ComPorts.SendComandToTxQueue. All-devices handlers instead derive a
' grid row from the focused control's TabIndex, map it to a device through AllPIDevIndexes, and
' only fill the AllPI_* fields and set a request flag. Most menu items first make sure UserPort1
' is open, queue preparatory commands, and then show a modal dialog, often after a warning box.
' The data-log toggle and the utility-port (UserPort2) timers keep their own state in fields
' shared across calls.
Option Explicit On


Imports System.Math
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.IO


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer


    ''' <summary>
    ''' Counts utility-port receive timeouts since the last reset. tmrUtilRxTimeOut_Tick adds one
    ''' per timeout and sets it back to zero once it reaches savedNumOfErrors.
    ''' </summary>
    Public UtilCommErrorCounter As Integer
    ''' <summary>
    ''' Each setting kind (TM1, TM2, EU, Alm, TAlm, PAlm) has one pending-request record spread over
    ''' these fields. _Index is the device index into ComPorts.allGiDevices, _RawIndex the grid row,
    ''' the str..._Address field the device's RS845Address, _Value the new setting, and _Request the
    ''' flag. A second click of the same kind before the request is consumed overwrites the first.
    ''' </summary>
    Friend AllPI_TM1_Index As Integer
    Friend AllPI_TM2_Index As Integer
    Friend AllPI_EU_Index As Integer
    Friend AllPI_Alm_Index As Integer
    Friend AllPI_TAlm_Index As Integer
    Friend AllPI_PAlm_Index As Integer
    Friend AllPI_TM1_Value As String
    Friend AllPI_TM2_Value As String
    Friend AllPI_EU_Value As String

    Friend AllPI_Alm_Value As String
    Friend AllPI_TAlm_Value As String
    Friend AllPI_PAlm_Value As String
    Public strAllPI_TM1_Address As String
    Public strAllPI_TM2_Address As String
    Public strAllPI_EU_Address As String
    Public strAllPI_Alm_Address As String
    Public strAllPI_TAlm_Address As String
    Public strAllPI_PAlm_Address As String
    ''' <summary>
    ''' Every all-devices handler sets these flags only after the index, address and value fields of
    ''' the same kind have been written.
    ''' </summary>
    Friend AllPI_TM1_Request As Boolean
    Friend AllPI_TM2_Request As Boolean
    Friend AllPI_EU_Request As Boolean
    Friend AllPI_Alm_Request As Boolean
    Friend AllPI_TAlm_Request As Boolean
    Friend AllPI_PAlm_Request As Boolean
    ''' <summary>
    ''' This is the grid row computed from TabIndex, before it is translated through AllPIDevIndexes
    ''' into the _Index device number.
    ''' </summary>
    Friend AllPI_TM1_RawIndex As Integer
    Friend AllPI_TM2_RawIndex As Integer
    Friend AllPI_EU_RawIndex As Integer
    Friend AllPI_Alm_RawIndex As Integer
    Friend AllPI_TAlm_RawIndex As Integer
    Friend AllPI_PAlm_RawIndex As Integer

    ''' <summary>
    ''' Set True only when the user confirms in SetSpanToolStripMenuItem_Click, just before the span
    ''' commands are queued. Nothing in this file clears it.
    ''' </summary>
    Friend SetSpanActive As Boolean
    ''' <summary>
    ''' Captured in DRC_Tuning from the cached volumetric flow units just before "u,%FS" is queued,
    ''' so it holds the units in effect before the switch.
    ''' </summary>
    Friend EU_Hold As String
    ''' <summary>
    ''' Empty when the all-devices EU selection is an ordinary list entry (index below 46). It is
    ''' "USER" when the index is 46 or above.
    ''' </summary>
    Friend EU_All_PI_Command As String
    Friend ADCRefCalActive As Boolean

    ''' <summary>
    ''' Arrays declared with bound 64 hold 65 elements (0 to 64). The single-device handlers read
    ''' only element 0, and the all-devices handlers index them by grid row.
    ''' </summary>
    Friend cboEngUnit(64) As ComboBox
    Friend cboVolEngUnit(64) As ComboBox
    Friend cboTempEngUnit(64) As ComboBox
    Friend cboPresEngUnit(64) As ComboBox
    Friend MixtureActive As Boolean

    ''' <summary>
    ''' The open data log is held by this stream and its writer DRCsw. Both are valid only while
    ''' DRCLogFileOpened is True, and OpenCloseDataLogFile is the only code here that opens or
    ''' closes them.
    ''' </summary>
    Friend DRCLogStream As System.IO.Stream
    Friend DRCLogFileOpened As Boolean
    Friend DRCLogFileName As String
    Friend DRCsw As System.IO.StreamWriter

    ''' <summary>
    ''' SelectedIndex is -1 when nothing is selected, so that case is skipped. Only entries 0 to 43
    ''' can be sent. Because the text is compared with the cached VolFlowUnits, re-selecting the
    ''' unit the device already reports queues nothing.
    ''' </summary>
    Private Sub cboEngUnit_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        If cboEngUnit(0).SelectedIndex >= 0 Then
            If cboEngUnit(0).SelectedIndex < 44 Then
                If cboEngUnit(0).SelectedItem.ToString() <> ComPorts.allGiDevices(CurDevInd).VolFlowUnits Then
                    ComPorts.SendComandToTxQueue("u," + cboEngUnit(0).SelectedItem.ToString())
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works like the flow-unit handler but allows entries 0 to 15 and sends "vu,". It also
    ''' compares against the cached VolFlowUnits.
    ''' </summary>
    Private Sub cboVolEngUnit_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        If cboVolEngUnit(0).SelectedIndex >= 0 Then
            If cboVolEngUnit(0).SelectedIndex < 16 Then
                If cboVolEngUnit(0).SelectedItem.ToString() <> ComPorts.allGiDevices(CurDevInd).VolFlowUnits Then
                    ComPorts.SendComandToTxQueue("vu," + cboVolEngUnit(0).SelectedItem.ToString())
                End If
            End If

        End If
    End Sub

    Private Sub cboTempEngUnit_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Dim strTempUnit As String
        If cboTempEngUnit(0).SelectedIndex >= 0 Then
            If cboTempEngUnit(0).SelectedIndex < 4 Then
                ' Only the first character of the item text is compared and sent. For example, an
                ' item whose text starts with K queues "tu,K" when TemperatureUnits is not "K".
                strTempUnit = Microsoft.VisualBasic.Left(cboTempEngUnit(0).SelectedItem.ToString(), 1)
                If strTempUnit <> ComPorts.allGiDevices(CurDevInd).TemperatureUnits Then
                    ComPorts.SendComandToTxQueue("tu," + strTempUnit)
                End If
            End If
        End If
    End Sub
    Private Sub cboPresEngUnit_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        If cboPresEngUnit(0).SelectedIndex >= 0 Then
            ' Entries 0 to 14 are accepted and compared against the cached PressureUnits before
            ' "pu," is queued.
            If cboPresEngUnit(0).SelectedIndex < 15 Then
                If (cboPresEngUnit(0).SelectedItem.ToString() <> ComPorts.allGiDevices(CurDevInd).PressureUnits) Then
                    ComPorts.SendComandToTxQueue("pu," + cboPresEngUnit(0).SelectedItem.ToString)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Records an engineering-unit request for one row of the all-devices grid instead of sending
    ''' it. The row comes from whichever control has focus, not from sender, so the combo must still
    ''' hold focus when the event fires.
    ''' </summary>
    Private Sub cboEngUnit_All_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Dim TmpControl As Control
        Dim TestIndex As Integer
        Dim strTempUnit As String = " "
        Dim Devindex As Integer

        TmpControl = FindFocussedControl(Me)
        'Testing tabindex In order of controls on each MeterInitTab page. The lowest TabIndex value controls must go to the InitTab 1
        'and so on until the highest TabIndexes are assigned to highest InitTab
        If TmpControl.TabIndex >= 50 Then
            ' Integer "/" yields a Double that is rounded half-to-even on assignment, so TestIndex
            ' is exact only when TabIndex sits on the stride of 4. Like the sibling handlers, this
            ' handler subtracts the same base it tests.
            TestIndex = (TmpControl.TabIndex - 50) / 4
            ' Leaving before any AllPI_EU field is written means an empty selection never
            ' overwrites a pending EU request.
            If cboEngUnit(TestIndex).SelectedIndex < 0 Then Exit Sub
            ' AllPIDevIndexes turns a grid row into an index into ComPorts.allGiDevices.
            ' GasMixtureToolStripMenuItem_Click resets all 64 entries to -1 before
            ' SyncAllActiveDev runs.
            Devindex = AllPIDevIndexes(TestIndex)
            AllPI_EU_Index = Devindex
            AllPI_EU_RawIndex = TestIndex
            strAllPI_EU_Address = ComPorts.allGiDevices(Devindex).RS845Address
            ' Entries below 46 are requested only when they differ from the cached units. Entries
            ' 46 and above are always requested and tagged "USER", even if the text already
            ' matches.
            If cboEngUnit(TestIndex).SelectedIndex < 46 Then
                If cboEngUnit(TestIndex).SelectedItem.ToString() <> ComPorts.allGiDevices(Devindex).VolFlowUnits Then
                    AllPI_EU_Value = cboEngUnit(TestIndex).SelectedItem.ToString()
                    EU_All_PI_Command = ""
                    AllPI_EU_Request = True

                End If
            Else
                AllPI_EU_Value = cboEngUnit(TestIndex).SelectedItem.ToString()
                EU_All_PI_Command = "USER"
                AllPI_EU_Request = True
            End If

        End If
    End Sub

    ''' <summary>
    ''' The button text is read as the current state, and the opposite is sent: "D" queues "t,1,E",
    ''' and any other text queues "t,1,D". Only element 0 of Tot1OnOff is used.
    ''' </summary>
    Private Sub Tot1_OnOff_Click(sender As System.Object, e As System.EventArgs)
        If Tot1OnOff(0).Text = "D" Then
            ComPorts.SendComandToTxQueue("t,1,E")
        Else
            ComPorts.SendComandToTxQueue("t,1,D")
        End If
    End Sub

    Private Sub Tot2_OnOff_Click(sender As System.Object, e As System.EventArgs)
        If Tot2OnOff(0).Text = "D" Then
            ComPorts.SendComandToTxQueue("t,2,E")
        Else
            ComPorts.SendComandToTxQueue("t,2,D")
        End If
    End Sub
    ''' <summary>
    ''' The three alarm buttons follow the same pattern with "fa", "ta" and "pa". None of them
    ''' carries a totalizer number.
    ''' </summary>
    Private Sub Alm_OnOff_Click(sender As System.Object, e As System.EventArgs)
        If AlmOnOff(0).Text = "D" Then
            ComPorts.SendComandToTxQueue("fa,E")
        Else
            ComPorts.SendComandToTxQueue("fa,D")
        End If

    End Sub

    Private Sub TAlm_OnOff_Click(sender As System.Object, e As System.EventArgs)
        If TAlmOnOff(0).Text = "D" Then
            ComPorts.SendComandToTxQueue("ta,E")
        Else
            ComPorts.SendComandToTxQueue("ta,D")
        End If

    End Sub
    Private Sub PAlm_OnOff_Click(sender As System.Object, e As System.EventArgs)
        If PAlmOnOff(0).Text = "D" Then
            ComPorts.SendComandToTxQueue("pa,E")
        Else
            ComPorts.SendComandToTxQueue("pa,D")
        End If

    End Sub

    ''' <summary>
    ''' Queues nothing. It stores the opposite of the row's button text in AllPI_TM1_Value and
    ''' raises AllPI_TM1_Request. Unlike the EU handler, there is no selection check before the
    ''' fields are written.
    ''' </summary>
    Private Sub Tot1_OnOff_All_Click(sender As System.Object, e As System.EventArgs)
        Dim TmpControl As Control
        Dim Devindex As Integer
        Dim TestIndex As Integer
        TmpControl = FindFocussedControl(Me)
        'Testing tabindex In order of controls on each MeterInitTab page. The lowest TabIndex value controls must go to the InitTab 1
        'and so on until the highest TabIndexes are assigned to highest InitTab
        If TmpControl.TabIndex >= 51 Then
            ' Totalizer 1 buttons use base 51 and the same stride of 4. For example, TabIndex 59
            ' gives (59-51)/4 = 2, which is row 2.
            TestIndex = (TmpControl.TabIndex - 51) / 4
            Devindex = AllPIDevIndexes(TestIndex)
            AllPI_TM1_Index = Devindex
            AllPI_TM1_RawIndex = TestIndex
            strAllPI_TM1_Address = ComPorts.allGiDevices(Devindex).RS845Address
            If Tot1OnOff(TestIndex).Text = "D" Then
                AllPI_TM1_Value = "E"
            Else
                AllPI_TM1_Value = "D"
            End If
            AllPI_TM1_Request = True
        Else

        End If

    End Sub

    Private Sub Tot2_OnOff_All_Click(sender As System.Object, e As System.EventArgs)
        Dim TmpControl As Control
        Dim Devindex As Integer
        Dim TestIndex As Integer
        TmpControl = FindFocussedControl(Me)
        'Testing tabindex In order of controls on each MeterInitTab page. The lowest TabIndex value controls must go to the InitTab 1
        'and so on until the highest TabIndexes are assigned to highest InitTab
        If TmpControl.TabIndex >= 52 Then
            ' Base 52. For example, TabIndex 56 gives (56-52)/4 = 1, which is row 1.
            TestIndex = (TmpControl.TabIndex - 52) / 4
            Devindex = AllPIDevIndexes(TestIndex)
            AllPI_TM2_Index = Devindex
            AllPI_TM2_RawIndex = TestIndex
            strAllPI_TM2_Address = ComPorts.allGiDevices(Devindex).RS845Address
            If Tot2OnOff(TestIndex).Text = "D" Then
                AllPI_TM2_Value = "E"
            Else
                AllPI_TM2_Value = "D"
            End If
            AllPI_TM2_Request = True
        Else

        End If

    End Sub

    Private Sub Alm_OnOff_All_Click(sender As System.Object, e As System.EventArgs)
        Dim TmpControl As Control
        Dim Devindex As Integer
        Dim TestIndex As Integer
        TmpControl = FindFocussedControl(Me)
        'Testing tabindex In order of controls on each MeterInitTab page. The lowest TabIndex value controls must go to the InitTab 1
        'and so on until the highest TabIndexes are assigned to highest InitTab
        If TmpControl.TabIndex >= 53 Then
            ' Base 53. For example, TabIndex 61 gives (61-53)/4 = 2, which is row 2.
            TestIndex = (TmpControl.TabIndex - 53) / 4
            Devindex = AllPIDevIndexes(TestIndex)
            AllPI_Alm_Index = Devindex
            AllPI_Alm_RawIndex = TestIndex
            strAllPI_Alm_Address = ComPorts.allGiDevices(Devindex).RS845Address
            If AlmOnOff(TestIndex).Text = "D" Then
                AllPI_Alm_Value = "E"
            Else
                AllPI_Alm_Value = "D"
            End If
            AllPI_Alm_Request = True
        Else

        End If

    End Sub

    Private Sub TAlm_OnOff_All_Click(sender As System.Object, e As System.EventArgs)
        Dim TmpControl As Control
        Dim Devindex As Integer
        Dim TestIndex As Integer
        TmpControl = FindFocussedControl(Me)
        'Testing tabindex In order of controls on each MeterInitTab page. The lowest TabIndex value controls must go to the InitTab 1
        'and so on until the highest TabIndexes are assigned to highest InitTab
        If TmpControl.TabIndex >= 54 Then
            ' Base 54. For example, TabIndex 62 gives (62-54)/4 = 2, which is row 2.
            TestIndex = (TmpControl.TabIndex - 54) / 4
            Devindex = AllPIDevIndexes(TestIndex)
            AllPI_TAlm_Index = Devindex
            AllPI_TAlm_RawIndex = TestIndex
            strAllPI_TAlm_Address = ComPorts.allGiDevices(Devindex).RS845Address
            If TAlmOnOff(TestIndex).Text = "D" Then
                AllPI_TAlm_Value = "E"

            Else
                AllPI_TAlm_Value = "D"
            End If
            AllPI_TAlm_Request = True
        Else

        End If

    End Sub
    Private Sub PAlm_OnOff_All_Click(sender As System.Object, e As System.EventArgs)
        Dim TmpControl As Control
        Dim Devindex As Integer
        Dim TestIndex As Integer
        TmpControl = FindFocussedControl(Me)
        'Testing tabindex In order of controls on each MeterInitTab page. The lowest TabIndex value controls must go to the InitTab 1
        'and so on until the highest TabIndexes are assigned to highest InitTab
        If TmpControl.TabIndex >= 55 Then
            ' Base 55. For example, TabIndex 63 gives (63-55)/4 = 2, which is row 2.
            TestIndex = (TmpControl.TabIndex - 55) / 4
            Devindex = AllPIDevIndexes(TestIndex)
            AllPI_PAlm_Index = Devindex
            AllPI_PAlm_RawIndex = TestIndex
            strAllPI_PAlm_Address = ComPorts.allGiDevices(Devindex).RS845Address
            If PAlmOnOff(TestIndex).Text = "D" Then
                AllPI_PAlm_Value = "E"

            Else
                AllPI_PAlm_Value = "D"
            End If

            AllPI_PAlm_Request = True
        Else

        End If

    End Sub


    ''' <summary>
    ''' Clicking this item runs no code.
    ''' </summary>
    Private Sub SetPointToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles SetPointToolStripMenuItem.Click

    End Sub

    ''' <summary>
    ''' Commands > Global: the command goes to every meter on the bus at once, at the broadcast
    ''' address 00 (ProcessTxQueue); no meter answers it. The Global*Request value repaints the
    ''' matching buttons of the all-devices table on its next update.
    ''' </summary>
    Private Sub SendGlobalCommand(ByVal Command As String)
        ' This is the port start-up sequence repeated across the menu handlers: open the port,
        ' mark it ready to transmit, then refresh the settings and status displays. PortOpen takes
        ' the return value of OpenComPort, so if that returns False the next command tries to open
        ' the port again.
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ' The command text and flag are stored before the command is queued. The all-devices table
        ' then knows which global command to reflect even if the queue sends it at once.
        AllPI_Glob_Command = Command
        AllPI_Glob_Request = True
        ComPorts.SendComandToTxQueue(Command)
    End Sub
    ' Flow Alarm > Enable / Disable
    Private Sub EnableToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EnableToolStripMenuItem.Click
        ' Each enable/disable menu pair writes "E" or "D" to its own Global*Request field before
        ' the broadcast.
        GlobalAlarmRequest = "E"
        SendGlobalCommand("fa,E")
    End Sub
    Private Sub DisableToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles DisableToolStripMenuItem2.Click
        GlobalAlarmRequest = "D"
        SendGlobalCommand("fa,D")
    End Sub
    ' Temp. Alarm > Enable / Disable
    Private Sub EnableToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles EnableToolStripMenuItem1.Click
        GlobalTAlarmRequest = "E"
        SendGlobalCommand("ta,E")
    End Sub
    Private Sub DisableToolStripMenuItem3_Click(sender As System.Object, e As System.EventArgs) Handles DisableToolStripMenuItem3.Click
        GlobalTAlarmRequest = "D"
        SendGlobalCommand("ta,D")
    End Sub
    ' Pres. Alarm > Enable / Disable
    Private Sub EnableToolStripMenuItem2_Click(sender As System.Object, e As System.EventArgs) Handles EnableToolStripMenuItem2.Click
        GlobalPAlarmRequest = "E"
        SendGlobalCommand("pa,E")
    End Sub
    Private Sub DisableToolStripMenuItem4_Click(sender As System.Object, e As System.EventArgs) Handles DisableToolStripMenuItem4.Click
        GlobalPAlarmRequest = "D"
        SendGlobalCommand("pa,D")
    End Sub
    ' Totalizer #1 > Enable / Disable
    Private Sub RunToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RunToolStripMenuItem.Click
        GlobalTotalizerRequest = "E"
        SendGlobalCommand("t,1,E")
    End Sub
    Private Sub StopToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles StopToolStripMenuItem.Click
        GlobalTotalizerRequest = "D"
        SendGlobalCommand("t,1,D")
    End Sub
    ' Totalizer #2 > Enable (DisableToolStripMenuItem) / Disable (ManualOnToolStripMenuItem)
    Private Sub DisableToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DisableToolStripMenuItem.Click
        GlobalTotalizer2Request = "E"
        SendGlobalCommand("t,2,E")
    End Sub
    Private Sub ManualOnToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ManualOnToolStripMenuItem.Click
        GlobalTotalizer2Request = "D"
        SendGlobalCommand("t,2,D")
    End Sub
    ' SS Relay > Disable / Manual On (relay modes 0 and 15 of OptOutPanel)
    Private Sub DisableToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles DisableToolStripMenuItem1.Click
        ' The relay items set no Global*Request field, so only the broadcast command itself is
        ' recorded and queued.
        SendGlobalCommand("r,D")
    End Sub
    Private Sub ManualOnToolStripMenuItem1_Click(sender As System.Object, e As System.EventArgs) Handles ManualOnToolStripMenuItem1.Click
        SendGlobalCommand("r,M")
    End Sub

    ''' <summary>
    ''' Sets MixtureActive, makes sure the port is open, then resets rows 0 to 63 of AllPIDevIndexes
    ''' to -1. SyncAllActiveDev is called after the reset, so it starts from an empty row mapping.
    ''' </summary>
    Private Sub GasMixtureToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Dim I As Integer
        MixtureActive = True
        If Not (UserPort1.PortOpen) Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)

        End If
        For I = 0 To 63
            AllPIDevIndexes(I) = -1
        Next
        SyncAllActiveDev()

    End Sub

    Private Sub SetSpanToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs)
        Dim TmpStrg As String
        Dim gg As Double
        Dim answer As MsgBoxResult
        gg = 100.0
        TmpStrg = "WARNING: Proceeding with this may cause loosing of the device original Calibration Parameters for Primary Gas Table " + vbNewLine + "Do You Want to perform Primary Gas Table Initialization?"
        If Not (UserPort1.PortOpen) Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ' DefaultButton2 makes Cancel the default, so pressing Enter does not start the
        ' initialization.
        answer = MsgBox(TmpStrg, MsgBoxStyle.Information Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, "Click [OK] to Proceed, [Cancel] to Quit")
        ' The three commands are queued in order, and only after OK. The dialog's timer is set up
        ' before ShowDialog because ShowDialog blocks until the dialog closes.
        If answer = MsgBoxResult.Ok Then
            SetSpanActive = True
            ComPorts.SendComandToTxQueue("mw,1000,1")
            ComPorts.SendComandToTxQueue("write,9,19870707")
            ComPorts.SendComandToTxQueue("mr,20")
            SetSpanForm.Timer1.Enabled = True
            SetSpanForm.Timer1.Interval = 750
            SetSpanForm.Timer1.Start()
            SetSpanForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' The EE_Access_Active flag is raised before the modal dialog opens and is not cleared here.
    ''' </summary>
    Private Sub EEMemoryAccessToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles EEMemoryAccessToolStripMenuItem.Click
        If Not (UserPort1.PortOpen) Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        EE_Access.EE_Access_Active = True
        EE_Access.ShowDialog()
    End Sub

    Private Sub HWRS485AddressToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles HWRS485AddressToolStripMenuItem.Click
        Dim TmpStrg As String
        Dim gg As Double
        Dim answer As MsgBoxResult
        gg = 100.0
        TmpStrg = "WARNING: Make sure only one DPM Flow Meter which address is beeing searched or changed is connected to RS-485 bus!" + vbNewLine + _
            "If more than one Devices are connected to the RS-485 bus you may assign the same address" + vbNewLine + _
            "  to multiple devices. This will create collision during communication and destroy functionality of the RS-485 bus!" + vbNewLine + _
            "Do You have only One DPM Flow Meter connected to the RS-485 bus?"
        If Not (UserPort1.PortOpen) Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        answer = MsgBox(TmpStrg, MsgBoxStyle.Information Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, "Click [OK] to Proceed, [Cancel] to Quit")
        ' The current device's address is copied into both strCurrentAddress and
        ' HW_RS485Find.AddressHold before the search dialog opens.
        If answer = MsgBoxResult.Ok Then
            strCurrentAddress = ComPorts.allGiDevices(CurDevInd).RS845Address
            HW_RS485Find.AddressHold = ComPorts.allGiDevices(CurDevInd).RS845Address
            HW_RS485Find.ShowDialog()
        End If
    End Sub

    Private Sub ReadFlowToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ReadFlowToolStripMenuItem.Click
        If Not (UserPort1.PortOpen) Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        ' This is the only command this item queues. Any reply is handled by the receive path, not
        ' here.
        ComPorts.SendComandToTxQueue("f")
    End Sub

    Private Sub DRCTuningToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles DRCTuningToolStripMenuItem.Click
        DRC_Tuning()

    End Sub

    ''' <summary>
    ''' The "di" command and the twelve reads mr,222 through mr,233 are queued before the warning
    ''' box, so they are sent whichever button the user picks. Only the OK path queues "mw,1000,1",
    ''' switches units to "%FS" and opens DRC_Form.
    ''' </summary>
    Private Sub DRC_Tuning()
        Dim TmpStrg As String
        Dim answer As MsgBoxResult
        TmpStrg = "WARNING: Proceeding with this may cause loosing of the Meter original Dynamic Response Compensation [DRC] Parameters!" + vbNewLine + "Do You Want to Edit DRC Parameters?"
        If Not (UserPort1.PortOpen) Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ComPorts.SendComandToTxQueue("di")
        ComPorts.SendComandToTxQueue("mr,222")
        ComPorts.SendComandToTxQueue("mr,223")
        ComPorts.SendComandToTxQueue("mr,224")
        ComPorts.SendComandToTxQueue("mr,225")
        ComPorts.SendComandToTxQueue("mr,226")
        ComPorts.SendComandToTxQueue("mr,227")
        ComPorts.SendComandToTxQueue("mr,228")
        ComPorts.SendComandToTxQueue("mr,229")
        ComPorts.SendComandToTxQueue("mr,230")
        ComPorts.SendComandToTxQueue("mr,231")
        ComPorts.SendComandToTxQueue("mr,232")
        ComPorts.SendComandToTxQueue("mr,233")

        answer = MsgBox(TmpStrg, MsgBoxStyle.Information Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, "Click [OK] to Proceed, [Cancel] to Quit")

        If answer = MsgBoxResult.Ok Then
            ' DRC_Form's flags and mode are reset before every ShowDialog, so state left by a
            ' previous tuning session does not carry into the new one.
            DRC_Form.GroupBox1.Enabled = True
            DRC_Form.blDRConHold = False
            DRC_Form.blDRC_Running = False
            DRC_Form.RadioButton1.Checked = True
            DRC_Form.Timer1.Interval = 500
            DRC_Form.blDRC_AUTO = False
            DRC_Form.blDRC_GotToTheEnd = False
            ComPorts.SendComandToTxQueue("mw,1000,1")
            DRC_Form.Timer1.Start()
            ' Units are read from the cached device record before "u,%FS" is queued. EU_Hold
            ' therefore keeps the units in use before tuning.
            EU_Hold = ComPorts.allGiDevices(CurDevInd).VolFlowUnits
            ComPorts.SendComandToTxQueue("u,%FS")
            DRC_Form.ReadyToReadEE = False
            DRC_Form.ShowDialog()
        End If

    End Sub

    Private Sub ToolStripMenuItem3_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripMenuItem3.Click
        OpenCloseDataLogFile()

    End Sub

    ''' <summary>
    ''' Toggles the communication data log on DRCLogFileOpened. The first call asks for a file and
    ''' opens a writer. The next call closes the writer and stream and restores the menu text.
    ''' </summary>
    Private Sub OpenCloseDataLogFile()
        Dim TmpString As String
        Dim StrPos As Integer
        Dim DlogFileName As String
        Dim holder As String

        Dim DataLogFile As New SaveFileDialog
        Dim TmpString2 As String = "/"
        If DRCLogFileOpened = False Then
            DataLogFile.Filter = "Communication Data Log Files (*.CDL)|*.cdl|All Files (*.*)|*.*"
            DataLogFile.FilterIndex = 1
            DataLogFile.RestoreDirectory = True
            ' With a serial number the timestamp gets a leading underscore as a separator. Without
            ' one, the default name starts with the timestamp itself.
            If Len(ComPorts.allGiDevices(CurDevInd).SerialNumber) > 0 Then
                holder = Date.Now.ToString("_MM-dd-yyyy_HH-mm-ss")
            Else
                holder = Date.Now.ToString("MM-dd-yyyy_HH-mm-ss")
            End If
            TmpString = ComPorts.allGiDevices(CurDevInd).SerialNumber
            TmpString2 = TmpString

            ' NOW We find last : in TmpString2 and compose a final DlogFileName Chopping off 
            '  all before last : sign
            Do
                ' InStr returns 0 when no colon remains, which ends the loop, and each pass drops
                ' everything through the first colon. For example, "A:B:C" becomes "B:C", then
                ' "C", then stops. The default name is then "C_MM-dd-yyyy_HH-mm-ss_DataLog".
                StrPos = InStr(TmpString2, ":")
                If StrPos Then
                    TmpString2 = Mid(TmpString2, StrPos + 1)
                End If
            Loop While StrPos

            TmpString = TmpString2

            DataLogFile.FileName = TmpString + holder + "_DataLog"
            If DataLogFile.ShowDialog() = DialogResult.OK Then
                Try
                    ' DRCLogFileOpened, DRCLogFileName and the menu text change only after the
                    ' writer has been created. If OpenFile throws, the exception message is shown
                    ' and the toggle stays in the closed state.
                    DRCLogStream = DataLogFile.OpenFile()
                    If Not (DRCLogStream Is Nothing) Then
                        DRCsw = New StreamWriter(DRCLogStream)
                        DRCLogFileName = DataLogFile.FileName
                        DRCLogFileOpened = True
                        ToolStripMenuItem3.Text = "Close Data Log File"
                    Else
                        MessageBox.Show("Error opening File: " + DataLogFile.FileName + "   Can not open!")
                    End If
                Catch Ex As Exception
                    MessageBox.Show(Ex.Message)

                End Try
            Else
            End If

        Else
            ' Closing the writer first flushes its buffered text into DRCLogStream. The stream is
            ' closed after it.
            DRCsw.Close()
            DRCLogStream.Close()
            ToolStripMenuItem3.Text = "Open Data Log File"
            DRCLogFileOpened = False
            DRCLogFileName = ""
        End If
    End Sub

    Private Sub ADCReferenceCalibrationToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ADCReferenceCalibrationToolStripMenuItem.Click
        Dim TmpStrg As String
        Dim answer As MsgBoxResult
        TmpStrg = "WARNING: Your ZFM’s ADC Reference was calibrated at the factory. There is no need" + vbNewLine + _
                    "to perform additional ADC Reference  calibration, unless EEPROM variables" + vbNewLine + _
                    "were accidentally changed or some PCB components were replaced.  " + vbNewLine + _
                    "Proceeding with this may cause loosing of the device original ADC Reference calibration!" + vbNewLine + _
                    "Do You Want to perform ADC Reference Calibration?"
        ' Unlike the other tools, the confirmation comes first, so the port is opened only when
        ' the user chooses OK.
        answer = MsgBox(TmpStrg, MsgBoxStyle.Information Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, "Click [OK] to Proceed, [Cancel] to Quit")
        If answer = MsgBoxResult.Ok Then
            If Not (UserPort1.PortOpen) Then
                UserPort1.PortOpen = UserPort1.OpenComPort
                UserPort1.ReadyToTransmit = True
                AccessForm("DisplayCurrentSettings", "", Color.Black)
                AccessForm("DisplayStatus", "", Color.Black)
            End If

            ADCRefCalActive = True
            ComPorts.SendComandToTxQueue("mw,1000,1")
            ComPorts.SendComandToTxQueue("write,9,10962")
            ComPorts.SendComandToTxQueue("write,4,Y")
            ' The calibration dialog's one-second timer is started before ShowDialog, which blocks
            ' until the dialog closes.
            ADCReferenceCal.Timer1.Interval = 1000
            ADCReferenceCal.Timer1.Start()     'enables display timer

            ADCReferenceCal.ShowDialog()

        End If
    End Sub

    ''' <summary>
    ''' "mw,1000,1" is queued before the warning, so it is sent even when the user cancels.
    ''' ReadyToReadEE is cleared only on OK, just before EditPGT opens.
    ''' </summary>
    Private Sub EditPrimaryGasTable()
        Dim TmpStrg As String
        Dim answer As MsgBoxResult
        TmpStrg = "WARNING: Proceeding with this may cause loosing of the Meter original Primary Gas Table Configuration Parameters!" + vbNewLine + "Do You Want to Edit Primary Gas Table Configuration Parameters?"
        If Not (UserPort1.PortOpen) Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        ComPorts.SendComandToTxQueue("mw,1000,1")

        answer = MsgBox(TmpStrg, MsgBoxStyle.Information Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, "Click [OK] to Proceed, [Cancel] to Quit")
        If answer = MsgBoxResult.Ok Then
            EditPGT.ReadyToReadEE = False
            EditPGT.ShowDialog()
        End If

    End Sub


    Private Sub ToolsMenuItemMGTRescaling_Click(sender As System.Object, e As System.EventArgs) Handles ToolsMenuItemMGTRescaling.Click
        Dim TmpStrg As String
        Dim answer As MsgBoxResult
        TmpStrg = "WARNING: Proceeding with this may cause change of the Instrument Main Gas Table Calibration and Configuration Parameters! Please be fully aware of the effect of the changes  you are going to make! " + vbNewLine + "Do You Want to Rescale Main Gas Table for different Gas or Flow Range?"
        If Not (UserPort1.PortOpen) Then
            UserPort1.PortOpen = UserPort1.OpenComPort
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        ' The five reads go into the queue ahead of the dialog, so their replies can arrive while
        ' the warning box is still open. MGTReconfiguration.ReadyToReadEE is reset only when the
        ' user proceeds.
        ComPorts.SendComandToTxQueue("mw,1000,1")
        ComPorts.SendComandToTxQueue("mr,1")
        ComPorts.SendComandToTxQueue("mr,2")
        ComPorts.SendComandToTxQueue("mr,20")
        ComPorts.SendComandToTxQueue("mr,21")
        ComPorts.SendComandToTxQueue("mr,22")

        answer = MsgBox(TmpStrg, MsgBoxStyle.Information Or MsgBoxStyle.OkCancel Or MsgBoxStyle.DefaultButton2, "Click [OK] to Proceed, [Cancel] to Quit")
        If answer = MsgBoxResult.Ok Then
            MGTReconfiguration.ReadyToReadEE = False
            MGTReconfiguration.ShowDialog()
        End If


    End Sub

    Private Sub UtilityPortSettingsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles UtilityPortSettingsToolStripMenuItem.Click
        UtilComPortSettings()

    End Sub

    ''' <summary>
    ''' The dialog is filled from UserPort2's current port, baud rate and handshake.
    ''' ParameterChanged is cleared before the modal dialog opens, so its value afterwards reflects
    ''' only changes made while the dialog was shown.
    ''' </summary>
    Private Sub UtilComPortSettings()
        'This is for utility port configuration

        MyUtilPortSettingsDialog.DisplayComPorts()
        MyUtilPortSettingsDialog.SelectComPort(UserPort2.SelectedPort.PortName)
        MyUtilPortSettingsDialog.SelectBitRate(UserPort2.SelectedPort.BaudRate)
        MyUtilPortSettingsDialog.SelectHandshaking(UserPort2.SelectedPort.Handshake)
        UserPort2.ParameterChanged = False
        MyUtilPortSettingsDialog.ShowDialog()

    End Sub

    Private Sub mnu_Commands_OpenUtilTerminal_Click(sender As System.Object, e As System.EventArgs) Handles mnu_Commands_OpenUtilTerminal.Click
        OpenUtilTerminalWindow()

    End Sub

    ''' <summary>
    ''' Polls for utility ports. Once UtilcomPortExists is True the timer stops itself, so the saved
    ''' port settings are applied once rather than on every tick. Polling resumes only if something
    ''' restarts the timer.
    ''' </summary>
    Private Sub tmrLookForUtilPortChanges_Tick(sender As System.Object, e As System.EventArgs) Handles tmrLookForUtilPortChanges.Tick
        'Check for a comPort.
        UtilComPorts.FindComPorts()

        'If an unknown com port has been added, ask the user for the required settings

        If UtilComPorts.UtilcomPortExists Then
            tmrLookForUtilPortChanges.Stop()
            DisplayStatus("Util COM port(s) found.", Color.Black)
            MyUtilPortSettingsDialog.DisplayComPorts()
            MyUtilPortSettingsDialog.SelectComPort(UserPort2.SavedPortName)
            MyUtilPortSettingsDialog.SelectBitRate(UserPort2.SavedBitRate)
            MyUtilPortSettingsDialog.SelectHandshaking(UserPort2.SavedHandshake)
            ' The saved name, bit rate, handshake, interface and monitor setting are applied
            ' together, and ParameterChanged is then set True to mark the port settings as
            ' changed.
            SetUtilPortParameters(UserPort2.SavedPortName, UserPort2.SavedBitRate, UserPort2.SavedHandshake, UserPort2.SavedInterface, UserPort2.SavedTxRxMonitor)
            DisplayUtilCurrentSettings()
            UserPort2.ParameterChanged = True
        End If
    End Sub

    Private Sub tmrUtilTxQueue_Tick(sender As System.Object, e As System.EventArgs) Handles tmrUtilTxQueue.Tick
        ' Each tick hands control to UserPort2's transmit queue, so the timer interval sets how
        ' often queued utility commands are processed.
        UserPort2.ProcessTxQueue()
    End Sub

    ''' <summary>
    ''' Runs when a utility reply is overdue. It shows the timeout status, counts the error, stops
    ''' this timer and sets ReadyToTransmit True so the queue can send again without a reply.
    ''' </summary>
    Private Sub tmrUtilRxTimeOut_Tick(sender As System.Object, e As System.EventArgs) Handles tmrUtilRxTimeOut.Tick

        Dim answer As MsgBoxResult
        Dim msg As String
        msg = "Util. Slave Responce Time Out!" + vbNewLine + "Do you want to continue?"

        DisplayStatus(ComPorts.Rx_TimeOutComPortsMessage, Color.Red)
        UtilCommErrorCounter = UtilCommErrorCounter + 1
        If UtilCommErrorCounter > 0 Then

        End If
        tmrUtilRxTimeOut.Stop()
        UserPort2.ReadyToTransmit = True
        ' For example, with savedNumOfErrors 3 the counter resets to zero on the third timeout
        ' and, if savedUtilErrorRep is set, the user is asked. A setting of 1 or less asks on
        ' every timeout. Both answers lead to the same continuation here.
        If UtilCommErrorCounter >= savedNumOfErrors Then
            UtilCommErrorCounter = 0

            If savedUtilErrorRep Then
                answer = MsgBox(msg, MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Util. Communication Error")
                If answer = MsgBoxResult.Yes Then

                Else

                End If
            End If

        End If

    End Sub

    Private Sub ProcessUtilTextboxInput()

    End Sub

    ''' <summary>
    ''' ProcessUtilTextboxInput has no body, so changes to the utility monitor text run no further
    ''' code.
    ''' </summary>
    Private Sub UtilrtbMonitor_TextChanged_1(sender As System.Object, e As System.EventArgs)
        ProcessUtilTextboxInput()
    End Sub

End Class
