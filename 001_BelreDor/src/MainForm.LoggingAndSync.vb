' Records flow-meter readings to a tab-separated log file and steps through every device on the
' RS-485 bus to resynchronise it. The form also routes most toolbar and menu clicks to other
' routines. OpenPIdataLofFile toggles the log file: it sets PIlogStream, PIsw and PILogFileOpened,
' which the tick handlers check before writing. btnPILogControl_Click starts or stops one of two
' record timers, and tmrPIRecord_Tick writes one line per tick for the current device.
' SyncAllActiveDev queues commands for index 0. Each tmrSincAll tick then moves CurDevInd on until
' LastIndex; at the end it restores the saved index, writes the all-device header once and starts
' tmrAllPIRead.
Imports System.Threading
Imports System.IO
Imports System.IO.Stream
Imports System.IO.Ports
Imports BelreDor.ComPorts

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tmrPIRecord As System.Windows.Forms.Timer
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents tmrSincAll As System.Windows.Forms.Timer
    Friend WithEvents tmrAllPIRead As System.Windows.Forms.Timer
    Friend WithEvents tmrAllPIRecord As System.Windows.Forms.Timer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblStanby As System.Windows.Forms.Label
    Friend WithEvents btnPILogControl As System.Windows.Forms.Button

    ''' <summary>
    ''' Reset from allGiDevices(CurDevInd).RS845Address each time the sync code changes CurDevInd,
    ''' so it always follows the current index.
    ''' </summary>
    Public strCurrentAddress As String
    ''' <summary>
    ''' Index into allGiDevices and allPiDevices. The sync sequence borrows it and puts the saved
    ''' value back when it ends.
    ''' </summary>
    Public CurDevInd As Integer
    ''' <summary>
    ''' Declared with upper bound 64, so it has 65 slots. The header code reads it using indexes
    ''' taken from AllPIDevIndexes.
    ''' </summary>
    Public myDeviceName(64) As String
    ''' <summary>
    ''' Highest index with PresentOnBus set, found by SyncAllActiveDev; tmrSincAll_Tick stops
    ''' advancing once CurDevInd passes it.
    ''' </summary>
    Friend LastIndex As Integer
    ''' <summary>
    ''' Holds the user's CurDevInd while the sync sequence walks the bus, so it can be restored at
    ''' the end.
    ''' </summary>
    Friend CurDevIndexTmp As Integer
    ''' <summary>
    ''' Highest index that is both present and ActuallyOnBus, set while AllPIDevIndexes is being
    ''' filled.
    ''' </summary>
    Friend LastPIIndex As Integer
    ''' <summary>
    ''' Number of entries filled in AllPIDevIndexes; it bounds the per-device header loop.
    ''' </summary>
    Friend TotalPIDev As Integer
    Friend NumOfControllers As Integer
    Friend AllDev As Integer
    ''' <summary>
    ''' Number of mask bits 0 to 5 set in savedPIlogMask when the header was built.
    ''' </summary>
    Friend TotalRecPVNumber As Integer
    Friend AllDevSynchronized As Boolean
    Friend Totalizer(64) As Label
    ''' <summary>
    ''' Decides which record timer the log button drives, and whether the end of a sync builds the
    ''' device list and starts tmrAllPIRead.
    ''' </summary>
    Friend RunAllPIupdateActive As Boolean
    ''' <summary>
    ''' True from the start of SyncAllActiveDev until tmrSincAll_Tick passes LastIndex.
    ''' </summary>
    Friend SyncAllActive As Boolean
    Friend PIlogStream As System.IO.Stream
    Friend PILogFileOpened As Boolean
    Friend PILogFileName As String
    ''' <summary>
    ''' Ensures the multi-device header is written once per opened file; it is cleared on both open
    ''' and close.
    ''' </summary>
    Friend PILogFileHeader As Boolean
    Friend PIsw As System.IO.StreamWriter
    Friend PILogRecActive As Boolean
    Friend AllPILogRecActive As Boolean

    ''' <summary>
    ''' Acts as a toggle. When no log file is open it asks for a file name and opens a writer;
    ''' otherwise it closes the writer and stream and resets the UI and state flags.
    ''' </summary>
    Private Sub OpenPIdataLofFile()
        Dim saveFileDialog1 As New SaveFileDialog()

        Dim DevSerNum As String
        Dim tmpstr As String
        Dim tmpstr1 As String
        Dim PosOfChar As Integer
        If PILogFileOpened = False Then
            saveFileDialog1.Filter = "DPM PI Log Files (*.DPI)|*.dpi|All Files (*.*)|*.*"
            saveFileDialog1.FilterIndex = 1
            saveFileDialog1.RestoreDirectory = True
            PILogFileHeader = False
            ' The underscore is added only when a serial number exists, so it separates the serial
            ' from the timestamp.
            If (Len(allGiDevices(CurDevInd).SerialNumber) > 0) Then
                tmpstr = Date.Now.ToString("_MM-dd-yyyy_HH-mm-ss")
            Else
                tmpstr = Date.Now.ToString("MM-dd-yyyy_HH-mm-ss")
            End If
            DevSerNum = allGiDevices(CurDevInd).SerialNumber
            tmpstr1 = DevSerNum
            ' Keeps only the text after the last colon in the serial number. For example
            ' "AB:12:345" becomes "12:345", then "345", and the loop ends when InStr returns 0.
            Do
                PosOfChar = InStr(tmpstr1, ":")
                ' A non-zero position counts as True in VB, so this runs only when a colon was
                ' found.
                If PosOfChar Then
                    tmpstr1 = Mid(tmpstr1, PosOfChar + 1)
                End If
            Loop Until (PosOfChar = 0)
            DevSerNum = tmpstr1
            ' The suggested name is the trimmed serial, then the timestamp, then "_PILog", e.g.
            ' "345_MM-dd-yyyy_HH-mm-ss_PILog" with the live date filled in.
            saveFileDialog1.FileName = DevSerNum & tmpstr & "_PILog"

            ' On Cancel nothing changes, so PILogFileOpened stays False.
            If (saveFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                Try
                    ' SaveFileDialog.OpenFile creates the file, or overwrites an existing one with
                    ' the chosen name.
                    PIlogStream = saveFileDialog1.OpenFile()
                    If Not PIlogStream Is Nothing Then
                        ' All later log lines, from this file's tick handlers and the header code,
                        ' go through PIsw rather than the raw stream.
                        PIsw = New System.IO.StreamWriter(PIlogStream)
                        PILogFileName = saveFileDialog1.FileName
                        ' Setting this flag lets tmrPIRecord_Tick and the header code write; the
                        ' menu and button captions switch to the close action.
                        PILogFileOpened = True
                        Me.ToolStripMenuItem1.Text = "Close PI Log File"
                        Me.OpenToolStripButton.Text = "ClosePI"
                        Me.OpenToolStripButton.Checked = True
                    Else
                        MessageBox.Show("Error opening File: " & saveFileDialog1.FileName & "   Can not open!")
                    End If
                Catch Ex As Exception
                    MessageBox.Show(Ex.Message)
                End Try

            Else

            End If
        Else
            ' Closing the writer first flushes its buffered lines. StreamWriter.Close also closes
            ' the underlying stream, so the next call does nothing more.
            PIsw.Close()
            PIlogStream.Close()

            Me.ToolStripMenuItem1.Text = "Open PI Log File"
            Me.OpenToolStripButton.Text = "OpenPI"
            Me.OpenToolStripButton.Checked = False

            PILogFileOpened = False
            PILogFileName = ""
            ' Cleared so that the next file opened gets its own header.
            PILogFileHeader = False

        End If

    End Sub

    ''' <summary>
    ''' In all-device update mode this toggles tmrAllPIRecord and returns; otherwise it toggles
    ''' tmrPIRecord for the current device. Neither branch checks whether a log file is open; the
    ''' tick handler does that.
    ''' </summary>
    Private Sub btnPILogControl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPILogControl.Click
        If RunAllPIupdateActive = True Then

            If AllPILogRecActive = False Then
                AllPILogRecActive = True
                Me.btnPILogControl.Text = "Stop PI Log"
                ' The interval is in milliseconds, so a sample setting of 5 seconds gives 5000.
                ' Timer.Interval rejects values below 1, so savedLogSampleInt must be at least 1.
                Me.tmrAllPIRecord.Interval = savedLogSampleInt * 1000
                Me.tmrAllPIRecord.Start()
                Me.btnPILogControl.BackColor = System.Drawing.Color.Pink
                Beep()
            Else
                Me.tmrAllPIRecord.Stop()
                AllPILogRecActive = False
                Me.btnPILogControl.Text = "Start PI Log"
                Me.btnPILogControl.BackColor = System.Drawing.Color.Beige
                Beep()
            End If
            ' Returning here keeps the single-device timer from also being toggled in the same
            ' click.
            Exit Sub
        End If

        If PILogRecActive = False Then
            PILogRecActive = True
            Me.btnPILogControl.Text = "Stop PI Log"
            Me.tmrPIRecord.Interval = savedLogSampleInt * 1000
            Me.tmrPIRecord.Start()
            Me.btnPILogControl.BackColor = System.Drawing.Color.Pink
            Beep()
        Else
            Me.tmrPIRecord.Stop()
            PILogRecActive = False
            Me.btnPILogControl.Text = "Start PI Log"
            Me.btnPILogControl.BackColor = System.Drawing.Color.Beige
            Beep()
        End If
    End Sub
    ''' <summary>
    ''' Writes one line per tick, made of a timestamp and then the readings of the current device
    ''' picked by bits 0 to 10 of savedPIlogMask, in fixed bit order. It does nothing unless a file
    ''' is open and recording is on.
    ''' </summary>
    Private Sub tmrPIRecord_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrPIRecord.Tick
        Dim DatatLogMask, DatatLogCheck As Integer
        Dim KK As Integer
        Dim tmpstr As String
        Dim RecData As String
        Dim tmpdate As Date
        Dim I As Integer

        If PILogFileOpened = True Then
            If PILogRecActive = True Then

                If Not PIlogStream Is Nothing Then
                    ' KK counts the fields already appended, so a separator is added only before
                    ' the second and later fields.
                    KK = 0
                    RecData = ""
                    tmpdate = Date.Now()
                    tmpstr = tmpdate.ToString("MM/dd/yyyy HH:mm:ss") & vbTab
                    For I = 0 To 10
                        DatatLogMask = (1 << I)
                        DatatLogCheck = DatatLogMask And savedPIlogMask
                        If DatatLogCheck > 0 Then
                            Select Case I
                                Case 0
                                    If KK > 0 Then
                                        RecData = RecData & vbTab
                                    End If
                                    RecData = RecData & allPiDevices(CurDevInd).MassFlow
                                Case 1
                                    If KK > 0 Then
                                        RecData = RecData & vbTab
                                    End If
                                    RecData = RecData & allPiDevices(CurDevInd).VolFlow
                                Case 2
                                    If KK > 0 Then
                                        ' The totalizer and register fields get two tabs before
                                        ' them, not one, which leaves an empty column ahead of
                                        ' each.
                                        RecData = RecData & vbTab & vbTab
                                    End If
                                    RecData = RecData & allPiDevices(CurDevInd).Total1Reading
                                Case 3
                                    If KK > 0 Then
                                        RecData = RecData & vbTab & vbTab
                                    End If
                                    RecData = RecData & allPiDevices(CurDevInd).Total2Reading
                                Case 4
                                    If KK > 0 Then
                                        RecData = RecData & vbTab
                                    End If
                                    RecData = RecData & allPiDevices(CurDevInd).GasTemperature
                                Case 5
                                    If KK > 0 Then
                                        RecData = RecData & vbTab
                                    End If
                                    RecData = RecData & allPiDevices(CurDevInd).GasPressure
                                Case 6
                                    If KK > 0 Then
                                        RecData = RecData & vbTab
                                    End If
                                    ' For the three alarm readings an extra tab is written before
                                    ' the value even when it is the first field, so an empty
                                    ' column always comes before it.
                                    RecData = RecData & vbTab & allPiDevices(CurDevInd).FlowAlarmReading
                                Case 7
                                    If KK > 0 Then
                                        RecData = RecData & vbTab
                                    End If
                                    RecData = RecData & vbTab & allPiDevices(CurDevInd).TempAlarmReading
                                Case 8
                                    If KK > 0 Then
                                        RecData = RecData & vbTab
                                    End If
                                    RecData = RecData & vbTab & allPiDevices(CurDevInd).PresAlarmReading

                                Case 9
                                    If KK > 0 Then
                                        RecData = RecData & vbTab & vbTab
                                    End If
                                    RecData = RecData & allPiDevices(CurDevInd).AlarmEventReg

                                Case 10
                                    If KK > 0 Then
                                        RecData = RecData & vbTab & vbTab
                                    End If
                                    RecData = RecData & allPiDevices(CurDevInd).DiagnosticEventReg


                            End Select
                            KK = KK + 1
                        End If

                    Next I

                    ' If the mask has none of bits 0 to 10 set, no line is written at all, not
                    ' even a timestamp-only line.
                    If KK > 0 Then
                        RecData = tmpstr & RecData
                        ' WriteLine is buffered by the StreamWriter; the text reaches the file
                        ' when the writer flushes or is closed.
                        PIsw.WriteLine(RecData)

                    End If

                Else
                    ' Shown on every tick while the stream is Nothing, because recording is not
                    ' stopped here.
                    MessageBox.Show("Error when writing to File: " & PILogFileName & "   File does not exist!")
                End If

            End If

        End If

    End Sub
    Private Sub RS485BusConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RS485BusConfigurationToolStripMenuItem.Click
        RS485BusConfiguration()
    End Sub
    ''' <summary>
    ''' Shared by the menu item and ToolStripButton5, so both open the same bus settings dialog.
    ''' </summary>
    Private Sub RS485BusConfiguration()
        BusSettingsDialog.ShowDialog()
    End Sub
    Private Sub ToolStripButton11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton11.Click
        OpenCloseAlarmLogFile()
    End Sub

    Private Sub OpenToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripButton.Click
        OpenPIdataLofFile()
    End Sub
    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        OpenTerminalWindow()
    End Sub
    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton3.Click
        SyncCurrent()
    End Sub
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
        RunStopPIUpdateCurrent()
    End Sub
    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        RS485BusConfiguration()
    End Sub
    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        ComPortSettings()
    End Sub
    Private Sub ToolStripButton7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton7.Click
        MeterSettings()
    End Sub
    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        ExportConfigFile()
    End Sub
    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        ImportConfigurationFile()
    End Sub
    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        EditConfiguration()
    End Sub
    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        CreateRS485DatabaseFile()
    End Sub
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        AboutBox1.ShowDialog()

    End Sub
    Private Sub ViewHelpToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewHelpToolStripMenuItem.Click

        Console.Write(Application.StartupPath)

        Try
            ' The help file is looked up next to the executable. A missing file or a failure is
            ' reported in a message box rather than thrown.
            Help.ShowHelp(Me, Application.StartupPath & "\DPM-HELP.chm")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub
    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        Try
            Help.ShowHelp(Me, Application.StartupPath & "\DPM-HELP.chm")
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    Private Sub DataLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub EventLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EventLogToolStripMenuItem.Click
        EL_FromFile.ShowDialog()
    End Sub

    ''' <summary>
    ''' Opens the COM port and refreshes the settings and status displays only if the port is
    ''' closed, then shows the diagnostic dialog either way.
    ''' </summary>
    Private Sub DiagnosticToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiagnosticToolStripMenuItem.Click
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If
        Diagnostic.ShowDialog()
    End Sub
    Private Sub SynchroniseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SynchroniseAllToolStripMenuItem.Click
        SyncAllActiveDev()
    End Sub
    ''' <summary>
    ''' Starts the bus-wide sync. It opens the port if needed, clears each device's bus flag and
    ''' error counter, and finds how many devices are present and the last one. It then queues the
    ''' command set for index 0 and leaves the remaining devices to tmrSincAll_Tick.
    ''' </summary>
    Private Sub SyncAllActiveDev()
        Dim DevCout As Integer
        LastIndex = 0
        DevCout = 0
        Dim LoopVar As Integer

        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", System.Drawing.Color.Black)
            AccessForm("DisplayStatus", "", System.Drawing.Color.Black)
        End If

        ' Loops over all 64 slots. ActuallyOnBus is cleared here, so after the sync only devices
        ' marked again are put into AllPIDevIndexes.
        For LoopVar = 0 To 63
            allPiDevices(LoopVar).ActuallyOnBus = False
            allPiDevices(LoopVar).AllPIErrorCounter = 0
            If allGiDevices(LoopVar).PresentOnBus = True Then
                LastIndex = LoopVar
                DevCout = DevCout + 1
            End If

        Next LoopVar

        ' With no device present nothing else happens: SyncAllActive stays False and the UI
        ' remains enabled.
        If DevCout > 0 Then
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 1
            ' Six commands are queued per present device, so 3 devices give a range of 1 to 19,
            ' starting at 1.
            ProgressBar1.Maximum = 6 * DevCout + 1
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1

            Me.lblStanby.Text = "Synchronizing Devices on RS-485 Bus. Please Standby… "
            Me.lblStanby.Visible = True
            ' Menus and toolbar stay disabled until tmrSincAll_Tick finishes the walk and enables
            ' them again.
            Me.MenuStrip1.Enabled = False
            Me.ToolStrip1.Enabled = False

            SyncAllActive = True
            ' The user's device index is saved and the walk starts at slot 0, whether or not that
            ' slot is present.
            CurDevIndexTmp = CurDevInd
            CurDevInd = 0
            strCurrentAddress = allGiDevices(CurDevInd).RS845Address
            If allGiDevices(CurDevInd).PresentOnBus = True Then
                ' The same six commands, in the same order, are queued for each present device
                ' here and in tmrSincAll_Tick.
                SendComandToTxQueue("mr,1")
                SendComandToTxQueue("di")
                SendComandToTxQueue("mr,1000")
                SendComandToTxQueue("pu")
                SendComandToTxQueue("tu")
                SendComandToTxQueue("t,2,s")
            Else
                ' Absent slots are skipped by starting the timer, whose tick moves on to the next
                ' index.
                tmrSincAll.Start()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Advances the sync by one device per start of the timer. Once past LastIndex it ends the
    ''' sync, and in all-device update mode it builds the responding-device list, writes the log
    ''' header once and starts the all-device read.
    ''' </summary>
    Private Sub tmrSincAll_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrSincAll.Tick
        Dim TempStr As String = ""
        Dim DatatLogMask, DatatLogCheck As Integer
        Dim LoopVar, KK, j, FirstDevIndex As Integer
        Dim TempHead As String
        Dim tmpHead1, tmpHead2, tmpHead3 As String
        Dim N As Integer
        Dim TotalNumOfRecChanels As Integer

        ' Stopped first, so each start yields exactly one step; the next step waits until the
        ' timer is started again.
        tmrSincAll.Stop()
        CurDevInd = CurDevInd + 1
        strCurrentAddress = allGiDevices(CurDevInd).RS845Address
        ' Slots up to and including LastIndex are visited. Absent ones restart the timer at once,
        ' so they cost one tick each.
        If CurDevInd <= LastIndex Then
            If allGiDevices(CurDevInd).PresentOnBus = True Then
                SendComandToTxQueue("mr,1")
                SendComandToTxQueue("di")
                SendComandToTxQueue("mr,1000")
                SendComandToTxQueue("pu")
                SendComandToTxQueue("tu")
                SendComandToTxQueue("t,2,s")
            Else
                tmrSincAll.Start()
            End If

        Else
            SyncAllActive = False
            ' The user's device index is restored before the UI is enabled again.
            CurDevInd = CurDevIndexTmp
            strCurrentAddress = allGiDevices(CurDevInd).RS845Address
            Me.lblStanby.Text = ""
            Me.MenuStrip1.Enabled = True
            Me.ToolStrip1.Enabled = True
            Me.lblStanby.Visible = False
            Me.ProgressBar1.Visible = False
            If RunAllPIupdateActive = True Then
                NumOfControllers = 0
                TotalPIDev = 0
                j = 0
                ' Lists in ascending order the indexes that are present and ActuallyOnBus. For
                ' example, with present slots 0, 2 and 5 of which 0 and 5 are on the bus, the
                ' result is AllPIDevIndexes = {0, 5}, TotalPIDev = 2 and LastPIIndex = 5.
                For LoopVar = 0 To 63
                    If allGiDevices(LoopVar).PresentOnBus = True Then
                        If allPiDevices(LoopVar).ActuallyOnBus Then
                            AllPIDevIndexes(j) = LoopVar
                            j = j + 1
                            LastPIIndex = LoopVar
                            TotalPIDev = TotalPIDev + 1

                        End If

                    End If
                Next LoopVar


                Me.GroupBox1.Visible = True

                ' Called only after TotalPIDev and AllPIDevIndexes are filled in.
                InitializeTableLayout()

                ' The header is written only when a file is open, CheckBox1 in the port settings
                ' dialog is checked and no header has been written to this file yet.
                If PILogFileOpened = True Then
                    If MyPortSettingsDialog.CheckBox1.Checked = True Then
                        If PILogFileHeader = False Then

                            If Not PIlogStream Is Nothing Then
                                TotalNumOfRecChanels = 0
                                ' The header has three text lines: device names, column titles and
                                ' units, followed by a dash rule and a blank line. Each starts
                                ' with a label and two tabs to match the timestamp column of data
                                ' lines.
                                tmpHead1 = "Device ID:   " & vbTab & vbTab
                                tmpHead2 = "Date and Time" & vbTab & vbTab
                                tmpHead3 = "             " & vbTab & vbTab
                                TempHead = "---------"
                                ' Only bits 0 to 5 (flow, totalizers, temperature, pressure) are
                                ' counted for the header, even though a data line can hold bits up
                                ' to 10.
                                For LoopVar = 0 To 5
                                    DatatLogMask = (1 << LoopVar)
                                    DatatLogCheck = DatatLogMask And savedPIlogMask
                                    If DatatLogCheck > 0 Then
                                        TotalNumOfRecChanels = TotalNumOfRecChanels + 1
                                    End If
                                Next LoopVar
                                TotalRecPVNumber = TotalNumOfRecChanels

                                ' J and the earlier j are the same variable, since VB names are
                                ' case-insensitive; the list-building counter is reused as the
                                ' device loop index.
                                For J = 0 To TotalPIDev - 1
                                    If J > 0 Then
                                        tmpHead1 = tmpHead1 & vbTab
                                    End If
                                    ' + binds tighter than &, so the index is incremented before
                                    ' being joined to the text: index 5 shows as "Device#6".
                                    tmpHead1 = tmpHead1 & "Device#" & AllPIDevIndexes(J) + 1 & vbTab & myDeviceName(AllPIDevIndexes(J))
                                    ' The padding after the device name grows with the channel
                                    ' count: none for one channel, one tab for two, three tabs for
                                    ' three or more.
                                    If TotalNumOfRecChanels = 1 Then
                                    ElseIf TotalNumOfRecChanels = 2 Then
                                        tmpHead1 = tmpHead1 & vbTab
                                    Else
                                        tmpHead1 = tmpHead1 & vbTab & vbTab & vbTab
                                    End If

                                    ' The same totalizer unit text is used for both totalizer
                                    ' columns of this device.
                                    TempStr = GetTotalUnitsAllPI(AllPIDevIndexes(J))
                                    KK = 0
                                    For LoopVar = 0 To 5
                                        DatatLogMask = (1 << LoopVar)
                                        DatatLogCheck = DatatLogMask And savedPIlogMask
                                        If DatatLogCheck > 0 Then
                                            N = LoopVar
                                            Select Case N
                                                Case 0
                                                    ' Before the first column of the second and later
                                                    ' devices, tabs are added to move the title and
                                                    ' units lines under that device's heading. The units
                                                    ' line gets one extra tab when two channels are
                                                    ' recorded.
                                                    If J > 0 Then
                                                        If TotalNumOfRecChanels = 1 Then
                                                            tmpHead2 = tmpHead2 & vbTab & vbTab
                                                            tmpHead3 = tmpHead3 & vbTab & vbTab
                                                        ElseIf TotalNumOfRecChanels = 2 Then
                                                            tmpHead2 = tmpHead2 & vbTab & vbTab
                                                            tmpHead3 = tmpHead3 & vbTab & vbTab & vbTab
                                                        Else
                                                            tmpHead2 = tmpHead2 & vbTab & vbTab & vbTab & vbTab
                                                            tmpHead3 = tmpHead3 & vbTab & vbTab & vbTab & vbTab
                                                        End If
                                                    End If
                                                    tmpHead2 = tmpHead2 & "Mass Flow Rate"
                                                    tmpHead3 = tmpHead3 & allGiDevices(AllPIDevIndexes(J)).MassFlowUnits
                                                Case 1
                                                    If J > 0 Then
                                                        If TotalNumOfRecChanels = 1 Then
                                                            tmpHead2 = tmpHead2 & vbTab & vbTab
                                                            tmpHead3 = tmpHead3 & vbTab & vbTab
                                                        ElseIf TotalNumOfRecChanels = 2 Then
                                                            tmpHead2 = tmpHead2 & vbTab & vbTab
                                                            tmpHead3 = tmpHead3 & vbTab & vbTab & vbTab
                                                        Else
                                                            tmpHead2 = tmpHead2 & vbTab & vbTab & vbTab & vbTab
                                                            tmpHead3 = tmpHead3 & vbTab & vbTab & vbTab & vbTab
                                                        End If
                                                    End If
                                                    tmpHead2 = tmpHead2 & "Vol. Flow Rate"
                                                    tmpHead3 = tmpHead3 & allGiDevices(AllPIDevIndexes(J)).VolFlowUnits

                                                Case 2
                                                    If J > 0 Then
                                                        If TotalNumOfRecChanels > 0 Then
                                                            If TotalNumOfRecChanels = 1 Then
                                                                tmpHead2 = tmpHead2 & vbTab & vbTab
                                                                tmpHead3 = tmpHead3 & vbTab & vbTab
                                                            ElseIf TotalNumOfRecChanels = 2 Then
                                                                tmpHead2 = tmpHead2 & vbTab
                                                                tmpHead3 = tmpHead3 & vbTab
                                                            Else
                                                                tmpHead2 = tmpHead2 & vbTab
                                                                tmpHead3 = tmpHead3 & vbTab
                                                            End If

                                                        End If
                                                    Else
                                                        tmpHead2 = tmpHead2 & vbTab
                                                        tmpHead3 = tmpHead3 & vbTab & vbTab
                                                    End If
                                                    tmpHead3 = tmpHead3 & TempStr
                                                    tmpHead2 = tmpHead2 & "Totalizer #1 "
                                                Case 3
                                                    If TotalNumOfRecChanels > 0 Then
                                                        tmpHead2 = tmpHead2 & vbTab
                                                        tmpHead3 = tmpHead3 & vbTab
                                                    End If
                                                    ' KK counts the columns already added for this
                                                    ' device; from the third column on, the units line
                                                    ' gets two more tabs.
                                                    If KK > 1 Then
                                                        tmpHead3 = tmpHead3 & vbTab & vbTab
                                                    End If
                                                    tmpHead2 = tmpHead2 & "Totalizer #2 "
                                                    tmpHead3 = tmpHead3 & TempStr

                                                Case 4
                                                    If TotalNumOfRecChanels > 0 Then
                                                        tmpHead2 = tmpHead2 & vbTab
                                                        tmpHead3 = tmpHead3 & vbTab
                                                    End If
                                                    If KK > 1 Then
                                                        tmpHead3 = tmpHead3 & vbTab & vbTab
                                                    End If
                                                    tmpHead2 = tmpHead2 & "Temperature"
                                                    tmpHead3 = tmpHead3 & allGiDevices(AllPIDevIndexes(J)).TemperatureUnits
                                                Case 5
                                                    If TotalNumOfRecChanels > 0 Then
                                                        tmpHead2 = tmpHead2 & vbTab
                                                        tmpHead3 = tmpHead3 & vbTab
                                                    End If
                                                    If KK > 1 Then
                                                        tmpHead3 = tmpHead3 & vbTab & vbTab
                                                    End If
                                                    tmpHead2 = tmpHead2 & "Pressure"
                                                    tmpHead3 = tmpHead3 & allGiDevices(AllPIDevIndexes(J)).PressureUnits
                                            End Select
                                            KK = KK + 1
                                        End If
                                    Next LoopVar

                                Next J

                                ' The dash rule starts with nine dashes and adds Len(tmpHead1) + 1
                                ' more, because the loop includes both ends. A 40-character device
                                ' line gives 50 dashes; each tab counts as one character.
                                FirstDevIndex = Len(tmpHead1)
                                For LoopVar = 0 To FirstDevIndex
                                    TempHead = TempHead & "-"
                                Next LoopVar
                                ' If none of bits 0 to 5 is set, no header is written, but the
                                ' file is still marked as having one below.
                                If TotalNumOfRecChanels > 0 Then
                                    PIsw.WriteLine(tmpHead1)
                                    PIsw.WriteLine(tmpHead2)
                                    PIsw.WriteLine(tmpHead3)
                                    PIsw.WriteLine(TempHead)
                                    PIsw.WriteLine(" ")

                                End If


                            Else
                                MessageBox.Show("Error when writing to File: " & PILogFileName & "   File does not exist!")
                            End If

                            ' Set even when the stream is Nothing, so the error message is not
                            ' repeated at the end of later syncs.
                            PILogFileHeader = True
                        End If
                    End If

                    ' The log button is enabled only after the responding-device list exists, and
                    ' only on this path where a log file is open.
                    Me.btnPILogControl.Enabled = True

                    If PILogRecActive = True Then
                    End If

                End If

                ' Hands control to the all-device read. The current index is saved again, AllDev
                ' points to the first list entry, and CurDevInd and the address are set to that
                ' device before tmrAllPIRead starts.
                AllDevSynchronized = True
                CurDevIndexTmp = CurDevInd
                AllDev = 0
                CurDevInd = AllPIDevIndexes(AllDev)
                strCurrentAddress = allGiDevices(CurDevInd).RS845Address
                tmrAllPIRead.Start()
            End If
        End If



    End Sub

End Class
