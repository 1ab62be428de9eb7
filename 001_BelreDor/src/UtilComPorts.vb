' Manages one serial link to a slave device: it finds the COM ports, opens and closes the chosen
' port, queues outgoing text commands and writes them. SendComandToTxQueue appends to a shared
' queue. ProcessTxQueue sends only the head entry, and only while ReadyToTransmit is True. It adds
' an address prefix when not in RS232 mode, records the parsed command in myCommandInfo and runs
' WriteToComPort asynchronously. WriteCompleted then drops the head, clears ReadyToTransmit and
' reports the bytes in hex. ProcessRxMessage strips the reply prefix and dispatches on the
' recorded command. FindComPorts must run first, because OpenComPort does nothing while
' UtilcomPortExists is False.
Imports System.IO.Ports
Imports System.IO

Public Class UtilComPorts
    Private Const ModuleName As String = "UtilComPorts"
    ''' <summary>
    ''' Caps the number of queued commands and also sizes the write buffer in WriteToComPort
    ''' (MaxTxQueueLen + 44).
    ''' </summary>
    Private Const MaxTxQueueLen As Integer = 20

    ''' <summary>
    ''' Holds one device's live process readings, all kept as text.
    ''' </summary>
    Public Structure DeviceProcessInfo
        Public VolFlow As String
        Public MassFlow As String
        Public ProcessTemp As String
        Public ProcessPressure As String
        Public ProcessDensity As String
        Public Total1Reading As String
        Public Total2Reading As String
        Public FlowAlarmReading As String
        Public TempAlarmReading As String
        Public PresAlarmReading As String
        Public DiagnosticEventReg As String
    End Structure

    ''' <summary>
    ''' Holds one device's configuration, mostly as text; the alarm limits and totalizer start and
    ''' limit values are Double, and the latch and lock flags are Boolean.
    ''' </summary>
    Public Structure DeviceGeneralInfo
        Public FullScaleFlow As String
        Public MeterSize As String
        Public TPoption As String
        Public Output4_20mA_1 As String
        Public Output4_20mA_2 As String

        Public VolFlowUnits As String
        Public MassFlowUnits As String
        Public TempUnits As String
        Public PressUnits As String
        Public DensityUnits As String
        Public FlowUnitsConditions As String
        Public SerialNumber As String
        Public ModelNumber As String
        Public FlowingFluid As String
        Public UserTagNumber As String
        Public FlowAlarmMode As String
        Public FlowAlarmPoverUpDelay As String
        Public HighFlowAlarmLimit As Double
        Public LowFlowAlarmLimit As Double
        Public FlowAlarmDelay As String
        Public FlowAlarmLatch As Boolean
        Public TempAlarmMode As String
        Public AZ_AcceptableTolerance As String
        Public LowTempAlarmLimit As String
        Public TempAlarmDelay As String
        Public TempAlarmLatch As Boolean
        Public PresAlarmMode As String
        Public HighPresAlarmLimit As String
        Public LowPresAlarmLimit As String
        Public PresAlarmDelay As String
        Public PresAlarmLatch As Boolean
        Public Total1Mode As String
        Public Total1PV As String
        Public StartTotal1atFlow As Double
        Public Total1VolLimit As Double
        Public Total1Locked As Boolean
        Public Total2Mode As String
        Public Total2PV As String
        Public StartTotal2atFlow As Double
        Public Total2VolLimit As Double
        Public Total2Locked As Boolean

        Public POMode As String
        Public POPV As String
        Public POUnitPerPulse As String
        Public POActiveTime As String
        Public AO1PV As String
        Public AO1Value4mA As String
        Public AO1Value20mA As String
        Public AO2PV As String
        Public AO2Value4mA As String
        Public AO2Value20mA As String
        Public VolFlowEUindex As String
        Public DigOptOut1 As String
        Public DigOptOut2 As String

        Public PWM_NRF_NumSampl As String
        Public PWM_NRF_TimeLimit As String
        Public PWM_NRF_ErrorLimit As String
        Public PWM_VortexFreqSource As String
        Public PWM_PulseMeasureInt As String
        Public PWM_FlowDamping As String
        Public PWM_TurbWindow As String
        Public PWM_FlowLinearizer As String

        Public FFT_AttMode As String
        Public FFT_TargetLevel As String
        Public FFT_SampleRate As String
        Public FFT_TriggerLevel As String
        Public FFT_NoizeThresh As String
        Public FFT_Mode As String
        Public FFT_DampingMode As String
        Public LowFreqCutOff As String
        Public HighFreqCutOff As String
        Public CalibrationFactor As String
        Public LowFlowCutOff As String

        Public FF_Type As String
        Public FF_Index As String
        Public FD_at_STD As String
        Public GD_MolWaight As String
        Public GD_CritTempF As String
        Public GD_CritPresPSIA As String
        Public GD_CritCompZc As String
        Public Other_Fluid_Name As String
        Public STD_T As String
        Public STD_P As String
        Public Normal_T As String
        Public Normal_P As String
        Public Actual_T As String
        Public Actual_P As String
        Public API_Dens As String
        Public API_K0 As String
        Public API_K1 As String

        Public OG_DensityMode As String
        Public OG_Gr As String
        Public OG_G As String
        Public OG_CT As String
        Public OG_CP As String
        Public OG_CZ As String
        Public OG_MW As String
        Public NG_Mode As String
        Public NG_GasDens As String
        Public NG_RSG As String
        Public NG_N2 As String
        Public NG_CO2 As String
        Public NG_RT As String
        Public NG_RP As String

        Public SEL_CI As String
        Public SEL_RC As String
        Public SEL_Date As String
        Public SEL_Time As String
        Public SEL_Code As String
        Public SEL_LM As String

        Public LCD_SM As String
        Public LCD_Mask As String
        Public LCD_ScreenTime As String

        Public DL_Mode As String
        Public DL_Configuratin As String
        Public DL_NumOfSamples As String
        Public DL_PV As String
        Public DL_SampleInterval As String
        Public DL_StartCond As String
        Public DL_StopCond As String
        Public DL_CI As String
    End Structure

    ''' <summary>
    ''' The action string tells the subscriber what to do. The actions raised here are
    ''' "DisplayStatus", "DisplayUtilCurrentSettings", "DisplayUtilTransmitedDataInTr" and
    ''' "UpdateStatusLabel"; formText and textColor carry the text to show.
    ''' </summary>
    Friend Delegate Sub UtilUserInterfaceDataEventHandler(ByVal action As String, ByVal formText As String, ByVal textColor As Color)

    ''' <summary>
    ''' Matches WriteToComPort, so a write can be started with BeginInvoke and finished in
    ''' WriteCompleted through EndInvoke.
    ''' </summary>
    Friend Delegate Function WriteToComPortDelegate(ByVal textToWrite As String) As Boolean

    ''' <summary>
    ''' Shared, so a subscriber receives the notifications of every instance of this class through
    ''' one event.
    ''' </summary>
    Friend Shared Event UtilUserInterfaceData As UtilUserInterfaceDataEventHandler

    Friend myDblArray() As Double = {0, 0.0166666, 1, 60, 1440, 0.0000166, 0.001, 0.06, 1.44, 0.0005886,
                                     0.035315, 2.1189, 50.8536, 0.0044029, 0.264172, 15.8505, 380.412, 0.0036661, 0.2199691, 13.198301,
                                     316.759232, 0.0000000166, 0.000001, 0.00006, 0.00144, 0.00010483, 0.0062898, 0.3773928, 9.0574286, 1}

    ''' <summary>
    ''' The position of each text is its event code, 0 through 24, giving 25 entries, so a code
    ''' above 24 has no description here.
    ''' </summary>
    Friend EventCodeDesc() As String = {"CPU Temp. High",                   '0
                                        "Frequency > High Limit",           '1
                                        "High Flow Alarm",                  '2
                                        "Low Flow Alarm",                   '3
                                        "High Temp. Alarm",                 '4
                                        "Low Temp. Alarm",                  '5
                                        "High Pressure Alarm",              '6
                                        "Low Pressure Alarm",               '7
                                        "Totalizer#1 > Limit",              '8
                                        "Totalizer#2 > Limit",              '9
                                        "Opt. Pulse Output Queue",          '10
                                        "Flow Turbulence",                  '11
                                        "Flow < Cut Off",                   '12
                                        "Event Log Overflow",               '13
                                        "Data Log Overflow",                '14
                                        "System Log Event",                 '15
                                        "PEZO SENSOR FAULT",                '16
                                        "TEMPERATURE SENSOR FAULT",         '17
                                        "PRESSURE SENSOR FAULT",            '18
                                        "SERIAL COMMUNICATION ERROR",       '19
                                        "EEPROM ACCESS ERROR",              '20
                                        "BATTERY FAILURE",                  '21
                                        "POWER ON EVENT",                   '22
                                        "PASSWORD EVENT",                   '23
                                        "FATAL ERROR"}                      '24

    ''' <summary>
    ''' ProcessTxQueue calls BeginInvoke on this instance, and WriteCompleted recovers it from the
    ''' AsyncResult to call EndInvoke.
    ''' </summary>
    Friend WriteToComPortDelegate1 As WriteToComPortDelegate = New WriteToComPortDelegate(AddressOf WriteToComPort)
    ''' <summary>
    ''' The handlers are kept as fields so that the RemoveHandler calls in OpenComPort detach the
    ''' same delegate instances that AddHandler attached.
    ''' </summary>
    Private SerialDataReceivedEventHandler1 As SerialDataReceivedEventHandler = New SerialDataReceivedEventHandler(AddressOf DataReceived)
    Private SerialErrorReceivedEventHandler1 As SerialErrorReceivedEventHandler = New SerialErrorReceivedEventHandler(AddressOf ErrorReceived)

    ''' <summary>
    ''' Holds a comma-separated command split by GetTxCommandInfo: the name, up to five arguments
    ''' and their count.
    ''' </summary>
    Friend Structure CommandInfo
        Friend Command As String
        Friend NumOfArg As Integer
        Friend Arguments() As String
        Friend ValidationField As String
    End Structure


    ''' <summary>
    ''' Set by FindComPorts. OpenComPort opens nothing while it is False.
    ''' </summary>
    Friend Shared UtilcomPortExists As Boolean
    Friend Shared myPortNames() As String
    Friend UtilTempSensorCal As Integer = 0
    Friend UtilPresSensorCal As Integer = 0
    ''' <summary>
    ''' Both arrays are declared with an upper bound of 64, giving 65 slots each (indices 0 to 64),
    ''' and are shared by all instances.
    ''' </summary>
    Friend Shared UtilallPiDevices(64) As DeviceProcessInfo
    Friend Shared UtilallGiDevices(64) As DeviceGeneralInfo
    ''' <summary>
    ''' Counts the commands waiting in TxQueue. The next free slot is this index, and the head is
    ''' always slot 0.
    ''' </summary>
    Friend Shared UtilTxQueueTailIndex As Integer = 0
    Friend Shared noComPortsMessage As String = "No Ref. COM ports found. Please attach a COM-port device."
    Friend Shared Rx_TimeOutComPortsMessage As String = "No responce from Ref. Slave device. Please check address or connection cable."

    ''' <summary>
    ''' ProcessTxQueue sends only while this is True. WriteCompleted sets it False after each
    ''' successful write, so the next command waits until something sets it True again.
    ''' </summary>
    Friend Property ReadyToTransmit() As Boolean
        Get
            Return m_ReadyToTransmit
        End Get
        Set(ByVal value As Boolean)
            m_ReadyToTransmit = value
        End Set
    End Property

    Private m_ReadyToTransmit As Boolean

    ''' <summary>
    ''' Holds the command most recently sent by ProcessTxQueue, so that ProcessRxMessage can tell
    ''' which kind of reply it is parsing.
    ''' </summary>
    Friend Shared myCommandInfo As CommandInfo
    ''' <summary>
    ''' Set only after SelectedPort.Write returns, so WriteCompleted reports the text that was
    ''' actually written.
    ''' </summary>
    Private WritenText As String
    ''' <summary>
    ''' Scratch buffer used by WriteCompleted to build the hex dump; it is emptied again at the end
    ''' of each call.
    ''' </summary>
    Private TxCommand As String = ""
    ''' <summary>
    ''' Slots 0 to 20 exist, but SendComandToTxQueue fills at most slots 0 to 19.
    ''' </summary>
    Friend Shared TxQueue(MaxTxQueueLen) As String
    Friend Shared TxQueueHeadIndex As Integer = 0

    Friend Property SavedTxRxMonitor() As Boolean
        Get
            Return m_SavedTxRxMonitor
        End Get
        Set(ByVal value As Boolean)
            m_SavedTxRxMonitor = value
        End Set
    End Property

    Private m_SavedTxRxMonitor As Boolean = False
    Friend Property SavedInterface() As Boolean
        Get
            Return m_SavedInterface
        End Get
        Set(ByVal value As Boolean)
            m_SavedInterface = value
        End Set
    End Property

    Private m_SavedInterface As Boolean = False

    Friend Property ParameterChanged() As Boolean
        Get
            Return m_ParameterChanged
        End Get
        Set(ByVal value As Boolean)
            m_ParameterChanged = value
        End Set
    End Property

    Private m_ParameterChanged As Boolean

    Friend Property PortChanged() As Boolean
        Get
            Return m_PortChanged
        End Get
        Set(ByVal value As Boolean)
            m_PortChanged = value
        End Set
    End Property

    Private m_PortChanged As Boolean
    Friend Property PortOpen() As Boolean
        Get
            Return m_PortOpen
        End Get
        Set(ByVal value As Boolean)
            m_PortOpen = value
        End Set
    End Property

    Private m_PortOpen As Boolean

    ''' <summary>
    ''' OpenComPort closes this port, if it is open, before opening SelectedPort.
    ''' </summary>
    Friend Property PreviousPort() As SerialPort
        Get
            Return m_PreviousPort
        End Get
        Set(ByVal value As SerialPort)
            m_PreviousPort = value
        End Set
    End Property
    Private m_PreviousPort As SerialPort = New SerialPort()


    Friend Property ReceivedDataLength() As Integer
        Get
            Return m_ReceivedDataLength
        End Get
        Set(ByVal value As Integer)
            m_ReceivedDataLength = value
        End Set
    End Property

    Private m_ReceivedDataLength As Integer


    Friend Property SavedBitRate() As Integer
        Get
            Return m_SavedBitRate
        End Get
        Set(ByVal value As Integer)
            m_SavedBitRate = value
        End Set
    End Property

    Private m_SavedBitRate As Integer = 9600

    Friend Property SavedHandshake() As Handshake
        Get
            Return m_SavedHandshake
        End Get
        Set(ByVal value As Handshake)
            m_SavedHandshake = value
        End Set
    End Property

    Private m_SavedHandshake As Handshake = Handshake.None

    Friend Property SavedPortName() As String
        Get
            Return m_SavedPortName
        End Get
        Set(ByVal value As String)
            m_SavedPortName = value
        End Set
    End Property

    Private m_SavedPortName As String = ""

    ''' <summary>
    ''' The port that WriteToComPort writes to and that OpenComPort opens.
    ''' </summary>
    Friend Property SelectedPort() As SerialPort
        Get
            Return m_SelectedPort
        End Get
        Set(ByVal value As SerialPort)
            m_SelectedPort = value
        End Set
    End Property
    Private m_SelectedPort As SerialPort = New SerialPort()

    Friend Property RxString() As String
        Get
            Return m_RxString
        End Get
        Set(ByVal value As String)
            m_RxString = value
        End Set
    End Property

    Private m_RxString As String

    ''' <summary>
    ''' Closes the port only if it exists and is open, so calling it on a closed port just clears
    ''' the status line.
    ''' </summary>
    Friend Sub CloseComPort(ByVal portToClose As SerialPort)
        Try
            ' Clears any earlier status or exception text before the close is tried.
            RaiseEvent UtilUserInterfaceData("DisplayStatus", "", Color.Black)
            If Not (IsNothing(portToClose)) Then
                If portToClose.IsOpen = True Then
                    portToClose.Close()
                    RaiseEvent UtilUserInterfaceData("DisplayUtilCurrentSettings", "", Color.Black)
                End If
            End If
        Catch ex As InvalidOperationException
            ' Marking the port and parameters as changed makes the next WriteToComPort call try
            ' OpenComPort again.
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        Catch ex As UnauthorizedAccessException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        Catch ex As IO.IOException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        End Try
    End Sub

    Friend Sub DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)
        Try
        Catch ex As Exception
            DisplayException(ModuleName, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Reports an exception to the UI in red through the DisplayStatus action, instead of
    ''' rethrowing it.
    ''' </summary>
    Private Sub DisplayException(ByVal sourceModule As String, ByVal ex As Exception)
        Dim eMessage As String
        ' For example: "UtilException: <message> Module: UtilComPorts. Method: Open", where the
        ' last part is the name of the method that threw.
        eMessage = "UtilException: " & ex.Message & " Module: " & sourceModule & ". Method: " & ex.TargetSite.Name
        RaiseEvent UtilUserInterfaceData("DisplayStatus", eMessage, Color.Red)
    End Sub

    ''' <summary>
    ''' Raised by SerialPort on its own thread. Each known error kind is only logged to the console,
    ''' and any other kind is ignored.
    ''' </summary>
    Private Sub ErrorReceived(ByVal sender As Object, ByVal e As SerialErrorReceivedEventArgs)
        Dim eventType As SerialError = e.EventType
        Select Case eventType
            Case SerialError.Frame
                Console.WriteLine("Util. Framing error.")
            Case SerialError.Overrun
                Console.WriteLine("Util. Character buffer overrun.")
            Case SerialError.RXOver
                Console.WriteLine("Util. Input buffer overflow.")
            Case SerialError.RXParity
                Console.WriteLine("Util. Parity error.")
            Case SerialError.TXFull
                Console.WriteLine("Util. Output buffer full.")
        End Select
    End Sub

    ''' <summary>
    ''' Refreshes the shared port list and the existence flag. Because this is a string sort,
    ''' "COM10" comes before "COM2".
    ''' </summary>
    Friend Shared Sub FindComPorts()

        myPortNames = SerialPort.GetPortNames()

        If (myPortNames.Length > 0) Then
            ' An empty list leaves the flag False, so OpenComPort will not try to open a port.
            UtilcomPortExists = True
            ' Sort the ports. 
            Array.Sort(myPortNames)

        Else
            UtilcomPortExists = False
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the selected port ends up open after this call. Any caught exception
    ''' returns False and flags the port as changed, so it will be reopened later.
    ''' </summary>
    Friend Function OpenComPort() As Boolean
        OpenComPort = False
        Try
            If UtilcomPortExists = True Then
                ' Releases the port used before, so that switching ports does not leave two ports
                ' held open.
                If (PreviousPort.IsOpen = True) Then
                    CloseComPort(PreviousPort)
                End If

                ' A closed port is opened. When PortChanged is True, Open is called even if the
                ' port is already open.
                If (Me.SelectedPort.IsOpen = False Or PortChanged) Then
                    Me.SelectedPort.Open()
                    ' Hands the newly opened port to SerialPump.
                    SerialPump.Start(SelectedPort)
                    If (Me.SelectedPort.IsOpen) Then

                        ' Reads and writes on this port time out after 5000 ms.
                        Me.SelectedPort.ReadTimeout = 5000
                        Me.SelectedPort.WriteTimeout = 5000

                        ' Removing before adding keeps exactly one subscription of each handler,
                        ' even when the same port object is opened again.
                        RemoveHandler SelectedPort.DataReceived, SerialDataReceivedEventHandler1
                        RemoveHandler SelectedPort.ErrorReceived, SerialErrorReceivedEventHandler1
                        AddHandler SelectedPort.DataReceived, SerialDataReceivedEventHandler1
                        AddHandler SelectedPort.ErrorReceived, SerialErrorReceivedEventHandler1

                        RaiseEvent UtilUserInterfaceData("DisplayUtilCurrentSettings", "", Color.Black)
                        RaiseEvent UtilUserInterfaceData("DisplayStatus", "", Color.Black)
                        OpenComPort = True
                        ' Clearing the flag stops WriteToComPort from reopening the port on each
                        ' write.
                        PortChanged = False
                    End If
                End If
            End If
        Catch ex As InvalidOperationException
            ' Both flags are set, so the next write attempts the open again.
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        Catch ex As UnauthorizedAccessException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        Catch ex As IO.IOException
            ParameterChanged = True
            PortChanged = True
            DisplayException(ModuleName, ex)
        End Try
    End Function

    ''' <summary>
    ''' Runs as the BeginInvoke callback, on a pool thread, after WriteToComPort returns. If the
    ''' write failed, the queue head stays in place and ReadyToTransmit is left unchanged, so
    ''' ProcessTxQueue can send the same command again.
    ''' </summary>
    Friend Sub WriteCompleted(ByVal ar As IAsyncResult)
        Dim strState As String = CType(ar.AsyncState, String)
        ' The delegate has to be recovered from the AsyncResult because EndInvoke must be called
        ' on the same delegate that BeginInvoke used.
        Dim del As WriteToComPortDelegate = CType(CType(ar, System.Runtime.Remoting.Messaging.AsyncResult).AsyncDelegate, WriteToComPortDelegate)
        Dim tLen As Integer
        Dim result As Boolean = del.EndInvoke(ar)
        Dim i As Integer
        Dim strBuff As String

        ' Only a successful write removes the queue head and updates the UI.
        If (result = True) Then
            TxCommand = TxCommand & WritenText
            tLen = Len(TxCommand)
            ReadyToTransmit = False

            ' Removes the command that was just sent from slot 0 of the queue.
            If (UtilTxQueueTailIndex > 0) Then
                RecupTxQueue()
            End If

            strBuff = ""
            ' Builds a hex dump with one byte per character. For example, "!5,f" gives "21 35 2C
            ' 66 ".
            For i = 1 To Len(TxCommand)
                strBuff = strBuff & Hex(Asc(Mid(TxCommand, i, 1))) & " "
            Next i

            ' tLen is the whole length, so this leaves TxCommand empty for the next write.
            TxCommand = Mid(TxCommand, tLen + 1)

            RaiseEvent UtilUserInterfaceData("DisplayUtilTransmitedDataInTr", strBuff, Color.Red)
            RaiseEvent UtilUserInterfaceData("UpdateStatusLabel", "", Color.Black)

        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the bytes were written. If the port stays closed, the result keeps
    ''' its default of False.
    ''' </summary>
    Friend Function WriteToComPort(ByVal textToWrite As String) As Boolean
        ' The upper bound is MaxTxQueueLen + 44 = 64, so the buffer holds 65 bytes, and the text
        ' with its address prefix has to fit in them.
        Dim byteArray(MaxTxQueueLen + 44) As Byte
        Dim i As Integer
        Dim numBytes As Integer

        Try
            If Not (Me.SelectedPort Is Nothing) Then

                ' Opens the port on demand, and reopens it after an earlier failure or a port
                ' change has set PortChanged.
                If (Me.SelectedPort.IsOpen = False Or PortChanged) Then
                    PortOpen = OpenComPort()
                End If
            End If

            numBytes = 0

            ' Turns each character into one byte through its character code. For example, "f,1"
            ' becomes the bytes 66 2C 31 and numBytes is 3.
            For i = 1 To Len(textToWrite)
                byteArray(i - 1) = CByte(Asc(Mid(textToWrite, i, 1)))
                numBytes += 1
            Next i

            ' Checked again because OpenComPort may have failed above.
            If (Me.SelectedPort.IsOpen) Then
                Me.SelectedPort.Write(byteArray, 0, numBytes)
                WritenText = textToWrite
                WriteToComPort = True
            End If
        Catch ex As TimeoutException
            DisplayException(ModuleName, ex)

        Catch ex As InvalidOperationException
            DisplayException(ModuleName, ex)
            ParameterChanged = True
            RaiseEvent UtilUserInterfaceData("DisplayUtilCurrentSettings", "", Color.Black)

        Catch ex As UnauthorizedAccessException
            ' Access denied on write also closes the port, and the UI is told to redraw the
            ' current settings.
            DisplayException(ModuleName, ex)
            CloseComPort(SelectedPort)
            ParameterChanged = True
            RaiseEvent UtilUserInterfaceData("DisplayUtilCurrentSettings", "", Color.Black)
        End Try
    End Function

    ''' <summary>
    ''' Appends at the tail. With a limit of 20, the 21st pending command is refused, the refusal is
    ''' logged, and the method returns False.
    ''' </summary>
    Friend Shared Function SendComandToTxQueue(ByVal textToWrite As String) As Boolean

        If (UtilTxQueueTailIndex < MaxTxQueueLen) Then
            TxQueue(UtilTxQueueTailIndex) = textToWrite
            UtilTxQueueTailIndex = UtilTxQueueTailIndex + 1
            Return True
        Else
            Console.WriteLine("Util. Port TxQueue is overloaded: " & CStr(UtilTxQueueTailIndex))
            Return False
        End If

    End Function

    ''' <summary>
    ''' Splits a command on commas into myCommandInfo. For example, "f,1,2" gives Command "f",
    ''' Arguments(0) "1", Arguments(1) "2" and NumOfArg 2. A bare "mi" gives Command "mi" and
    ''' NumOfArg 0. An empty string returns False and leaves Command as it was.
    ''' </summary>
    Friend Function GetTxCommandInfo(ByVal Command As String) As Boolean
        Dim minString As String
        Dim argString As String
        Dim commaLocation As Integer
        Dim argumentIndex As Integer
        Dim separator As String = ","

        ' Gives five argument slots (0 to 4), so a command may carry at most five arguments.
        ReDim myCommandInfo.Arguments(4)

        minString = Command
        argumentIndex = 0

        Do

            ' The first field before a comma is the command name, and each later field goes into
            ' the next argument slot.
            commaLocation = InStr(minString, separator)

            If (commaLocation > 0) Then
                argString = Left(minString, commaLocation - 1)
                minString = Mid(minString, commaLocation + 1)

                If (argumentIndex = 0) Then
                    myCommandInfo.Command = argString
                Else
                    myCommandInfo.Arguments(argumentIndex - 1) = argString
                End If
                argumentIndex = argumentIndex + 1

            Else
                ' Takes the text after the last comma as the final argument. With a trailing
                ' comma, as in "f,", nothing is added and NumOfArg becomes 0.
                If (Len(minString) > 0 And argumentIndex > 0) Then
                    myCommandInfo.Arguments(argumentIndex - 1) = minString
                    argumentIndex = argumentIndex + 1
                End If
            End If

        Loop While commaLocation <> 0

        ' argumentIndex counts the command name as well as the arguments, so one is subtracted.
        If (argumentIndex > 0) Then
            myCommandInfo.NumOfArg = argumentIndex - 1
        End If

        If (argumentIndex > 0) Then
            GetTxCommandInfo = True

        ElseIf (Len(minString) > 0) Then

            ' Reached only when the text had no comma, so the whole text is the command name.
            GetTxCommandInfo = True
            myCommandInfo.Command = minString
            argumentIndex = 0
            myCommandInfo.NumOfArg = 0

        Else
            GetTxCommandInfo = False

        End If

        ' Cleared on every parse, so no validation value carries over from the previous command.
        myCommandInfo.ValidationField = ""

    End Function

    ''' <summary>
    ''' Sends at most one command per call: the queue head, and only when the queue is not empty and
    ''' ReadyToTransmit is True. The head is removed later by WriteCompleted, not here.
    ''' </summary>
    Friend Function ProcessTxQueue() As Boolean
        Dim myCommand As String = ""
        Dim ar As IAsyncResult
        ProcessTxQueue = False
        Dim time As String

        If (UtilTxQueueTailIndex > 0) Then

            If (ReadyToTransmit = True) Then

                ' In addressed mode every command is sent as "!<address>,<command>". For example,
                ' address 5 and "f" give "!5,f".
                If MainForm.UtilRS232 = False Then
                    myCommand = "!" & MainForm.strUtilCurrentAddress & ","
                End If

                myCommand = myCommand & TxQueue(0)

                ' Parses the command without the address prefix, so myCommandInfo.Command holds
                ' the bare command name that ProcessRxMessage matches.
                GetTxCommandInfo(TxQueue(0))

                time = Date.Now.ToString()


                ' Runs WriteToComPort on a pool thread. The send time is passed as state and
                ' reaches WriteCompleted as AsyncState.
                ar = WriteToComPortDelegate1.BeginInvoke(myCommand, New AsyncCallback(AddressOf WriteCompleted), time)
            End If
        End If
    End Function
    ''' <summary>
    ''' Shifts slots 1 to 19 down by one and shrinks the count. For example, a queue holding A, B, C
    ''' with a count of 3 becomes B, C with a count of 2.
    ''' </summary>
    Friend Sub RecupTxQueue()
        Dim j As Integer
        ' The loop stops at 18 because SendComandToTxQueue never fills a slot past 19.
        For j = 0 To 18
            TxQueue(j) = TxQueue(j + 1)
        Next j
        UtilTxQueueTailIndex = UtilTxQueueTailIndex - 1
    End Sub


    ''' <summary>
    ''' Returns False for an empty reply, a reply without the expected prefix, or a command that has
    ''' no parser here. Otherwise it returns the parser's result.
    ''' </summary>
    Friend Function ProcessRxMessage(ReplyString As String) As Boolean
        Dim commaLocation As Integer
        Dim cut_off As Char
        Dim msgString As String
        Dim prefix As String
        ProcessRxMessage = False
        prefix = ","

        ' In addressed mode a reply must start with "!" and contain a comma. Everything up to and
        ' including the first comma is dropped, so "!5,data" becomes "data".
        If (MainForm.UtilRS232 = False) Then

            If (Len(ReplyString) = 0) Then Exit Function
            cut_off = ReplyString.Chars(0)
            If (cut_off = "!") Then
                commaLocation = InStr(ReplyString, prefix)
                If commaLocation > 0 Then
                    msgString = (Mid(ReplyString, commaLocation + 1))
                Else
                    Exit Function
                End If

            Else

                Exit Function
            End If

        Else
            ' In RS232 mode no address prefix is expected, so the whole reply is parsed.
            msgString = ReplyString
        End If

        ' The reply is matched against the last command sent by ProcessTxQueue. If no command has
        ' been parsed yet, nothing is processed.
        If Len(myCommandInfo.Command) > 0 Then


            Select Case myCommandInfo.Command

                Case "f"
                    ProcessRxMessage = Process_F_Message(msgString)

                Case "mi"


                Case "u"

                Case "ff"

                Case "fc"
                Case "mr"

            End Select
        End If

    End Function

    ''' <summary>
    ''' Called by ProcessRxMessage for replies to the "f" command, with any address prefix already
    ''' removed. Its Boolean becomes ProcessRxMessage's result.
    ''' </summary>
    Friend Function Process_F_Message(ByVal Reply As String) As Boolean

        Dim replyLength As Integer
        Process_F_Message = False
        Dim charCount As Integer
        charCount = 1

        replyLength = Len(Reply)

        Return Process_F_Message

    End Function

End Class
