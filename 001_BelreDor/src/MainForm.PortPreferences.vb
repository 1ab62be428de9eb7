Imports SPI = BelreDor.ZFMProtocolResources


Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Text of the port menu item, switched by DisplayCurrentSettings to match the port's open
    ''' state.
    ''' </summary>
    Private Const ButtonTextOpenPort As String = "Open COM Port"
    Private Const ButtonTextClosePort As String = "Close COM Port"
    ''' <summary>
    ''' Source name shown in exception messages by DisplayException.
    ''' </summary>
    Private Const ModuleName As String = "ZFM Configuration Utility"

    Friend MyPortSettingsDialog As PortSettingsDialog
    Friend MyUtilPortSettingsDialog As UtilPortSettingDialog
    Public UserPort1 As ComPorts
    Public UserPort2 As UtilComPorts
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend IncomingBuffer As String
    Friend UtilIncomingBuffer As String
    Public RS232 As Boolean
    Public UtilRS232 As Boolean
    ''' <summary>
    ''' Cleared when a transmitted frame starts with "!00".
    ''' </summary>
    Friend AllPI_Glob_Request As Boolean
    ''' <summary>The Commands > Global command that goes to the broadcast address 00 while AllPI_Glob_Request is set.</summary>
    Friend AllPI_Glob_Command As String

    Private AccessFormMarshalDelegate1 As AccessFormMarshalDelegate

    ' Is set to "True" when the user wants to open ports at application startup.
    Private savedOpenPortOnStartup As Boolean

    ' Is set to "True" when the user wants to open ports at application startup.
    Private savedUtilOpenPortOnStartup As Boolean

    ' Is set to "True" when a terminal containing a Monitor tab is saved.
    Private savedTxRxMonitor As Boolean

    ' Is set to "True" when a terminal containing a Monitor tab is saved.
    Private savedUtilTxRxMonitor As Boolean

    ' Error report parameters
    Private savedErrorRep As Boolean        ' enable or disable error reports
    Private savedUtilErrorRep As Boolean        ' enable or disable util error reports

    Private savedNumOfErrors As Integer        ' number of errors before error report
    Private savedUtilNumOfErrors As Integer        ' Util number of errors before error report

    ' Sampled Process Variable parameters
    Friend savedPVSampleInt As Integer ' Savecd sample interval
    Friend savedUtilPVSampleInt As Integer ' Savecd sample interval

    Private savedLogSampleInt As Integer ' Savecd log interval
    Private savedRxTimeOut As Integer
    Private savedUtilRxTimeOut As Integer
    Private savedUtilDevAddress As Integer
    Private savedPIlogMask As Integer

    Friend WithEvents tmrRxTimeOut As System.Windows.Forms.Timer

    Private colorReceive As Color
    Private colorTransmit As Color
    Private maximumTextBoxLength As Integer

    ''' <summary>
    ''' Upper bound 64 gives 65 elements, indexes 0 to 64, shared by all MainForm instances.
    ''' </summary>
    Friend Shared myDeviceAddresses(64) As String
    Friend Shared AllPIDevIndexes(64) As Integer
    Private CommErrorCounter As Integer
    Private blFlagCR As Boolean
    Private strRxTerm As String = ""
    Private myColor As Color
    Friend FormLoaded As Boolean
    Friend SyncCurrentActive As Boolean
    Friend RunPIupdateActive As Boolean
    Friend EEPROM_Protected As Boolean
    Friend PITable As DataTable
    Friend EventCodeHold As Integer
    Friend DiagEventCodeHold As Integer
    Friend FAlarmStatusHold As String
    Friend TAlarmStatusHold As String
    Friend PAlarmStatusHold As String
    Friend RS485BusTable As DataTable
    Friend TableExsist As Boolean
    Public UtilCurDevInd As Integer
    Friend strUtilCurrentAddress As String
    Private AlarmLogStream As System.IO.Stream
    Private AlarmLogFileName As String
    Private AllPISPRequest As Boolean
    Private AllPI_SP_Index As Integer
    Private AllPI_SP_Value As String
    Public strAllPI_SP_Address As String
    Private SetPoint(64) As TextBox
    Private toolTip1 As New ToolTip()
    Private cboUnitsExist As Boolean
    Private Tot1Panel(64) As Panel, Tot2Panel(64) As Panel, AlmPanel(64) As Panel, TAlmPanel(64) As Panel, PAlmPanel(64) As Panel
    Private lblBits(12) As Label, lblDescription(12) As Label
    Friend lblValue(12) As Label
    Private MonitorEnterTyped As Boolean

#Region "windows"
    Friend WithEvents grbTRmonitor As System.Windows.Forms.GroupBox
    Public WithEvents lblTr As System.Windows.Forms.Label
    Friend WithEvents rtbMonitor As System.Windows.Forms.RichTextBox
    Friend WithEvents mnuCommands_OpenOrClosePort1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents mnu_Commands_OpenTerminal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrTxQueue As System.Windows.Forms.Timer
    Friend WithEvents ToolStripComboBox1 As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents SynchroniseAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RS485BusConfigurationToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents RunPIUpdateAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GlobalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents rtbStatus As System.Windows.Forms.RichTextBox
    Friend WithEvents tmrLookForPortChanges As System.Windows.Forms.Timer
#End Region

#Region "Subs And Functions"
    ''' <summary>
    ''' Runs the UI work named by action. AccessFormMarshal passes calls here through Invoke.
    ''' </summary>
    Private Sub AccessForm(ByVal action As String, ByVal formText As String, ByVal textColor As Color)

        Dim splitLength As Integer
        Dim delimeter As String = "!"
        Dim byteCount As String

        ' Action names are matched exactly, including their spelling ("Bufer", "Transmited"). An
        ' unmatched name falls to Case Else and is ignored.
        Select Case action
            Case Is = "AppendToReceiveCommandBufer"
                ' The buffer holds only the latest chunk: earlier text is replaced, not appended,
                ' before it is passed on.
                IncomingBuffer = ""
                IncomingBuffer = formText
                Call MakeData(IncomingBuffer)

            Case Is = "AppendToUtilReceiveCommandBufer"
                UtilIncomingBuffer = ""
                UtilIncomingBuffer = formText
                Call MakeUtilData(UtilIncomingBuffer)

            Case Is = "DisplayTransmitedDataInTr"
                ' A frame starting with "!" carries a two-character count after it. "!00" means no
                ' devices remain, so the reply timeout is not armed and AllPI_Glob_Request is
                ' cleared. Any other text arms tmrRxTimeOut, including text with no "!" (InStr
                ' returns 0) or with "!" further along.
                splitLength = InStr(formText, delimeter)
                If splitLength = 1 Then
                    ' For "!05..." this reads "05". A frame shorter than three characters yields
                    ' fewer than two characters here, so it never equals "00".
                    byteCount = Mid(formText, splitLength + 1, 2)
                    If byteCount <> "00" Then
                        tmrRxTimeOut.Start()
                    Else
                        ' A Commands > Global command goes out once: no meter answers it, so it
                        ' leaves the queue here.
                        If AllPI_Glob_Request And ComPorts.TxQueueTailIndex > 0 Then UserPort1.RecupTxQueue()
                        AllPI_Glob_Request = False  '  == there are no remaining devices on the chain to update
                    End If
                Else
                    tmrRxTimeOut.Start()
                End If
                lblTr.ForeColor = textColor
                lblTr.Text = formText

            Case Is = "AppendToMonitorTextBox"
                If rtbMonitor.Visible Then
                    ' The received text takes colorReceive. The selection colour is then put back
                    ' to colorTransmit, so later text defaults to the transmit colour. Text
                    ' arriving while the monitor is hidden is dropped, not queued.
                    rtbMonitor.SelectionColor = colorReceive
                    rtbMonitor.AppendText(formText)
                    rtbMonitor.SelectionColor = colorTransmit
                    rtbMonitor.ScrollToCaret()

                    ' maximumTextBoxLength is set in InitializeDisplayElements. Before that it is
                    ' 0, and any non-empty text would trigger a trim on every append.
                    If rtbMonitor.TextLength > maximumTextBoxLength Then
                        TrimTextBoxContents()
                    End If
                End If

            Case Is = "DisplayStatus"
                DisplayStatus(formText, textColor)

            Case Is = "DisplayCurrentSettings"
                DisplayCurrentSettings()

            Case Is = "DisplayUtilCurrentSettings"
                DisplayUtilCurrentSettings()

            Case Else

        End Select

    End Sub
    Private Sub AccessFormMarshal(ByVal action As String, ByVal formText As String, ByVal textColor As Color)

        Me.AccessFormMarshalDelegate1 = New AccessFormMarshalDelegate(AddressOf AccessForm)
        Dim args() As Object = {action, formText, textColor}
        ' Invoke runs AccessForm on the UI thread and blocks the caller until it returns. It
        ' throws InvalidOperationException if the form's handle has not been created yet.
        Me.Invoke(Me.AccessFormMarshalDelegate1, args)

    End Sub
    Private Sub DisplayCurrentSettings()

        Dim portStatus As String = ""

        If ComPorts.comPortExists Then

            If Not UserPort1.SelectedPort Is Nothing Then
                If UserPort1.SelectedPort.IsOpen Then
                    portStatus = "OPEN"
                    mnuCommands_OpenOrClosePort1.Text = ButtonTextClosePort
                Else
                    portStatus = "CLOSED"
                    mnuCommands_OpenOrClosePort1.Text = ButtonTextOpenPort
                End If
            End If

            ' cmbHandshaking must have a selection, since ToString is called on it. The other
            ' combo boxes go through CStr, which gives an empty string for Nothing. "N 8 1" is
            ' fixed text, not read from the port. When SelectedPort is Nothing the open/closed
            ' part stays empty.
            Me.UpdateStatusLabel(CStr(Me.MyPortSettingsDialog.cmbInterfaceType.SelectedItem) & "   " & CStr(Me.MyPortSettingsDialog.cmbPort.SelectedItem) & "   " & CStr(Me.MyPortSettingsDialog.cmbBitRate.SelectedItem) & "   N 8 1" & "   Handshake: " _
                & Me.MyPortSettingsDialog.cmbHandshaking.SelectedItem.ToString & "   " & portStatus)
        Else
            Me.DisplayStatus(ComPorts.noComPortsMessage, Color.Red)
            Me.UpdateStatusLabel("")
        End If
    End Sub
    Private Sub DisplayUtilCurrentSettings()

        Dim portStatus As String = ""

        If UtilComPorts.UtilcomPortExists Then

            If Not UserPort2.SelectedPort Is Nothing Then
                If UserPort2.SelectedPort.IsOpen Then
                    portStatus = "OPEN"
                Else
                    portStatus = "CLOSED"
                End If
            End If

            ' Needs a handshaking selection for the same reason as the main port.
            Me.UpdateUtilStatusLabel(CStr(Me.MyUtilPortSettingsDialog.cmbInterfaceType.SelectedItem) & "   " & CStr(Me.MyUtilPortSettingsDialog.cmbPort.SelectedItem) & "   " & CStr(Me.MyUtilPortSettingsDialog.cmbBitRate.SelectedItem) & "   N 8 1" & "   H: " _
                & Me.MyUtilPortSettingsDialog.cmbHandshaking.SelectedItem.ToString & "   " & portStatus)
        Else
            Me.DisplayStatus(UtilComPorts.noComPortsMessage, Color.Red)
            Me.UpdateUtilStatusLabel("")
        End If
    End Sub
    Private Sub DisplayException(ByVal sourceModuleName As String, ByVal ex As Exception)

        Dim message As String

        message = "Exception: " & ex.Message & " Module: " & sourceModuleName & ". Method: " & ex.TargetSite.Name
        Me.DisplayStatus(message, Color.Red)

    End Sub
    Private Sub DisplayStatus(ByVal status As String, ByVal textColor As Color)

        Me.rtbStatus.ForeColor = textColor
        Me.rtbStatus.Text = status

    End Sub
    Private Sub GetPreferences()

        'get preference settings for saved user port 1

        Me.UserPort1.SavedPortName = My.Settings.ComPort
        Me.UserPort1.SavedBitRate = My.Settings.BitRate
        Me.UserPort1.SavedHandshake = My.Settings.Handshaking
        Me.UserPort1.SavedInterface = My.Settings.InterfaceType

        Me.savedOpenPortOnStartup = My.Settings.OpenComPortOnStartup
        Me.UserPort1.SavedTxRxMonitor = My.Settings.TxRxMonitor
        Me.savedTxRxMonitor = My.Settings.TxRxMonitor

        ' Load error report parameters
        Me.savedErrorRep = My.Settings.ErrorRep       ' enable or disable error reports
        Me.savedNumOfErrors = My.Settings.NumOfErrors   ' number of errors before error report
        ' Load Process Variable sample interval parameters
        Me.savedPVSampleInt = My.Settings.PVSampleInt
        ' Load Log sample interval parameters
        Me.savedLogSampleInt = My.Settings.LogSampleInt
        ' Load the previously saved value for the RX time out (time between receiving a byte)
        Me.savedRxTimeOut = My.Settings.RxTimeOut
        ' MyPortSettingsDialog must exist before this runs, because CheckBox1 on it is set
        ' directly below.
        Me.savedPIlogMask = My.Settings.PIlogMask
        ' Save log mask header enable to form
        MyPortSettingsDialog.CheckBox1.Checked = My.Settings.PIlogHeader

        ' InterfaceType False means RS-232, and the bus-only menu items and the address combo box
        ' are then disabled.
        If My.Settings.InterfaceType = False Then
            Me.RS232 = True
            Me.SynchroniseAllToolStripMenuItem.Enabled = False
            Me.RunPIUpdateAllToolStripMenuItem.Enabled = False
            Me.RS485BusConfigurationToolStripMenuItem.Enabled = False
            Me.HWRS485AddressToolStripMenuItem.Enabled = False
            Me.GlobalToolStripMenuItem.Enabled = False
            Me.ToolStripComboBox1.Enabled = False
        Else
            Me.RS232 = False
            Me.SynchroniseAllToolStripMenuItem.Enabled = True
            Me.RunPIUpdateAllToolStripMenuItem.Enabled = True
            Me.RS485BusConfigurationToolStripMenuItem.Enabled = True
            Me.HWRS485AddressToolStripMenuItem.Enabled = True
            Me.GlobalToolStripMenuItem.Enabled = True
            Me.ToolStripComboBox1.Enabled = True
        End If

        ' A Windows Forms Timer rejects an Interval below 1, so a saved RxTimeOut of 0 makes this
        ' line throw.
        Me.tmrRxTimeOut.Interval = savedRxTimeOut
    End Sub
    Private Sub GetUtilPreferences()

        'get preference settings for saved user port 2

        Me.UserPort2.SavedPortName = My.Settings.UtilComPort
        Me.UserPort2.SavedBitRate = My.Settings.UtilBitRate
        Me.UserPort2.SavedHandshake = My.Settings.UtilHandshaking
        Me.UserPort2.SavedInterface = My.Settings.UtilInterfaceType

        Me.savedUtilOpenPortOnStartup = My.Settings.UtilOpenComPortOnStartup
        Me.UserPort2.SavedTxRxMonitor = My.Settings.UtilTxRxMonitor
        Me.savedUtilTxRxMonitor = My.Settings.UtilTxRxMonitor

        ' Load error report parameters
        Me.savedUtilErrorRep = My.Settings.UtilErrorRep       ' enable or disable error reports
        Me.savedUtilNumOfErrors = My.Settings.UtilNumOfErrors   ' number of errors before error report
        ' Load Process Variable sample interval parameters
        Me.savedUtilPVSampleInt = My.Settings.UtilPVSampleInt
        ' Load the previously saved value for the RX time out (time between receiving a byte)
        Me.savedUtilRxTimeOut = My.Settings.UtilRxTimeOut
        ' Load the previously saved value for the Device Address
        Me.savedUtilDevAddress = My.Settings.UtiDevAddress

        ' False means RS-232, the same encoding as the main port.
        If My.Settings.UtilInterfaceType = False Then
            Me.UtilRS232 = True
        Else
            Me.UtilRS232 = False
        End If

        ' The UtilRxTimeOut value just loaded is overridden here, so the util timer and the util
        ' dialog's time-out box always get 2000 ms.
        Me.savedUtilRxTimeOut = 2000
        Me.tmrUtilRxTimeOut.Interval = savedUtilRxTimeOut
    End Sub
    Private Sub InitializeDisplayElements()
        ' Set constants
        Me.maximumTextBoxLength = 10000
        Me.rtbMonitor.SelectionColor = colorTransmit

        If Me.rtbMonitor.Visible = True Then
            Me.mnu_Commands_OpenTerminal.Text = "Close Terminal"
        Else
            Me.mnu_Commands_OpenTerminal.Text = "Open Terminal"
        End If
    End Sub
    Private Sub SavePreferences()

        ' Save the preferences.

        If Me.MyPortSettingsDialog.cmbPort.SelectedIndex > -1 Then
            ' Nothing at all is saved unless a port is selected in the dialog, not even the
            ' options unrelated to the port.
            My.Settings.ComPort = Me.MyPortSettingsDialog.cmbPort.SelectedItem.ToString
            My.Settings.BitRate = CType(Me.MyPortSettingsDialog.cmbBitRate.SelectedItem, Integer)
            My.Settings.Handshaking = DirectCast(Me.MyPortSettingsDialog.cmbHandshaking.SelectedItem, IO.Ports.Handshake)
            My.Settings.OpenComPortOnStartup = Me.MyPortSettingsDialog.chkOpenComPortOnStartup.Checked
            My.Settings.TxRxMonitor = Me.MyPortSettingsDialog.chkMonitor.Checked

            ' Save error report parameters
            My.Settings.ErrorRep = Me.MyPortSettingsDialog.chkErrorRep.Checked      ' enable or disable error reports
            ' The interval and time-out fields below go through Val. Val reads leading digits and
            ' yields 0 for empty or non-numeric text: "250 ms" saves 250 and "" saves 0. A saved
            ' RxTimeOut of 0 then fails at the timer on the next load.
            My.Settings.NumOfErrors = CInt(Me.MyPortSettingsDialog.numErrEventLimit.Value)

            ' Save the sample interval for the Process Variables.
            My.Settings.PVSampleInt = CInt(Val(Me.MyPortSettingsDialog.txtSampleInterval.Text))
            ' Save the sample interval for the Log.
            My.Settings.LogSampleInt = CInt(Val(Me.MyPortSettingsDialog.txtLogSampleInterval.Text))

            ' Save the current value for the RX time out (time between receiving a byte)

            My.Settings.RxTimeOut = CInt(Val(MyPortSettingsDialog.txtRxTimeOut.Text))

            ' Save the log mask
            My.Settings.PIlogMask = MyPortSettingsDialog.GetPIlogMask

            ' Save log mask header enable from form
            My.Settings.PIlogHeader = MyPortSettingsDialog.CheckBox1.Checked

            ' Save the interface.

            If CStr(Me.MyPortSettingsDialog.cmbInterfaceType.SelectedItem.ToString()) = "RS-232" Then
                ' Only the exact text "RS-232" maps to False. Every other selection is stored as
                ' True, which GetPreferences reads as the RS-485 bus.
                My.Settings.InterfaceType = False
            Else
                My.Settings.InterfaceType = True
            End If

            My.Settings.Save()

        End If
    End Sub
    Private Sub SaveUtilPreferences()

        ' Save the preferences.

        If Me.MyUtilPortSettingsDialog.cmbPort.SelectedIndex > -1 Then

            ' Same mapping as the main port: only "RS-232" is stored as False.
            If CStr(Me.MyUtilPortSettingsDialog.cmbInterfaceType.SelectedItem.ToString()) = "RS-232" Then
                My.Settings.UtilInterfaceType = False
            Else
                My.Settings.UtilInterfaceType = True
            End If

            My.Settings.UtilComPort = Me.MyUtilPortSettingsDialog.cmbPort.SelectedItem.ToString
            My.Settings.UtilBitRate = CType(Me.MyUtilPortSettingsDialog.cmbBitRate.SelectedItem, Integer)
            My.Settings.UtilHandshaking = DirectCast(Me.MyUtilPortSettingsDialog.cmbHandshaking.SelectedItem, IO.Ports.Handshake)
            My.Settings.UtilOpenComPortOnStartup = Me.MyUtilPortSettingsDialog.chkOpenComPortOnStartup.Checked
            My.Settings.UtilTxRxMonitor = Me.MyUtilPortSettingsDialog.chkMonitor.Checked

            ' Save error report parameters
            My.Settings.UtilErrorRep = Me.MyUtilPortSettingsDialog.chkErrorRep.Checked      ' enable or disable error reports
            My.Settings.UtilNumOfErrors = CInt(Me.MyUtilPortSettingsDialog.numErrEventLimit.Value)

            ' Save the sample interval for the Process Variables.
            My.Settings.UtilPVSampleInt = CInt(Val(Me.MyUtilPortSettingsDialog.txtSampleInterval.Text))

            ' Save the current value for the RX time out (time between receiving a byte)

            My.Settings.UtilRxTimeOut = CInt(Val(MyUtilPortSettingsDialog.txtRxTimeOut.Text))
            ' CInt converts the text directly, unlike Val above. Empty or non-numeric text throws
            ' InvalidCastException, so My.Settings.Save below is not reached and the values
            ' assigned above stay in memory only.
            My.Settings.UtiDevAddress = CInt(MyUtilPortSettingsDialog.txtUtiDevAddress.Text)

            My.Settings.Save()

        End If
    End Sub
    Private Sub SetInitialPortParameters()

        ' Set parameters for user port 1.
        ' Use the saved settings if possible.
        GetPreferences()

        ' If there is at least one COM port, open it.
        If ComPorts.comPortExists Then
            ' Preferences are loaded before the port check, so the saved values are in place
            ' either way. With no port, tmrLookForPortChanges is started instead.
            UsePreferencesToSelectParameters()
            Me.MyPortSettingsDialog.SavePortParameters()
            Me.MyPortSettingsDialog.SaveControlParameters()
        Else
            Me.tmrLookForPortChanges.Start()
            Me.DisplayStatus(ComPorts.noComPortsMessage, Color.Red)
        End If

        ' Cleared after the initial load in both branches, so loading saved settings does not show
        ' up as a change.
        Me.UserPort1.ParameterChanged = False
    End Sub
    Private Sub SetInitialUtilPortParameters()

        ' Set parameters for user port 2.
        ' Use the saved settings if possible.
        GetUtilPreferences()

        ' If there is at least one COM port, open it.
        If UtilComPorts.UtilcomPortExists Then
            ' With no util port, tmrLookForUtilPortChanges is started instead.
            UsePreferencesToSelectUtilParameters()
            Me.MyUtilPortSettingsDialog.SavePortParameters()
            Me.MyUtilPortSettingsDialog.SaveControlParameters()
        Else
            Me.tmrLookForUtilPortChanges.Start()
            Me.DisplayStatus(ComPorts.noComPortsMessage, Color.Red)
        End If

        ' Cleared after the initial load in both branches, as for the main port.
        Me.UserPort2.ParameterChanged = False
    End Sub
    Private Sub SetPortParameters(ByVal userPort As String, ByVal userBitRate As Integer, ByVal userHandshake As IO.Ports.Handshake, ByVal userInterfaceType As Boolean, ByVal userTxRxMonitor As Boolean)
        ' This sub gets called after a user changes communications parameters.
        Try

            If ComPorts.comPortExists Then
                ' The transmit queue timer starts whenever a port exists, whether or not any
                ' parameter changed.
                Me.tmrTxQueue.Start()

                If Me.MyPortSettingsDialog.ParameterChanged Then
                    ' The name test ignores case, so "com3" and "COM3" count as the same port and
                    ' it is not closed. A name change closes the port first, because SerialPort
                    ' refuses a new PortName while open.
                    If String.Compare(Me.MyPortSettingsDialog.oldPortName, userPort, True) <> 0 Then       ' if the com port name hasn't changed, don't try to close the previous com port
                        Me.UserPort1.PreviousPort = Me.UserPort1.SelectedPort
                        Me.UserPort1.CloseComPort(Me.UserPort1.SelectedPort)

                        Me.UserPort1.SelectedPort.PortName = userPort
                        Me.UserPort1.PortChanged = True
                    End If
                    Me.UserPort1.SelectedPort.BaudRate = userBitRate

                    Me.UserPort1.SelectedPort.Handshake = userHandshake
                    ' userInterfaceType uses the same encoding as My.Settings.InterfaceType: True
                    ' is the RS-485 bus, so RS-232 is its negation. The bus-only menu items are
                    ' disabled for RS-232.
                    Me.RS232 = Not userInterfaceType

                    If Me.RS232 = True Then
                        Me.SynchroniseAllToolStripMenuItem.Enabled = False
                        Me.RunPIUpdateAllToolStripMenuItem.Enabled = False
                        Me.RS485BusConfigurationToolStripMenuItem.Enabled = False
                        Me.HWRS485AddressToolStripMenuItem.Enabled = False
                        Me.GlobalToolStripMenuItem.Enabled = False
                        Me.ToolStripComboBox1.Enabled = False

                        ' This changes the setting in memory only. It is persisted only when
                        ' My.Settings.Save runs.
                        My.Settings.InterfaceType = False
                    Else
                        Me.SynchroniseAllToolStripMenuItem.Enabled = True
                        Me.RunPIUpdateAllToolStripMenuItem.Enabled = True
                        Me.RS485BusConfigurationToolStripMenuItem.Enabled = True
                        Me.HWRS485AddressToolStripMenuItem.Enabled = True
                        Me.GlobalToolStripMenuItem.Enabled = True
                        Me.ToolStripComboBox1.Enabled = True

                        My.Settings.InterfaceType = True
                    End If

                    Me.grbTRmonitor.Visible = userTxRxMonitor
                    Me.MyPortSettingsDialog.SavePortParameters()
                    Me.UserPort1.ParameterChanged = True
                Else
                    Me.UserPort1.ParameterChanged = False
                End If
            End If

        Catch ex As InvalidOperationException
            ' Every caught failure leaves ParameterChanged True, so a partly applied change still
            ' reads as changed. Only UnauthorizedAccessException also closes the port.
            Me.UserPort1.ParameterChanged = True
            Me.DisplayException(ModuleName, ex)

        Catch ex As UnauthorizedAccessException
            Me.UserPort1.ParameterChanged = True
            Me.DisplayException(ModuleName, ex)
            Me.UserPort1.CloseComPort(Me.UserPort1.SelectedPort)

        Catch ex As IO.IOException
            Me.UserPort1.ParameterChanged = True
            Me.DisplayException(ModuleName, ex)

        End Try

    End Sub
    Private Sub SetUtilPortParameters(ByVal userPort As String, ByVal userBitRate As Integer, ByVal userHandshake As IO.Ports.Handshake, ByVal userInterfaceType As Boolean, ByVal userTxRxMonitor As Boolean)
        ' This sub gets called after a user changes communications parameters.
        Try

            If UtilComPorts.UtilcomPortExists Then
                Me.tmrUtilTxQueue.Start()
                If Me.MyUtilPortSettingsDialog.ParameterChanged Then
                    ' Same rules as the main port: the name test ignores case, and the port is
                    ' closed before PortName changes.
                    If String.Compare(Me.MyUtilPortSettingsDialog.oldPortName, userPort, True) <> 0 Then       ' if the com port name hasn't changed, don't try to close the previous com port
                        Me.UserPort2.PreviousPort = Me.UserPort2.SelectedPort
                        Me.UserPort2.CloseComPort(Me.UserPort2.SelectedPort)

                        Me.UserPort2.SelectedPort.PortName = userPort
                        Me.UserPort2.PortChanged = True
                    End If
                    Me.UserPort2.SelectedPort.BaudRate = userBitRate

                    Me.UserPort2.SelectedPort.Handshake = userHandshake
                    Me.UtilRS232 = Not userInterfaceType
                    Me.MyUtilPortSettingsDialog.SavePortParameters()
                    Me.UserPort2.ParameterChanged = True
                Else
                    Me.UserPort2.ParameterChanged = False
                End If
            End If

        Catch ex As InvalidOperationException
            ' As for the main port, every caught failure leaves ParameterChanged True.
            Me.UserPort2.ParameterChanged = True
            Me.DisplayException(ModuleName, ex)

        Catch ex As UnauthorizedAccessException
            Me.UserPort2.ParameterChanged = True
            Me.DisplayException(ModuleName, ex)
            Me.UserPort2.CloseComPort(Me.UserPort2.SelectedPort)

        Catch ex As IO.IOException
            Me.UserPort2.ParameterChanged = True
            Me.DisplayException(ModuleName, ex)

        End Try

    End Sub
    Private Sub TrimTextBoxContents()

        ' Remove the first half of the text in the text box.
        Dim rtb As New RichTextBox
        Dim numberOfCharactersToRemove As Integer

        numberOfCharactersToRemove = maximumTextBoxLength \ 2

        ' Keeps the newest part by copying its RTF, so the receive and transmit colours survive.
        ' With the 10000 limit, 5000 characters are selected starting at TextLength - 4999. At
        ' 10001 characters that is index 5002, and the selection is cut off at the end of the
        ' text.
        Me.rtbMonitor.Select(Me.rtbMonitor.TextLength - numberOfCharactersToRemove + 1, numberOfCharactersToRemove)
        rtb.Rtf = Me.rtbMonitor.SelectedRtf
        Me.rtbMonitor.Clear()
        Me.rtbMonitor.Rtf = rtb.Rtf
        rtb = Nothing

        ' The caret goes to the end so the next ScrollToCaret shows the newest text.
        Me.rtbMonitor.SelectionStart = Me.rtbMonitor.TextLength

    End Sub
    Private Sub TrimUtilTextBoxContents()

        ' Remove the first half of the text in the text box.
        Dim rtb As New RichTextBox
        Dim numberOfCharactersToRemove As Integer

        numberOfCharactersToRemove = maximumTextBoxLength \ 2

    End Sub
    Private Sub UpdateStatusLabel(ByVal status As String)

        Me.ToolStripStatusLabel4.Text = status
        Me.StatusStrip1.Text = status
        ' Update forces an immediate repaint, so the new text shows even while the UI thread is
        ' busy.
        Me.StatusStrip1.Update()

    End Sub
    Private Sub UpdateUtilStatusLabel(ByVal status As String)

    End Sub
    Private Sub UsePreferencesToSelectParameters()

        MyPortSettingsDialog.SelectComPort(Me.UserPort1.SavedPortName)
        MyPortSettingsDialog.SelectBitRate(Me.UserPort1.SavedBitRate)
        ' The saved rate and handshake go both to the dialog and straight onto the port object, so
        ' the port matches before the dialog saves its parameters.
        UserPort1.SelectedPort.BaudRate = Me.UserPort1.SavedBitRate

        MyPortSettingsDialog.SelectHandshaking(Me.UserPort1.SavedHandshake)
        UserPort1.SelectedPort.Handshake = Me.UserPort1.SavedHandshake

        MyPortSettingsDialog.chkOpenComPortOnStartup.Checked = Me.savedOpenPortOnStartup
        MyPortSettingsDialog.chkMonitor.Checked = Me.savedTxRxMonitor

        MyPortSettingsDialog.SelectInterfaceType(Me.UserPort1.SavedInterface)

        MyPortSettingsDialog.chkErrorRep.Checked = Me.savedErrorRep      ' enable or disable error reports
        ' NumericUpDown throws ArgumentOutOfRangeException if the saved count lies outside the
        ' control's Minimum and Maximum.
        MyPortSettingsDialog.numErrEventLimit.Value = Me.savedNumOfErrors ' number of errors before error report

        ' Update the Sample interval parameters
        MyPortSettingsDialog.txtSampleInterval.Text = CType(Me.savedPVSampleInt, String)
        ' Update the log Sample interval parameters
        MyPortSettingsDialog.txtLogSampleInterval.Text = CType(Me.savedLogSampleInt, String)

        ' Update the RX time out
        MyPortSettingsDialog.txtRxTimeOut.Text = CStr(Me.savedRxTimeOut)

        Call UpdatePI_Mask(Me.savedPIlogMask)
    End Sub
    Private Sub UsePreferencesToSelectUtilParameters()

        MyUtilPortSettingsDialog.SelectComPort(Me.UserPort2.SavedPortName)
        MyUtilPortSettingsDialog.SelectBitRate(Me.UserPort2.SavedBitRate)
        UserPort2.SelectedPort.BaudRate = Me.UserPort2.SavedBitRate

        MyUtilPortSettingsDialog.SelectHandshaking(Me.UserPort2.SavedHandshake)
        UserPort2.SelectedPort.Handshake = Me.UserPort2.SavedHandshake


        MyUtilPortSettingsDialog.chkOpenComPortOnStartup.Checked = Me.savedUtilOpenPortOnStartup
        MyUtilPortSettingsDialog.chkMonitor.Checked = Me.savedUtilTxRxMonitor

        MyUtilPortSettingsDialog.SelectInterfaceType(Me.UserPort2.SavedInterface)

        MyUtilPortSettingsDialog.chkErrorRep.Checked = Me.savedUtilErrorRep      ' enable or disable error reports
        ' The same range rule applies to the util error count.
        MyUtilPortSettingsDialog.numErrEventLimit.Value = Me.savedUtilNumOfErrors ' number of errors before error report

        ' Update the Sample interval parameters
        MyUtilPortSettingsDialog.txtSampleInterval.Text = CType(Me.savedUtilPVSampleInt, String)

        ' Update the RX time out and the device address
        MyUtilPortSettingsDialog.txtRxTimeOut.Text = CStr(Me.savedUtilRxTimeOut)
        MyUtilPortSettingsDialog.txtUtiDevAddress.Text = CStr(Me.savedUtilDevAddress)
    End Sub
    Private Sub UpdatePI_Mask(ByVal logMask As Integer)
        ' This function sets the automatic PI logging mask check boxes based on an input argument.
        ' This function is used both to set the check boxes on the form for the LogDefaultsForm
        ' and also to set the check boxes in a saved terminal.
        ' Note that pointing to a Form (PortSettingsDialog, etc) is not used.
        Dim currentMask As Integer                  ' Working PI select mask
        Dim logMaskBit As Integer                   ' Working PI log Mask bit
        Dim enabledCount As Integer                 ' Number of PIs enabled in the mask

        ' Bits 0 to 10 map to CheckBox2 through CheckBox12, and higher bits are ignored. For
        ' example, mask 5 (binary 101) checks CheckBox2 and CheckBox4. Boxes are only ever checked
        ' here, never cleared, so a box already checked stays checked when its bit is 0.
        For PI_index As Byte = 0 To 10
            logMaskBit = 1 << PI_index
            currentMask = logMaskBit And logMask    ' Isolate the bit
            If currentMask > 0 Then                 ' Is the PI enabled in the selection mask
                ' Set the checkbox
                Select Case PI_index
                    Case 0
                        MyPortSettingsDialog.CheckBox2.Checked = True
                    Case 1
                        MyPortSettingsDialog.CheckBox3.Checked = True
                    Case 2
                        MyPortSettingsDialog.CheckBox4.Checked = True
                    Case 3
                        MyPortSettingsDialog.CheckBox5.Checked = True
                    Case 4
                        MyPortSettingsDialog.CheckBox6.Checked = True
                    Case 5
                        MyPortSettingsDialog.CheckBox7.Checked = True
                    Case 6
                        MyPortSettingsDialog.CheckBox8.Checked = True
                    Case 7
                        MyPortSettingsDialog.CheckBox9.Checked = True
                    Case 8
                        MyPortSettingsDialog.CheckBox10.Checked = True
                    Case 9
                        MyPortSettingsDialog.CheckBox11.Checked = True
                    Case 10
                        MyPortSettingsDialog.CheckBox12.Checked = True
                End Select
                enabledCount += 1
            End If
        Next
    End Sub

#End Region
    Private Sub MainForm_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub
End Class
