' Holds the calibration and maintenance menu handlers of the main form for an instrument reached
' over serial ports, plus a raw reply reader and a toggled log file. Most handlers follow one
' sequence: build a warning text, open UserPort1 if it is closed and refresh the status display,
' queue text commands through ComPorts.SendComandToTxQueue, ask the user to confirm, and then open
' a modal calibration dialog. The gas table handlers read the current device record,
' ComPorts.allGiDevices(CurDevInd), and open their dialog only when its ActiveGasTable is "U".
' ModBusTimer_Tick reads one reply from UserPort2, decodes it with ModBus.convert_modbus_data, and
' reports failures according to ModBusCommand. OpenTempLogFile toggles a log file whose stream,
' writer and flags are kept in form fields, so opening and closing must alternate through the same
' method.
Imports System.ComponentModel
Imports System.Threading
Imports System.IO
Imports System.IO.Ports
Imports System.Drawing.Printing
Imports System.Windows.Forms.DataVisualization

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

    'Stuff for User Serial Port
    Public blUtilFlagCR As Boolean 'Util port Carriage Return
    ''' <summary>
    ''' Copied into UserPort2.RxString at the start of each ModBusTimer tick, then cleared once the
    ''' reply has been converted. Whatever arms the timer must set it again before the next reply.
    ''' </summary>
    Public strUtilRxTerm As String 'Util port string terminator 
    'Stuff for IMV controller array (serial number is the unique identifier)

    Friend AnalogCalActive As Boolean
    ''' <summary>
    ''' Raised just before the USetSpan dialog opens. It is never lowered in this file.
    ''' </summary>
    Friend USetSpanActive As Boolean
    ''' <summary>
    ''' Chooses how ModBusTimer_Tick reads the converted reply. Zero means an exact match on whole
    ''' error strings. Any other value means a match on the first nine characters, which also covers
    ''' exception replies.
    ''' </summary>
    Friend ModBusCommand As Integer

    ''' <summary>
    ''' Stream returned by the save dialog. It is wrapped by Tempsw and closed together with it when
    ''' the log is toggled off.
    ''' </summary>
    Friend TempLogStream As Stream
    Friend TempLogFileOpened As Boolean ' Is temporary file in the VOC Sensor Test mode being opened for background log?
    ''' <summary>
    ''' Full path chosen in the save dialog. It is emptied when the log is closed.
    ''' </summary>
    Friend TempLogFileName As String
    ''' <summary>
    ''' Reset to False whenever the log file is closed.
    ''' </summary>
    Friend TempLogFileHeader As Boolean
    ''' <summary>
    ''' Writer over TempLogStream. It exists only while TempLogFileOpened is True.
    ''' </summary>
    Friend Tempsw As StreamWriter
    Private a() As Short
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

    ''' <summary>
    ''' Handles one reply per armed timer. It reads up to 63 raw bytes from UserPort2, builds a hex
    ''' trace and a character string from them, converts the string with ModBus.convert_modbus_data,
    ''' and shows a message box only for failures. Successful replies produce no message here.
    ''' </summary>
    Private Sub ModBusTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModBusTimer.Tick
        Dim TempBuffer As String
        Dim TotalFF As String
        Dim BytesRead As Integer
        Dim i As Integer
        Dim ByteArray(64) As Byte
        Dim TempString As String
        Dim FormatedMsg As String


        ' Stopping and disabling the timer makes each arming a single shot, so one reply is
        ' processed once. The code that sends the request has to restart the timer.
        ModBusTimer.Stop()
        ModBusTimer.Enabled = False

        UserPort2.RxString = strUtilRxTerm
        If UserPort2.ReadyToTransmit = False Then
        End If
        UserPort2.ReadyToTransmit = True
        blUtilFlagCR = True
        'Close the receive timer to prevent another callback during processing of the first message
        tmrUtilRxTimeOut.Stop()

        ' BytesRead is the count actually filled, and it alone bounds the loop below, so stale
        ' bytes past it in the array are never used.
        BytesRead = UserPort2.SelectedPort.Read(ByteArray, 0, 63)

        TempString = ""
        TotalFF = ""

        ' The loop runs from 1 to BytesRead and indexes with i - 1. With the bytes 01 and 03,
        ' TotalFF becomes "1 3 " (Hex drops leading zeros) and TempString becomes Chr(1) & Chr(3).
        ' With zero bytes read the loop is skipped and both strings stay empty.
        For i = 1 To BytesRead
            TotalFF = TotalFF & Hex(ByteArray(i - 1)) & " "
            TempString = TempString & Chr(ByteArray(i - 1))
        Next
        Console.WriteLine("Received: " & TotalFF)

        ' Any reply, even a failed decode, clears the displayed status and the error counter,
        ' because receiving bytes counts as the port communicating.
        AccessForm("DisplayStatus", "", Color.Black)
        UtilCommErrorCounter = 0

        'The calibration form requested this message, so take care of it here
        TempBuffer = ModBus.convert_modbus_data(0, TempString)
        ' Cleared after use so a later reply does not reuse this terminator.
        strUtilRxTerm = ""

        ' For command zero only the two full error strings trigger a message. Every other
        ' converted result falls through the empty Case Else.
        If ModBusCommand = 0 Then
            Select Case TempBuffer
                Case "No Response"
                    MessageBox.Show("There was No Response from the controller!" & Chr(13) & " Check Settings and try again. Click OK to Exit!")
                Case "CRC ERROR"
                    MessageBox.Show("A CRC Error occurred in the last packet!")
                Case Else
            End Select
        Else
            ' Only the first nine characters are compared, which is why "No Response" appears here
            ' as "No Respon". It also lets exception replies that start with "Ex.Error:" match
            ' whatever follows the prefix.
            FormatedMsg = Strings.Left(TempBuffer, 9)
            Select Case FormatedMsg
                Case "No Respon"
                    MessageBox.Show("There was No Response from the controller!" & Chr(13) & " Check Settings and try again. Click OK to Exit!")
                Case "CRC ERROR"
                    MessageBox.Show("A CRC Error occurred in the last packet!")
                Case "Ex.Error:"
                    TotalFF = "An exception error occurred!"
                    ' The exception code is taken from the last two characters with Val. A buffer
                    ' ending in "02" gives 2, which selects "Illegal Register". Codes other than 1
                    ' to 3, or text that Val reads as 0, show only the generic first line.
                    Select Case Val(Strings.Right(TempBuffer, 2))
                        Case 1
                            TotalFF = TotalFF & Chr(13) & "Error 1 - Illegal Command!"
                        Case 2
                            TotalFF = TotalFF & Chr(13) & "Error 2 - Illegal Register!"
                        Case 3
                            TotalFF = TotalFF & Chr(13) & "Error 3 - Illegal Data Value!"
                    End Select
                    MessageBox.Show(TotalFF)
            End Select
        End If
        ' Set again on the way out, so every path through the handler, including each error box,
        ' leaves the port marked as ready to transmit.
        UserPort2.ReadyToTransmit = True
    End Sub

    Private Sub mnuCommands_OpenOrClosePort2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCommands_OpenOrClosePort2.Click
        'Do Nothing
    End Sub

    Private Sub ToolStripMenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Each call flips the log state: the first call opens a file and the next closes it.
        OpenTempLogFile()
    End Sub
    ''' <summary>
    ''' Works as a toggle on TempLogFileOpened. When no log is open, it offers a save dialog, opens
    ''' the chosen file and wraps it in a StreamWriter. When a log is open, it closes the writer and
    ''' stream and resets all log fields. A cancelled dialog or a failed open leaves
    ''' TempLogFileOpened False, so the next call tries to open again.
    ''' </summary>
    Private Sub OpenTempLogFile()
        Dim loc As Integer
        Dim str As String
        Dim dlgOpenFile As New SaveFileDialog()
        Dim chDelimiter As String = "/"
        Dim strNow As String
        If Not TempLogFileOpened Then
            dlgOpenFile.Filter = "ZFM Temperature Test Log Files (*.ZTL)|*.ztl|All Files (*.*)|*.*"
            dlgOpenFile.FilterIndex = 1
            dlgOpenFile.InitialDirectory = "R:\Electronics Calibrations\OOB\Temperature\"
            dlgOpenFile.RestoreDirectory = True

            ' The underscore is added only when a serial number exists, so the timestamp is
            ' separated from it. With no serial number the name starts directly with the date
            ' part.
            If Len(ComPorts.allGiDevices(CurDevInd).SerialNumber) > 0 Then
                strNow = Date.Now.ToString("_MM-dd-yyyy_HH-mm-ss")
            Else
                strNow = Date.Now.ToString("MM-dd-yyyy_HH-mm-ss")
            End If
            str = ComPorts.allGiDevices(CurDevInd).SerialNumber

            'Remove everything up to the : in the serial number, as it fouls up the File Name
            Do
                ' Repeats until no colon is left, each pass dropping everything up to and
                ' including the first colon. The serial "A:B:C" becomes "B:C" and then "C", and
                ' the third pass finds loc = 0 and ends the loop because the Integer condition is
                ' then False. For serial "AB:12" the suggested name is
                ' "12_MM-dd-yyyy_HH-mm-ss_TempLog" with the current date filled in.
                loc = InStr(str, ":")
                If loc <> 0 Then str = Mid(str, loc + 1)
            Loop While loc
            dlgOpenFile.FileName = str & strNow & "_TempLog"


            ' Cancelling the dialog changes nothing, so the log stays closed.
            If dlgOpenFile.ShowDialog() = DialogResult.OK Then
                Try
                    ' SaveFileDialog.OpenFile creates the chosen file or overwrites it, and
                    ' returns the open stream.
                    TempLogStream = dlgOpenFile.OpenFile()
                    If Not (TempLogStream Is Nothing) Then
                        Tempsw = New StreamWriter(TempLogStream)
                        TempLogFileName = dlgOpenFile.FileName
                        ' The flag is set only after both the stream and the writer exist, so the
                        ' close branch never runs without them.
                        TempLogFileOpened = True
                    Else
                        MessageBox.Show("Error opening File: " & dlgOpenFile.FileName & "   Can not open!")
                    End If
                Catch Ex As Exception
                    ' The open flag and the file name are left unchanged here, so the log still
                    ' counts as closed.
                    MessageBox.Show(Ex.Message)
                End Try
            Else
            End If
        Else
            'Close the temp data log file
            Tempsw.Close()
            ' StreamWriter.Close already closes the stream it wraps, so this call acts on a stream
            ' that is already closed.
            TempLogStream.Close()
            TempLogFileOpened = False
            TempLogFileName = ""
            ' Reset along with the other log state, so the next file opened starts with this flag
            ' False.
            TempLogFileHeader = False
        End If
    End Sub
    Private Sub tmrTempLog_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrTempLog.Tick

    End Sub

    Private Sub cmdResetDiagEventsReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdResetDiagEventsReg.Click
        ' Sent through the same transmit queue as all the calibration commands, so it goes out in
        ' order behind anything already queued.
        ComPorts.SendComandToTxQueue("de,r")
    End Sub

    ''' <summary>
    ''' Runs the user gas table span setup. It opens the port if needed, queues a device info read,
    ''' asks for confirmation, and then checks that a user table is active before entering calibrate
    ''' mode and opening the USetSpan dialog with its timer running.
    ''' </summary>
    Private Sub SetSpanToolStripMenuItem_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetSpanToolStripMenuItem.Click
        Dim str As String
        Dim Style As MsgBoxStyle
        Dim title As String
        Dim response As MsgBoxResult
        Dim strGasTable As String
        str = "WARNING: Proceeding with this may cause loosing of the User Gas Table original Calibration Parameters!" & Chr(13) & Chr(10) & _
            "Do You Want perform User Gas Table Initialization?"    ' Define message.
        ' DefaultButton2 makes Cancel the default button, so pressing Enter at the prompt cancels.
        ' Information selects the icon.
        Style = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2    ' Define buttons.
        title = "Click [OK] to Proceed, [Cancel] to Quit"         ' Define title.
        'Open and init the com port
        If UserPort1.PortOpen = False Then
            ' PortOpen takes the result of OpenComPort, so a failed open leaves it False and the
            ' next handler tries again. The display is refreshed in either case.
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        ' Queued before the prompt. The table check after OK reads ActiveGasTable from the device
        ' record as it stands at that moment.
        ComPorts.SendComandToTxQueue("di") 'Read Device Info and active Gas table

        response = MsgBox(str, Style, title)
        If response = MsgBoxResult.Ok Then    ' User chose OK.
            ' The volumetric flow units are saved in EU_Hold before any table check, so they are
            ' stored even when the handler then returns.
            EU_Hold = ComPorts.allGiDevices(CurDevInd).VolFlowUnits
            'First - check if user gas table selected
            If (ComPorts.allGiDevices(CurDevInd).ActiveGasTable <> "U") Then
                ' Define the string characters.
                If ComPorts.allGiDevices(CurDevInd).ActiveGasTable = "M" Then
                    ' Any ActiveGasTable other than "U" or "M" gets this primary table message.
                    ' Both cases end at the Return below without opening a dialog.
                    strGasTable = "Main Gas Table [GT index: 0] is set as Currently Active Table! Main Gas Table can be only Reconfigured but not Recalibrated."
                Else
                    strGasTable = "Primary (Factory Calibrated) Gas Table is set as Currently Active Table! Primary Gas Table can be recalibrated only by autorized personnel."
                End If
                Style = MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
                title = "Wrong Gas Table is selected! Click [OK] to Exit"
                str = strGasTable & Chr(13) & Chr(10) & "In order to use this procedure you must select one of the 10 available User Gas Tables (GT indexes: 1 to 10)." & _
                    Chr(13) & Chr(10) & "Please correct Current Gas Table settings and try again!"
                response = MsgBox(str, Style, title)

                Return
            End If

            ' The flag is raised and calibrate mode is queued only after the table check passes.
            USetSpanActive = True
            ComPorts.SendComandToTxQueue("mw,1000,1")
            ' The timer is configured and started before ShowDialog, because ShowDialog blocks
            ' this handler until USetSpan closes.
            USetSpan.Timer1.Enabled = True
            USetSpan.Timer1.Interval = 500
            USetSpan.Timer1.Start()
            USetSpan.ShowDialog()               'Starts the USetSpan dialog box

        End If
    End Sub

    Private Sub EditPrimaryGTMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditPrimaryGTMenuItem1.Click
        EditPrimaryGasTable()
    End Sub

    Private Sub ExportToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportToolStripMenuItem1.Click
        ' The warning, the confirmation and the table check all happen inside ExportUGTConfigFile.
        ExportUGTConfigFile()
    End Sub
    ''' <summary>
    ''' Same sequence as the span setup, minus calibrate mode. It queues the info and register
    ''' reads, asks for confirmation, and opens UGT_Export only when a user gas table is active.
    ''' Cancel ends the method with nothing but the reads queued.
    ''' </summary>
    Private Sub ExportUGTConfigFile()
        Dim str As String
        Dim Style As MsgBoxStyle
        Dim title As String
        Dim response As MsgBoxResult
        Dim strGasTable As String
        str = "You are about to Export Device original User Gas Table Calibration and Configuration Parameters!" & Chr(13) & Chr(10) & _
            "Do You Want to Export User Gas Table Configuration and Calibration Parameters?"    ' Define message.
        Style = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2    ' Define buttons.
        title = "Click [OK] to Proceed, [Cancel] to Quit"         ' Define title.
        'Open and init the com port
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ComPorts.SendComandToTxQueue("di") 'Read Device Info
        ComPorts.SendComandToTxQueue("mr,1") 'Read Current Gas Table #
        ComPorts.SendComandToTxQueue("mr,2") 'Main Gas Table Gas ID
        ComPorts.SendComandToTxQueue("mr,20") 'Pimary Gas Table Gas ID
        ComPorts.SendComandToTxQueue("mr,21") 'User Gas Table Gas ID
        ComPorts.SendComandToTxQueue("mr,22")

        ' The reads are queued before the prompt, so they are sent whether or not the user
        ' confirms.
        response = MsgBox(str, Style, title)

        If response = MsgBoxResult.Ok Then    ' User chose OK.
            If ComPorts.allGiDevices(CurDevInd).ActiveGasTable <> "U" Then
                ' Define the string characters.
                If ComPorts.allGiDevices(CurDevInd).ActiveGasTable = "M" Then
                    strGasTable = "Main Gas Table [GT index: 0] is set as Currently Active Table! Main Gas Table can be only Reconfigured but not Recalibrated or exported as User Gas Table."
                Else
                    strGasTable = "Primary (Factory Calibrated) Gas Table is set as Currently Active Table! Primary Gas Table can be recalibrated only by autorized personnel and cannot be exported as User Gas Table."
                End If
                Style = MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
                title = "Wrong Gas Table is selected! Click [OK] to Exit"
                str = strGasTable & Chr(13) & Chr(10) & "In order to use this procedure you must select one of the 10 available User Gas Tables (GT indexes: 1 to 10)." & _
                    Chr(13) & Chr(10) & "Please correct Current Gas Table settings and try again!"
                response = MsgBox(str, Style, title)
                Return
            End If
            ' Reached only on OK with ActiveGasTable equal to "U".
            UGT_Export.ShowDialog()
        End If

    End Sub

    Private Sub ImportToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportToolStripMenuItem1.Click
        ImportUGTConfigFile()
    End Sub
    ''' <summary>
    ''' The import counterpart of ExportUGTConfigFile. It uses the same port check, queued reads,
    ''' confirmation and table gate, but opens UGT_Import, and its messages refer to importing from
    ''' a file.
    ''' </summary>
    Private Sub ImportUGTConfigFile()
        Dim str As String
        Dim Style As MsgBoxStyle
        Dim title As String
        Dim response As MsgBoxResult
        Dim strGasTable As String
        str = "WARNING: Proceeding with this may cause loosing of the Device original User Gas Table Calibration and Configuration Parameters!" & Chr(13) & Chr(10) & _
            "Make sure you have selected correct User Gas Table number as a target!" & Chr(13) & Chr(10) & _
            "Do You Want to Import User Gas Table Calibration and Configuration Parameters?"    ' Define message.
        Style = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2    ' Define buttons.
        title = "Click [OK] to Proceed, [Cancel] to Quit"         ' Define title.
        'Open and init the com port
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ComPorts.SendComandToTxQueue("di") 'Read Device Info
        ComPorts.SendComandToTxQueue("mr,1") 'Read Current Gas Table #
        ComPorts.SendComandToTxQueue("mr,2") 'Main Gas Table Gas ID
        ComPorts.SendComandToTxQueue("mr,20") 'Pimary Gas Table Gas ID
        ComPorts.SendComandToTxQueue("mr,21") 'User Gas Table Gas ID
        ComPorts.SendComandToTxQueue("mr,22") 'Cartridge Part Number 
        response = MsgBox(str, Style, title)

        If response = MsgBoxResult.Ok Then    ' User chose OK.
            If ComPorts.allGiDevices(CurDevInd).ActiveGasTable <> "U" Then
                ' Define the string characters.
                If ComPorts.allGiDevices(CurDevInd).ActiveGasTable = "M" Then
                    strGasTable = "Main Gas Table [GT index: 0] is set as Currently Active Table! Main Gas Table can be only Reconfigured but not imported from file."
                Else
                    strGasTable = "Primary (Factory Calibrated) Gas Table is set as Currently Active Table! Primary Gas Table can be recalibrated only by autorized personnel and cannot be imported."
                End If
                Style = MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
                title = "Wrong Gas Table is selected! Click [OK] to Exit"
                str = strGasTable & Chr(13) & Chr(10) & "In order to use this procedure you must select one of the 10 available User Gas Tables (GT indexes: 1 to 10)." & _
                    Chr(13) & Chr(10) & "Please correct Current Gas Table settings and try again!"
                response = MsgBox(str, Style, title)
                Return
            End If
            ' Reached only on OK with a user table active. The target table is whichever one the
            ' device reports as current.
            UGT_Import.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Prepares and opens the K-factor reconfiguration dialog for a user gas table. Unlike the
    ''' other gas table handlers, it queues calibrate mode and all the register reads, including the
    ''' section 30 registers, before the confirmation prompt.
    ''' </summary>
    Private Sub ReconfigurationUsingKFactorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ReconfigurationUsingKFactorToolStripMenuItem.Click
        Dim str As String
        Dim Style As MsgBoxStyle
        Dim title As String
        Dim response As MsgBoxResult
        Dim strGasTable As String
        str = "WARNING: Proceeding with this may cause loosing of the User Gas Table original Calibration Parameters!" & Chr(13) & Chr(10) & _
            "Do You Want perform User Gas Table Reconfiguration using K-Factor?"    ' Define message.
        Style = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2    ' Define buttons.
        title = "Click [OK] to Proceed, [Cancel] to Quit"         ' Define title.
        'Open and init the com port
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ' Reset on every click, before any command is queued, so the dialog starts from this value
        ' rather than from one left by an earlier run.
        UGTReconfiguration.SC_Temp_PGT = "-1000.0"
        ComPorts.SendComandToTxQueue("mw,1000,1") 'enter calibrate mode
        ComPorts.SendComandToTxQueue("mr,1") 'Read Current Gas Table #
        ComPorts.SendComandToTxQueue("mr,2") 'Main Gas Table Gas ID
        ComPorts.SendComandToTxQueue("mr,20") 'Pimary Gas Table Gas ID
        ComPorts.SendComandToTxQueue("mr,21") 'User Gas Table Gas ID
        ComPorts.SendComandToTxQueue("mr,22") 'Cartridge Part Number
        ComPorts.SendComandToTxQueue("di") 'Read Device Info and active Gas table

        ComPorts.SendComandToTxQueue("mr,305") 'section 30 base Gas id
        ComPorts.SendComandToTxQueue("mr,26") 'section 30 volume flag

        response = MsgBox(str, Style, title)

        If response = MsgBoxResult.Ok Then    ' User chose OK.
            ' Saved before the table check, as in the span setup, so EU_Hold is updated even when
            ' the handler returns early.
            EU_Hold = ComPorts.allGiDevices(CurDevInd).VolFlowUnits
            'First - check if user gas table selected
            If (ComPorts.allGiDevices(CurDevInd).ActiveGasTable <> "U") Then
                ' Define the string characters.
                If ComPorts.allGiDevices(CurDevInd).ActiveGasTable = "M" Then
                    strGasTable = "Main Gas Table [GT index: 0] is set as Currently Active Table! Main Gas Table can be only Reconfigured using Main Table Reconfiguration menu selection."
                Else
                    strGasTable = "Primary (Factory Calibrated) Gas Table is set as Currently Active Table! Primary Gas Table can be recalibrated only by autorized personnel."
                End If
                Style = MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
                title = "Wrong Gas Table is selected! Click [OK] to Exit"
                str = strGasTable & Chr(13) & Chr(10) & "In order to use this procedure you must select one of the 10 available User Gas Tables (GT indexes: 1 to 10)." & _
                    Chr(13) & Chr(10) & "Please correct Current Gas Table settings and try again!"
                response = MsgBox(str, Style, title)

                Return
            End If
            ' Cleared just before ShowDialog, so each opening of UGTReconfiguration starts with
            ' this flag False.
            UGTReconfiguration.ReadyToReadEE = False
            UGTReconfiguration.ShowDialog()               'Starts the UGT Reconfiguration dialog box

        End If
    End Sub

    ''' <summary>
    ''' Initializes the primary gas table span. After OK it raises SetSpanActive and queues four
    ''' commands in a fixed order, then opens SetSpanForm with a one-second timer. Cancel queues
    ''' nothing.
    ''' </summary>
    Private Sub SetPGTSpanInitializeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SetPGTSpanInitializeToolStripMenuItem.Click
        Dim str As String
        Dim Style As MsgBoxStyle
        Dim title As String
        Dim response As MsgBoxResult
        Dim span As Double
        span = 100.0 'sets default span to 100.0
        str = "WARNING: Proceeding with this may cause loosing of the device original Calibration Parameters for Primary Gas Table " & Chr(13) & Chr(10) & _
                "Do You Want to perform Primary Gas Table Initialization?"    ' Define en message.
        Style = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2    ' Define buttons.
        title = "Click [OK] to Proceed, [Cancel] to Quit"         ' Define title.
        'Open and init the com port
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        response = MsgBox(str, Style, title)

        If response = MsgBoxResult.Ok Then    ' User chose OK.

            SetSpanActive = True
            ' Calibrate mode is queued first. The write, the gas ID read and the trap into RAM
            ' follow in queue order after it.
            ComPorts.SendComandToTxQueue("mw,1000,1") 'enter calibrate mode
            ComPorts.SendComandToTxQueue("write,9,19870707") ' write flash code

            ComPorts.SendComandToTxQueue("mr,20") ' reads Primary Gas table gas id

            ComPorts.SendComandToTxQueue("tc,m") 'traps current primary gas table mfcinxvg values into ram

            ' The interval is 1000 ms here, against 750 ms in the absolute pressure handler, which
            ' opens the same SetSpanForm.
            SetSpanForm.Timer1.Enabled = True
            SetSpanForm.Timer1.Interval = 1000
            SetSpanForm.Timer1.Start()
            SetSpanForm.ShowDialog()               'Starts the setspan dialog box

        End If
    End Sub
    ''' <summary>
    ''' Tares the flow sensors. It only shows the zero-flow warning and queues "z,n" on OK; no port
    ''' check or dialog is involved.
    ''' </summary>
    Private Sub GasFlowSensorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GasFlowSensorToolStripMenuItem.Click
        Dim str As String
        Dim Style As MsgBoxStyle
        Dim title As String
        Dim response As MsgBoxResult
        str = "WARNING: Make sure Instrument is powered up with No Flow Conditions for at least 15 min." & Chr(13) & _
                "Differential Pressure across inlet and outlet fittings must be Zero." & Chr(13) & _
                "    Do you want to Tare Gas Flow Sensors?   "    ' Define en message.
        Style = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2    ' Define buttons.
        title = "Click [OK] to Proceed, [Cancel] to Quit"         ' Define title.
        response = MsgBox(str, Style, title)
        If response = MsgBoxResult.Ok Then    ' User chose OK.
            ComPorts.SendComandToTxQueue("z,n")  'Tare the flow sensors
        End If
    End Sub

    ''' <summary>
    ''' Tares the absolute pressure sensor. After OK it reuses SetSpanForm with a 750 ms timer and
    ''' raises SetSpanActive, but queues no commands of its own here.
    ''' </summary>
    Private Sub AbsolutePressureSensorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AbsolutePressureSensorToolStripMenuItem.Click
        Dim str As String
        Dim Style As MsgBoxStyle
        Dim title As String
        Dim response As MsgBoxResult
        Dim span As Double
        span = 100.0 'sets default span to 100.0
        str = "WARNING: Make sure Instrument is powered up with No Flow Conditions and both ports open to the atmospher for at least 15 min." & Chr(13) & _
                "Differential Pressure across inlet and outlet fittings must be Zero!" & Chr(13) & Chr(10) & _
                "Do You Want to Tare Absolute Pressure Sensor?"    ' Define en message.
        Style = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2    ' Define buttons.
        title = "Click [OK] to Proceed, [Cancel] to Quit"         ' Define title.
        'Open and init the com port
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        response = MsgBox(str, Style, title)

        If response = MsgBoxResult.Ok Then    ' User chose OK.
            ' The same flag that the primary span initialization raises, so both paths open
            ' SetSpanForm in the same mode.
            SetSpanActive = True
            SetSpanForm.Timer1.Enabled = True
            SetSpanForm.Timer1.Interval = 750
            SetSpanForm.Timer1.Start()
            SetSpanForm.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Calibrates the analog interface. Unlike most handlers, it raises AnalogCalActive and queues
    ''' calibrate mode and the A/D display before the prompt. On OK it starts Timer3 and opens
    ''' AnalogOutCalDialog. On Cancel it lowers the flag again.
    ''' </summary>
    Private Sub AnalogOutputToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AnalogOutputToolStripMenuItem.Click
        Dim str As String
        Dim Style As MsgBoxStyle
        Dim title As String
        Dim response As MsgBoxResult
        str = "WARNING: Your IMV valve Analog Interface was calibrated at the factory. There is no need" & Chr(13) & Chr(10) & _
                "to perform additional analog calibration, unless EEPROM variables" & Chr(13) & Chr(10) & _
                "were accidentally changed or some PCB components were replaced.  " & Chr(13) & Chr(10) & _
                "Proceeding with this may cause loosing of the device original Analog Calibration Parameters!" & Chr(13) & Chr(10) & _
                "Do You Want to perform Analog Interface Calibration?"    ' Define message.
        Style = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2    ' Define buttons.
        title = "Click [OK] to Proceed, [Cancel] to Quit"         ' Define title.
        'Open and init the com port
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ' Raised before the prompt, so the flag is already True while the warning is on screen.
        ' Only the Cancel branch below lowers it in this handler.
        AnalogCalActive = True
        ComPorts.SendComandToTxQueue("mw,1000,1") 'enter calibrate mode
        ComPorts.SendComandToTxQueue("ai,m") 'show A/D values

        response = MsgBox(str, Style, title)

        If response = MsgBoxResult.Ok Then    ' User chose OK.

            AnalogOutCalDialog.Timer3.Start()
            AnalogOutCalDialog.ShowDialog()
        Else
            ' Undoes the flag on cancel. The calibrate mode and A/D commands queued above are not
            ' reversed here.
            AnalogCalActive = False
        End If 'end-OK , else user chose to cancel
    End Sub

    ''' <summary>
    ''' Calibrates the gas temperature sensor. It resets the original GST value, clears the port,
    ''' queues the power-up time and GST register reads, and asks for confirmation. After OK it
    ''' aborts when the power-up time is under half an hour, and otherwise enters calibrate mode,
    ''' resets the dialog's labels and state, and opens ADCReferenceCal with a one-second timer.
    ''' </summary>
    Private Sub TemperatureSensorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TemperatureSensorToolStripMenuItem.Click

        Dim str As String
        Dim Style As MsgBoxStyle
        Dim title As String
        Dim response As MsgBoxResult
        Dim SysError As Color

        str = "WARNING: Your Instrument Gas Temperature Sensor was calibrated at the factory. There is no need to perform " & _
                "additional Temperature Sensor calibration, unless EEPROM variables were accidentally changed or some PCB components were replaced.  " & Chr(13) & Chr(10) & _
                "Proceeding with this may cause loosing of the device original Temperature Sensor calibration!" & Chr(13) & Chr(10) & _
                "Consult Factory for proper calibration technics! Start Calibration only if instrument was under power at least 30 minutes!" & Chr(13) & Chr(10) & _
                "Do You Want to perform Gas Temperature Sensor Calibration?"    ' Define message.
        Style = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2    ' Define buttons.
        title = "Click [OK] to Proceed, [Cancel] to Quit"         ' Define title.

        'Clear out Original GST
        ADCReferenceCal.OriginalGSTvalue = "9999"

        'Open and init the com port
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        ComPorts.SendComandToTxQueue("c,p") 'Clear the Com Port

        ' Both reads go out before the prompt, so their results are needed before the power-up
        ' check after OK.
        ComPorts.SendComandToTxQueue("mr,147") 'Read Time from Power Up
        ComPorts.SendComandToTxQueue("mr,208") 'Read Current GST reg

        response = MsgBox(str, Style, title)

        If response = MsgBoxResult.Ok Then    ' User chose OK.
            ' TimeSincePowerUp is in hours, so 0.5 is 30 minutes; Val gives 0 for text that does
            ' not start with a number, so an unread value aborts the calibration.
            If Val(ADCReferenceCal.TimeSincePowerUp) < 0.5 Then
                MessageBox.Show("Instrument is powered up only for " & ADCReferenceCal.TimeSincePowerUp & " hours!" & Chr(13) & Chr(10) & _
                                "Make sure instrument is powered up for at least 30 minutes! Calibration is Aborted. Click [OK] to continue.")
                Return

            Else
                ' Calibrate mode is queued only after the power-up check passes. An aborted run
                ' leaves the device out of calibrate mode and ADCRefCalActive unchanged.
                ADCRefCalActive = True
                ComPorts.SendComandToTxQueue("mw,1000,1") 'enter calibrate mode
                ADCReferenceCal.Timer1.Interval = 1000
                ADCReferenceCal.Timer1.Enabled = True
                ADCReferenceCal.CalInProcess = False
                ADCReferenceCal.Label2.Visible = False
                ADCReferenceCal.lblGSTaverage.Visible = False
                ' Starting the timer before the property resets is harmless, because the dialog is
                ' only shown at the end of this block.
                ADCReferenceCal.Timer1.Start()     'enables display timer
                ' The GST average and offset labels are emptied and set back to black on white,
                ' and the other labels are hidden, so the reused dialog opens without results from
                ' an earlier calibration.
                ADCReferenceCal.lblGSTaverage.Text = ""
                ADCReferenceCal.lblGSTaverage.ForeColor = Color.Black
                ADCReferenceCal.lblGSTaverage.BackColor = Color.White
                ADCReferenceCal.lblGasTempOffset.ForeColor = Color.Black
                ADCReferenceCal.lblGasTempOffset.BackColor = Color.White
                ADCReferenceCal.lblGasTempOffset.Text = ""
                ADCReferenceCal.Label1.Visible = False
                ADCReferenceCal.CalInProcess = False
                ' ShowDialog blocks until the calibration dialog closes, and the timer keeps
                ' running while it is open.
                ADCReferenceCal.ShowDialog()               'Starts the ADCReferenceCal calibration
            End If
        End If
    End Sub

End Class
