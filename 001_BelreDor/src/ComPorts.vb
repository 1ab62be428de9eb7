' Manages the serial link to slave devices. It finds COM ports, opens and closes the selected
' port, takes in received text and handles completed asynchronous writes. Everything it reports
' reaches the user interface through the shared UserInterfaceData event, whose first argument
' names the action to perform. FindComPorts must run before OpenComPort, because OpenComPort does
' nothing unless comPortExists is True. Received text goes from the port's DataReceived event into
' two UI buffers. WriteCompleted reads the leading network address of each sent command to set
' ReadyToTransmit, and may call RecupTxQueue for commands waiting in the shared TxQueue. Port
' failures are shown in red and set PortChanged and ParameterChanged, so the next OpenComPort call
' tries to open the port again.
Imports System.IO.Ports
Imports System.IO
Imports System.Drawing.Image
Imports System.Threading
Partial Public Class ComPorts
    ''' <summary>
    ''' Passed to DisplayException so every status message names this module.
    ''' </summary>
    Private Const ModuleName As String = "ComPorts"

    ''' <summary>
    ''' Used as the upper bound of TxQueue, so the queue has 21 slots, indexes 0 to 20.
    ''' </summary>
    Private Const MaxTxQueueLen As Integer = 20
    Private Const MaxSteps As Integer = 16
    ' Reply tags (upper case) and the two spellings of the sub-command argument, for the G, MW and Z replies.
    Private Const CmdG As String = "G", CmdMW As String = "MW"
    Private Const CmdZN As String = "ZN", CmdZN_Argum1 As String = "n", CmdZN_Argum2 As String = "N"
    Private Const CmdZW As String = "ZW", CmdZW_Argum1 As String = "w", CmdZW_Argum2 As String = "W"
    Private Const CmdZS As String = "ZS", CmdZS_Argum1 As String = "s", CmdZS_Argum2 As String = "S"
    Private Const CmdZV As String = "ZV", CmdZV_Argum1 As String = "v", CmdZV_Argum2 As String = "V"
    Private Const CmdZT As String = "ZT", CmdZT_Argum1 As String = "t", CmdZT_Argum2 As String = "T"
    Private Const CmdZDM As String = "ZDM", CmdZDT As String = "ZDT", CmdZDC As String = "ZDC", CmdZDR As String = "ZDR"
    Private Const CmdZD_Argum1 As String = "d", CmdZD_Argum2 As String = "D"

    ' Method: ComPorts Constructor() 

    Sub New()

        'Available consts to convert from seconds
        myDblArray = {0.0, 0.0166666, 1.0, 60.0, 1440.0, 1.66E-5, 0.001, 0.06, 1.44, _
                                            0.0005886, 0.035315, 2.1189, 50.8536, 0.0044029, 0.264172, 15.8505, 380.412, 0.0036661, 0.2199691, _
                                            13.198301, 316.759232, 1.66E-8, 0.000001, 0.00006, 0.00144, 0.00010483, 0.0062898, 0.3773928, _
                                            9.0574286, 1.0}

    End Sub
    ''' <summary>
    ''' Holds 30 factors, indexes 0 to 29, filled by the constructor. Because it is an instance
    ''' field, shared code in this class cannot reach it without a ComPorts object.
    ''' </summary>
    Friend myDblArray() As Double

    ''' <summary>
    ''' Nine descriptions at indexes 0 to 8; the position of each text is its lookup key.
    ''' </summary>
    Friend Shared EventCodeDesc() As String = {"High Flow Alarm", "Low Flow Alarm", "Range between H-L", "Totalizer#1 > Limit", "Totalizer#2 > Limit", _
    "Pulse Output Queue > Limit", "Flow Above Limit", "Password Event", "Power on Event"}
    ''' <summary>
    ''' Eleven diagnostic descriptions at indexes 0 to 10.
    ''' </summary>
    Friend Shared DiagEventCodeDesc() As String = {"CPU Temperature too High", "Sensor Compartment Temp too High", _
    "Sensor Heater voltage out of range", "Sensor RTD voltage out of range", "ADC 2.5 Vdc reference out of range", _
    "Analog Output Interface Alarm", "Serial Communication Interface ERROR", "ModBus Communication Interface ERROR", _
    "EEPROM ERROR", "Meter AUTO ZERO FAILURE", "Fatal Error"}

    ''' <summary>
    ''' Each string holds 16 comma-separated groups of eight binary digits.
    ''' </summary>
    Friend Shared BunerImg() As String = {"00000000, 00000000, 00000000, 00000000, 01111111, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000000, 00000000, 00000000, 00000001, 11111111, 11100000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000000, 00000000, 00000000, 00000111, 11111111, 11110000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000000, 00000000, 00000000, 00001111, 11111111, 11111000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000000, 00000000, 00000000, 00011111, 11011111, 11111100, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000000, 00000000, 00000000, 00011111, 10011111, 11111110, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000000, 00000000, 00000000, 00111111, 00011101, 11111110, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000000, 00000000, 00000000, 00111111, 00011000, 01111111, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000000, 00000000, 00000000, 01111110, 00111000, 00111111, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000000, 00000000, 00000000, 01111111, 00011100, 01111111, 10000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000000, 00000000, 00000000, 11111111, 00001000, 01111111, 10000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000000, 00000000, 00000000, 11111111, 10000000, 11111111, 11000000, 00001111, 11100001, 11000111, 11110111, 11001110, 00111011, 11111111, 11111111, 10000000", _
"00000000, 00000000, 00000001, 11111100, 01000001, 11111111, 11000000, 00001111, 11100011, 11100111, 11110111, 11001110, 00111011, 11111111, 11111111, 11100000", _
"00000000, 00000000, 00000001, 11111000, 00111111, 11111111, 11000000, 00000011, 10000111, 01110001, 11000111, 11001110, 00111000, 01111111, 00011100, 11100000", _
"00000000, 00000000, 00000011, 11110000, 00110111, 11111111, 11100000, 00000011, 10000111, 01110001, 11000110, 11001110, 00111000, 01110111, 00011100, 11100000", _
"00000000, 00000000, 00000011, 11110001, 00000011, 11111111, 11100000, 00000011, 10000111, 01110001, 11000110, 11101110, 00111000, 01110111, 00011100, 11100000", _
"00000000, 00000000, 00000011, 11110001, 10000111, 11111111, 11110000, 00000011, 10000111, 01110001, 11000110, 11101110, 00111000, 11110111, 11111100, 11000000", _
"00000000, 00000000, 00000111, 11110000, 01001111, 11111111, 11110000, 00000011, 10000111, 01110001, 11001110, 11101110, 00111000, 11100111, 11111111, 10000000", _
"00000000, 00000000, 00000111, 11111000, 00011111, 11111111, 11110000, 00000011, 10000111, 01110001, 11001110, 11101110, 00111000, 11100111, 00011111, 11000000", _
"00000000, 00000000, 00001111, 11111110, 00001111, 11111111, 11111000, 00000011, 10000111, 01110001, 11001110, 11101110, 00111001, 11100111, 00011100, 11100000", _
"00000000, 00000000, 00001111, 11000001, 10001111, 11111111, 11111000, 00000011, 10000111, 01110001, 11001111, 11101110, 00111001, 11000111, 00011100, 11100000", _
"00000000, 00000000, 00011111, 10000000, 11101111, 11111111, 11111100, 00000011, 10000111, 01110001, 11001111, 11101110, 00111001, 11000111, 00011100, 11100000", _
"00000000, 00000000, 00011111, 00001000, 01111111, 11111111, 11111100, 00000011, 10000111, 01110001, 11001100, 11111110, 00111011, 10000111, 00011100, 11100000", _
"00000000, 00000000, 00011111, 00011100, 01111111, 11111111, 11111100, 00000011, 10000011, 11100001, 11011100, 11111111, 11111011, 11111111, 11111100, 11100000", _
"00000000, 00000000, 00111111, 00111110, 01111111, 11111111, 11111110, 00000011, 10000001, 11000001, 11011100, 01111111, 11111011, 11111111, 11111100, 11100000", _
"00000000, 00000000, 00111111, 00011100, 01111111, 11111111, 11111110, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000000, 00000000, 01111111, 00001000, 01111111, 11111111, 11111111, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000000, 00000000, 01111111, 10000000, 11111111, 11111111, 11111111, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000000, 00000000, 11111100, 11000001, 11111111, 11111111, 11111111, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000000, 00000000, 11111000, 01111111, 11111111, 11111111, 11111111, 10000011, 11111111, 11111111, 11110011, 11110000, 00000000, 11111111, 11000000, 00000000", _
"00000000, 00000000, 11110000, 00001111, 11110111, 11111111, 11111111, 10000011, 11111111, 11111111, 11110011, 11110000, 00000111, 11111111, 11111000, 00000000", _
"00000000, 00000001, 11110001, 00000111, 11110111, 11111111, 11111111, 11000011, 11111111, 11111111, 11110011, 11110000, 00011111, 11111111, 11111110, 00000000", _
"00000000, 00000001, 11100000, 00100111, 11110011, 11111111, 11111111, 11000011, 11111111, 11111111, 11110011, 11110000, 00111111, 11111111, 11111111, 00000000", _
"00000000, 00000011, 11110000, 00000111, 11100011, 11111111, 11111111, 11000000, 00000011, 11110000, 00000011, 11110000, 01111111, 11000000, 11111111, 10000000", _
"00000000, 00000011, 11111100, 00000111, 11100011, 11111111, 11111111, 11100000, 00000011, 11110000, 00000011, 11110000, 01111111, 10000000, 01111111, 10000000", _
"00000000, 00000111, 11111111, 00001111, 11000001, 11111111, 11111111, 11100000, 00000011, 11110000, 00000011, 11110000, 11111110, 00000000, 00011111, 11000000", _
"00000000, 00000111, 10111111, 10001111, 11000001, 11111111, 11111111, 11110000, 00000011, 11110000, 00000011, 11110000, 11111110, 00000000, 00011111, 11000000", _
"00000000, 00001111, 10011111, 00011111, 10000000, 11111111, 11111111, 11110000, 00000011, 11110000, 00000011, 11110000, 11111100, 00000000, 00001111, 11000000", _
"00000000, 00001111, 00000011, 00011111, 10000000, 11111111, 11111111, 11110000, 00000011, 11110000, 00000011, 11110001, 11111100, 00000000, 00001111, 11100000", _
"00000000, 00001111, 10000000, 00111111, 00000000, 01111111, 11111111, 11111000, 00000011, 11110000, 00000011, 11110001, 11111100, 00000000, 00001111, 11100000", _
"00000000, 00011111, 11100000, 00111111, 00000000, 01111111, 11111111, 11111000, 00000011, 11110000, 00000011, 11110001, 11111100, 00000000, 00001111, 11100000", _
"00000000, 00011111, 11111000, 01111110, 00000000, 01111111, 11111111, 11111100, 00000011, 11110000, 00000011, 11110001, 11111100, 00000000, 00001111, 11100000", _
"00000000, 00111110, 00000111, 11111110, 00000000, 00111111, 11111111, 11111100, 00000011, 11110000, 00000011, 11110001, 11111100, 00000000, 00001111, 11100000", _
"00000000, 00111100, 00000000, 01111100, 00000000, 00111111, 11111111, 11111110, 00000011, 11110000, 00000011, 11110000, 11111100, 00000000, 00001111, 11000000", _
"00000000, 01111100, 00000000, 11111100, 00000000, 00111111, 11111111, 11111110, 00000011, 11110000, 00000011, 11110000, 11111110, 00000000, 00011111, 11000000", _
"00000000, 01111100, 00110000, 11111000, 00000000, 00111111, 11111111, 11111110, 00000011, 11110000, 00000011, 11110000, 11111110, 00000000, 00011111, 11000000", _
"00000000, 01111110, 00010001, 11111001, 11111111, 11111111, 11111111, 11111111, 00000011, 11110000, 00000011, 11110000, 01111111, 10000000, 01111111, 10000000", _
"00000000, 11111111, 00001001, 11110001, 11111111, 11111111, 11111111, 11111111, 00000011, 11110000, 00000011, 11110000, 01111111, 11000000, 11111111, 10000000", _
"00000000, 11111111, 10000111, 11110001, 11111111, 11111111, 11111111, 11111111, 10000011, 11110000, 00000011, 11110000, 00111111, 11111111, 11111111, 00000000", _
"00000001, 11111111, 11000011, 11110001, 11111111, 11111111, 11111111, 11111111, 10000011, 11110000, 00000011, 11110000, 00011111, 11111111, 11111110, 00000000", _
"00000001, 11111111, 11100111, 11100001, 11111111, 11111111, 11111111, 11111111, 10000011, 11110000, 00000011, 11110000, 00000111, 11111111, 11111000, 00000000", _
"00000011, 11000000, 00000111, 11100001, 11111111, 11111111, 11111111, 11111111, 11000011, 11110000, 00000011, 11110000, 00000000, 11111111, 11000000, 00000000", _
"00000011, 11000000, 00001111, 11000001, 11111111, 11111111, 11111111, 11111111, 11000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000011, 11000000, 00001111, 11000001, 11111111, 11111111, 11111111, 11111111, 11100000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000111, 11100011, 00011111, 10000001, 11111111, 11111111, 11111111, 11111111, 11100000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00000111, 11110001, 00011111, 10000001, 11111111, 11111111, 11111111, 11111111, 11100000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00001111, 11110000, 11011111, 00000001, 11111111, 11111111, 11111111, 11111111, 11110000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00001111, 11111000, 01111111, 00000001, 11111111, 11111111, 11111111, 11111111, 11110000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00011111, 11111100, 01111110, 00000001, 11111111, 11111111, 11111111, 11111111, 11111000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00011111, 11111110, 01111110, 00000001, 11111111, 11111111, 11111111, 11111111, 11111000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00111111, 11111111, 01111100, 00000001, 11111111, 11111111, 11111111, 11111111, 11111000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00111111, 11111111, 11111100, 00000001, 11111111, 11111111, 11111111, 11111111, 11111100, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"00111111, 11111111, 11111000, 00000001, 11111111, 11111111, 11111111, 11111111, 11111100, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000", _
"01111111, 11111111, 11111000, 00000001, 11111111, 11111111, 11111111, 11111111, 11111110, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000, 00000000"}

    ''' <summary>
    ''' A VB array bound is the last index, so this has 1025 slots, 0 to 1024.
    ''' </summary>
    Friend Shared BunerImgArr(1024) As String

    ''' <summary>
    ''' 65 slots, indexes 0 to 64, as in allGiDevices below.
    ''' </summary>
    Friend Shared allPiDevices(64) As DeviceProcessInfo
    Friend Shared allGiDevices(64) As DeviceGeneralInfo

    ''' <summary>
    ''' Six slots each, indexes 0 to 5.
    ''' </summary>
    Friend Shared strMixGasIndex(5) As String
    Friend Shared strMixGasRatio(5) As String


    ''' <summary>
    ''' Tail index of TxQueue; WriteCompleted reads a value above zero as commands still waiting.
    ''' </summary>
    Friend Shared TxQueueTailIndex As Integer = 0
    ''' <summary>
    ''' Set by FindComPorts; while False, OpenComPort opens nothing and returns False.
    ''' </summary>
    Friend Shared comPortExists As Boolean
    Friend Shared myPortNames() As String
    Friend Shared noComPortsMessage As String = "No COM ports found. Please attach a COM-port device."
    Friend Shared Rx_TimeOutComPortsMessage As String = "No responce from Slave device. Please check address or connection cable."
    Friend Shared TxQueue(MaxTxQueueLen) As String ' max events targeted by process
    ''' <summary>
    ''' Head index of TxQueue, shared by every instance like the queue itself.
    ''' </summary>
    Friend Shared TxQueueHeadIndex As Integer = 0
    Friend Shared myCommandInfo As CommandInfo

    ''' <summary>
    ''' 17 slots, indexes 0 to 16, one more than MaxSteps counts.
    ''' </summary>
    Friend Shared PSPsetPoint(16) As String
    Friend Shared PSPtime(16) As String
    Friend Shared PSPmask(16) As Boolean


    ''' <summary>
    ''' Shared, so a handler attached once receives events raised by any ComPorts instance.
    ''' Arguments are an action name, its text and a display colour.
    ''' </summary>
    Friend Shared Event UserInterfaceData As UserInterfaceDataEventHandler

    ''' <summary>
    ''' WriteCompleted casts the async result's delegate back to this type before calling EndInvoke,
    ''' so writes it handles must be started through a WriteToComPortDelegate.
    ''' </summary>
    Friend WriteToComPortDelegate1 As New WriteToComPortDelegate(AddressOf WriteToComPort)
    ''' <summary>
    ''' Stored in fields so OpenComPort removes and re-adds the same handler instances on every
    ''' opening.
    ''' </summary>
    Dim SerialDataReceivedEventHandler1 As SerialDataReceivedEventHandler = AddressOf DataReceived
    Dim SerialErrorReceivedEventHandler1 As SerialErrorReceivedEventHandler = AddressOf ErrorReceived
    Dim WritenText As String 'Variable needed to add text to TxCommand when WritetoComPort delegate has completed sucessfully.
    ''' <summary>
    ''' Collects text reported by completed writes until a carriage return arrives; WriteCompleted
    ''' consumes it.
    ''' </summary>
    Dim TxCommand As String = ""

    Dim m_RxString As String

    ''' <summary>
    ''' Set by WriteCompleted from the network address at the start of the last transmitted command.
    ''' </summary>
    Dim m_ReadyToTransmit As Boolean
    Friend Property ReadyToTransmit() As Boolean
        Get
            Return m_ReadyToTransmit
        End Get
        Set(ByVal value As Boolean)
            m_ReadyToTransmit = value
        End Set
    End Property

    Dim m_SavedTxRxMonitor As Boolean
    Friend Property SavedTxRxMonitor() As Boolean
        Get
            Return m_SavedTxRxMonitor
        End Get
        Set(ByVal value As Boolean)
            m_SavedTxRxMonitor = value
        End Set
    End Property
    Dim m_SavedInterface As Boolean
    Friend Property SavedInterface() As Boolean
        Get
            Return m_SavedInterface
        End Get
        Set(ByVal value As Boolean)
            m_SavedInterface = value
        End Set
    End Property
    Dim m_ParameterChanged As Boolean
    Friend Property ParameterChanged() As Boolean
        Get
            Return m_ParameterChanged
        End Get

        Set(ByVal value As Boolean)
            m_ParameterChanged = value
        End Set
    End Property

    Dim m_PortChanged As Boolean
    Friend Property PortChanged() As Boolean
        Get
            Return m_PortChanged
        End Get

        Set(ByVal value As Boolean)
            m_PortChanged = value
        End Set
    End Property

    Dim m_PortOpen As Boolean
    Friend Property PortOpen() As Boolean
        Get
            Return m_PortOpen
        End Get

        Set(ByVal value As Boolean)
            m_PortOpen = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as a new, unopened SerialPort, so the IsOpen checks in OpenComPort work before any
    ''' port is assigned.
    ''' </summary>
    Dim m_PreviousPort As New SerialPort
    Friend Property PreviousPort() As SerialPort
        Get
            Return m_PreviousPort
        End Get

        Set(ByVal value As SerialPort)
            m_PreviousPort = value
        End Set
    End Property

    ''' <summary>
    ''' Running total of characters read, increased by each DataReceived call.
    ''' </summary>
    Dim m_ReceivedDataLength As Integer
    Friend Property ReceivedDataLength() As Integer
        Get
            Return m_ReceivedDataLength
        End Get

        Set(ByVal value As Integer)
            m_ReceivedDataLength = value
        End Set
    End Property


    ''' <summary>
    ''' Default bit rate of 9600 until another value is saved.
    ''' </summary>
    Dim m_SavedBitRate As Integer = 9600
    Friend Property SavedBitRate() As Integer
        Get
            Return m_SavedBitRate
        End Get

        Set(ByVal value As Integer)
            m_SavedBitRate = value
        End Set
    End Property

    Dim m_SavedHandshake As Handshake = Handshake.None
    Friend Property SavedHandshake() As Handshake
        Get
            Return m_SavedHandshake
        End Get

        Set(ByVal value As Handshake)
            m_SavedHandshake = value
        End Set
    End Property

    Dim m_SavedPortName As String = ""
    Friend Property SavedPortName() As String
        Get
            Return m_SavedPortName
        End Get

        Set(ByVal value As String)
            m_SavedPortName = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as a new, unopened port. OpenComPort opens this object and DataReceived reads from
    ''' it, whatever port raised the event.
    ''' </summary>
    Dim m_SelectedPort As New SerialPort
    Friend Property SelectedPort() As SerialPort
        Get
            Return m_SelectedPort
        End Get

        Set(ByVal value As SerialPort)
            m_SelectedPort = value
        End Set
    End Property

    Friend Property RxString() As String
        Get
            Return m_RxString
        End Get
        Set(ByVal value As String)
            m_RxString = value
        End Set
    End Property

    ''' <summary>
    ''' Closes the given port if it is open, then refreshes the settings display. A Nothing or
    ''' already closed port is left alone, and only the status line is cleared.
    ''' </summary>
    Friend Sub CloseComPort(ByVal portToClose As SerialPort)
        Try
            ' The status is cleared before closing, so an exception message raised below replaces
            ' the empty text rather than being wiped out.
            RaiseEvent UserInterfaceData("DisplayStatus", "", Color.Black)
            If Not IsNothing(portToClose) Then
                If portToClose.IsOpen Then
                    portToClose.Close()
                    ' The settings display is refreshed only after an actual close.
                    RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
                End If
            End If
        Catch ex As InvalidOperationException
            ' Marking the port as changed makes the next OpenComPort call attempt Open again
            ' instead of trusting the current state.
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

    ''' <summary>
    ''' SerialPort raises this on a thread of its own, not the UI thread, so UserInterfaceData
    ''' subscribers receive it off the UI thread.
    ''' </summary>
    Friend Sub DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)


        Try

            Dim tempString As String

            ' ReadExisting returns only what is buffered at this moment. A reply such as "!00OK"
            ' followed by a carriage return may come in two events, and each piece is forwarded
            ' separately.
            tempString = SelectedPort.ReadExisting()
            ReceivedDataLength += tempString.Length

            ' The same chunk goes to the command buffer and to the monitor, so both see identical
            ' text in arrival order.
            RaiseEvent UserInterfaceData("AppendToReceiveCommandBufer", tempString, Color.Black)
            RaiseEvent UserInterfaceData("AppendToMonitorTextBox", tempString, Color.Black) 'Monitor activity on COM port

        Catch ex As Exception
            DisplayException(ModuleName, ex)
        End Try

    End Sub

    ''' <summary>
    ''' Builds a one-line red status. For example, an IOException with message "X" raised in method
    ''' Open gives "Exception: X Module: ComPorts. Method: Open".
    ''' </summary>
    Private Sub DisplayException(ByVal moduleName As String, ByVal ex As Exception)
        Dim exceptionMessage As String
        exceptionMessage = "Exception: " & ex.Message & " Module: " & moduleName & ". Method: " & ex.TargetSite.Name
        RaiseEvent UserInterfaceData("DisplayStatus", exceptionMessage, Color.Red)
    End Sub

    ''' <summary>
    ''' Only writes to the console for five error kinds; other kinds are ignored. No state changes,
    ''' so communication goes on after any of them.
    ''' </summary>
    Private Sub ErrorReceived(ByVal sender As Object, ByVal e As SerialErrorReceivedEventArgs)

        Select Case e.EventType
            Case SerialError.Frame
                Console.WriteLine("Framing error.")
                Exit Select
            Case SerialError.Overrun
                Console.WriteLine("Character buffer overrun.")
                Exit Select
            Case SerialError.RXOver
                Console.WriteLine("Input buffer overflow.")
                Exit Select
            Case SerialError.RXParity
                Console.WriteLine("Parity error.")
                Exit Select
            Case SerialError.TXFull
                Console.WriteLine("Output buffer full.")
                Exit Select
        End Select

    End Sub

    ''' <summary>
    ''' Lists the machine's port names and records whether any exist; OpenComPort depends on the
    ''' flag it sets.
    ''' </summary>
    Friend Shared Sub FindComPorts()

        myPortNames = IO.Ports.SerialPort.GetPortNames()

        If myPortNames.Length > 0 Then
            comPortExists = True
            ' Sorted so the list reads in order; for example COM3, COM1 becomes COM1, COM3.
            Array.Sort(myPortNames)
        Else
            comPortExists = False
        End If

    End Sub

    ''' <summary>
    ''' Opens SelectedPort if it is closed or marked as changed, sets timeouts and handlers, and
    ''' tells the UI. Returns True only when this call opened the port.
    ''' </summary>
    Friend Function OpenComPort() As Boolean

        Dim comPortOpened As Boolean = False

        Try
            If comPortExists Then

                ' The previous port is closed before the selected one opens, so switching ports
                ' leaves just one of them open.
                If PreviousPort.IsOpen Then
                    CloseComPort(PreviousPort)
                End If

                ' With Or, both sides are evaluated; the port is opened when it is closed or when
                ' PortChanged asks for a reopen.
                If Not SelectedPort.IsOpen Or PortChanged Then
                    SelectedPort.Open()
                    ' SerialPump.Start receives the port right after Open, before the timeouts and
                    ' handlers below are set.
                    SerialPump.Start(SelectedPort)

                    ' Checked again so the setup below runs only when Open actually succeeded.
                    If SelectedPort.IsOpen Then

                        ' Reads and writes that block longer than 5000 ms end with a
                        ' TimeoutException, which this method does not catch.
                        SelectedPort.ReadTimeout = 5000
                        SelectedPort.WriteTimeout = 5000

                        ' A reopened port still holds the handlers of its earlier opening: attach them once.
                        RemoveHandler SelectedPort.DataReceived, SerialDataReceivedEventHandler1
                        RemoveHandler SelectedPort.ErrorReceived, SerialErrorReceivedEventHandler1
                        AddHandler SelectedPort.DataReceived, SerialDataReceivedEventHandler1
                        AddHandler SelectedPort.ErrorReceived, SerialErrorReceivedEventHandler1

                        ' Settings are displayed first, then the status line is cleared of any
                        ' earlier error.
                        RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)
                        RaiseEvent UserInterfaceData("DisplayStatus", "", Color.Black)

                        comPortOpened = True
                        ' Clearing PortChanged makes later calls skip reopening while the port
                        ' stays open.
                        PortChanged = False
                    End If
                End If

            End If

        Catch ex As InvalidOperationException
            ' A failed open leaves both flags set, so the next call tries Open again.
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

        ' False when no ports exist, when the port was already open and unchanged, or when a
        ' caught exception occurred.
        Return comPortOpened

    End Function

    ''' <summary>
    ''' Callback for an asynchronous WriteToComPort call. After a successful write it takes the
    ''' first carriage-return-ended command from TxCommand, sets ReadyToTransmit from its network
    ''' address, may recover queued commands, and shows the command in the transmit monitor.
    ''' </summary>
    Friend Sub WriteCompleted(ByVal ar As IAsyncResult)
        Dim PromptChar As String = "!"
        Dim DelegateReturn As Boolean
        Dim WriteAsyncState As String
        WriteAsyncState = DirectCast(ar.AsyncState, String)

        Dim worker As WriteToComPortDelegate

        ' The IAsyncResult is the remoting AsyncResult created by an asynchronous delegate call;
        ' its AsyncDelegate is the delegate that made the call, and EndInvoke must be called on
        ' it.
        worker = CType(CType(ar, Runtime.Remoting.Messaging.AsyncResult).AsyncDelegate, WriteToComPortDelegate)

        ' EndInvoke returns WriteToComPort's Boolean and rethrows any exception that call raised.
        DelegateReturn = worker.EndInvoke(ar)

        ' When the write reports False, nothing is appended and ReadyToTransmit keeps its earlier
        ' value.
        If DelegateReturn Then
            TxCommand += WritenText
            Dim CharPos As Integer
            Do
                ' InStr is 1-based and returns 0 when not found. With no carriage return, the loop
                ' runs once and leaves the text in TxCommand for the next completion to extend.
                CharPos = InStr(TxCommand, Chr(13), CompareMethod.Binary)
                Dim CharPosPrompt As Integer = InStr(TxCommand, PromptChar, CompareMethod.Binary)
                ' A nonzero position counts as True.
                If CharPos Then ' means found much user defined string  Like !00 
                    '  determine  Netaddress
                    If CharPosPrompt = 1 Then
                        ' For "!05ABC" followed by a carriage return, CharPosPrompt is 1 and Mid
                        ' takes 2 characters from position 2, giving "05".
                        Dim strNetAdrs As String = Mid(TxCommand, CharPosPrompt + 1, 2)
                        ' Only address "00" leaves the system ready; with "05" from the example,
                        ' ReadyToTransmit becomes False and pending queue entries are recovered.
                        If strNetAdrs <> "00" Then
                            ReadyToTransmit = False 'when the message is not for our NetAddress ignored and keep system in Waiting state
                            If TxQueueTailIndex > 0 Then  ' Check Queue for any pending Command
                                RecupTxQueue()
                            End If
                        Else
                            ReadyToTransmit = True 'assume good for all slave devices
                        End If
                    Else
                        ' Case wehn the char request to receive is implicit. We don t ensure  read left right  order on  response string
                        ReadyToTransmit = False
                        If TxQueueTailIndex > 0 Then  ' Check Queue for any pending Command
                            RecupTxQueue()
                        End If
                    End If

                    ' For the example, CharPos is 7, so CommandSent is "!05ABC" without the
                    ' carriage return.
                    Dim CommandSent As String = Left(TxCommand, CharPos - 1)
                    TxCommand = Mid(TxCommand, CharPos + 1)
                    RaiseEvent UserInterfaceData("DisplayTransmitedDataInTr", CommandSent, Color.Red) ' display TransmitedData In Transmit Monitor     
                    ' Emptying TxCommand makes the next InStr return 0, so the loop ends after the
                    ' first command. Any text after that carriage return is discarded.
                    TxCommand = ""
                End If
            Loop Until CharPos = 0

            ' Runs after every successful write, whether or not a full command was found.
            RaiseEvent UserInterfaceData("UpdateStatusLabel", "", Color.Black)

        End If

    End Sub

End Class
