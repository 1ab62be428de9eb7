Public Class AnalogOutCalDialog
    ''' <summary>
    ''' Meter reading typed in at the high output step in Timer1_Tick and parsed with Val, so text
    ''' that is not a number becomes 0 and fails the span check.
    ''' </summary>
    Public AOspan1Reading As Double
    ''' <summary>
    ''' Meter reading typed in at the low output step in Timer2_Tick, also parsed with Val.
    ''' </summary>
    Public AOoffset1Reading As Double
    ''' <summary>
    ''' Scale computed in Timer2_Tick from the two readings; for 5V it is 327675 divided by the high
    ''' reading, so a reading of 5.00 gives 65535.
    ''' </summary>
    Public Out1_Scale_mA As Double
    ''' <summary>
    ''' Offset computed in Timer2_Tick alongside the scale; in the voltage modes it is the negative
    ''' of the low reading times the scale.
    ''' </summary>
    Public Out1_Offset_mA As Double
    ''' <summary>
    ''' Set to 1 on Load and to 2 by Button2_Click; Timer3_Tick reads it only to decide whether a
    ''' cancel queues the resume command.
    ''' </summary>
    Public ChannelNumber As Integer
    ''' <summary>
    ''' Reset to 0 on Load and cycled through 0 to 5 by cmdTest2_Click.
    ''' </summary>
    Public OutCurrentInd As Integer
    ''' <summary>
    ''' Input mode set by the radio buttons to "5V", "10V", "1_5V" or "20M"; btnStartInput_Click and
    ''' Timer4_Tick treat anything other than the three voltage strings as current input.
    ''' </summary>
    Public AnalogInterfaceIn As String
    ''' <summary>
    ''' Output mode; only "5V" and "10V" are tested, and every other value, including Nothing, takes
    ''' the milliamp prompts, limits and formulas.
    ''' </summary>
    Public AnalogInterfaceOut As String
    ''' <summary>
    ''' True after Load and cleared by the Cancel handler.
    ''' </summary>
    Friend FormAILoaded As Boolean = False
    ''' <summary>
    ''' State for Timer3_Tick: 0 means the next tick only advances to 1, 1 is the high-signal read
    ''' phase, and 2 is the low-signal read phase.
    ''' </summary>
    Public ProgCurrentInd As Integer = 0
    ''' <summary>
    ''' Counts Timer3 read ticks and ends a phase when it reaches 30; phase 2 starts it at 1, so
    ''' that phase queues 29 reads before finishing.
    ''' </summary>
    Friend ACProgBarCounter As Integer = 0
    Public RefModeHold As String = "D"
    Public ValveModeHold As String = "C"
    ''' <summary>
    ''' Holds the tab page most recently left, as recorded by TabControl1_Deselected.
    ''' </summary>
    Dim PreviousTab As New TabPage
    Dim CurrentTab As New TabPage
    ''' <summary>
    ''' 0 while Timer4 collects span counts at the high reference, 1 while it collects offset counts
    ''' at the low reference; btnStartInput_Click resets it to 0.
    ''' </summary>
    Public InputStage As Integer = 0
    ''' <summary>
    ''' Number of "read,0" commands queued in the current Timer4 stage; each stage stops queuing at
    ''' 10.
    ''' </summary>
    Friend InputDataCounter As Integer = 0
    ''' <summary>
    ''' When True, Timer4_Tick skips calibration entirely and queues "read,1" on every tick; toggled
    ''' by btnInTest_Click and cleared on Load and Cancel.
    ''' </summary>
    Friend InputTest As Boolean = False
    ''' <summary>
    ''' Sum that Timer4_Tick divides by InputCounter for an average count; Timer4_Tick never adds to
    ''' either value, it only averages them and zeroes both at the end of each stage.
    ''' </summary>
    Public InputAccumulator As Double = 0.0
    Public InputCounter As Integer
    ''' <summary>
    ''' Load fires each time the form is shown; the Cancel handler also resets the state itself.
    ''' </summary>
    Private Sub AnalogOutCalDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Starts on tab 0 with the progress bar and Label7 hidden, channel 1 selected and the
        ' input test stopped, and restarts the OutCurrentInd cycle at 0.
        OutCurrentInd = 0
        Label7.Visible = False
        ProgressBar1.Visible = False
        ChannelNumber = 1
        ' Setting the index raises SelectedIndexChanged only when another tab was selected, in
        ' which case "ao,m" is queued.
        TabControl1.SelectedIndex = 0
        TabControl1.TabPages(0).Enabled = True
        btnInTest.Text = "Start"
        FormAILoaded = True
        InputTest = False
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Returning ProgCurrentInd to 0 means the next run of Timer3 begins with its skip tick.
        ProgCurrentInd = 0
        FormAILoaded = False
        ' This clears the flag that marks analog calibration as active, so it is false whenever
        ' the dialog is closed through Cancel.
        MainForm.AnalogCalActive = False
        ' Re-enables the controls that the calibration sequences and the input test disable and
        ' returns btnInTest to Start, so an interrupted run leaves nothing locked when the dialog
        ' is shown again.
        GroupBox5.Enabled = True
        GroupBox1.Enabled = True
        InputTest = False
        btnInTest.Text = "Start"
        btnStartInput.Enabled = True
        ' Stops the input read loop before closing, so no further "read,0" or "read,1" commands
        ' are queued from Timer4.
        Timer4.Stop()
        Me.Close()
    End Sub

    Private Sub btnStartCal1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    ''' <summary>
    ''' Second step of output calibration, reached after Button2_Click drives the output high: waits
    ''' about ten seconds, asks for the meter reading, checks it against the mode's minimum and, if
    ''' it passes, drives the output low and starts Timer2.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Message As String
        Dim Message2 As String
        Dim GetVal1 As Object
        Dim Title As String
        Dim DefaultValue As String
        ' Stopping first matters because the InputBox and message boxes below run a modal message
        ' loop in which a running WinForms timer would tick again and re-enter this handler.
        Timer1.Stop()
        If AnalogInterfaceOut = "5V" Or AnalogInterfaceOut = "10V" Then
            Message2 = "Enter VoltMeter Reading in Vdc." & vbNewLine & "Click [OK] when done, Click [Cancel] to Quit"
            Title = "Measure Span Voltage of Analog Output"
        Else
            Message2 = "Enter AmpMeter Reading in mA." & vbNewLine & "Click [OK] when done, Click [Cancel] to Quit"
            Title = "Measure Span current of Analog Output"
        End If
        DefaultValue = ""
        ' The bar runs from 1 to 10 in steps of 1; each Sleep blocks the UI thread, so the handler
        ' holds the dialog for about ten seconds before the prompt appears.
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = 10
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        ProgressBar1.Visible = False
        Label7.Visible = False
        Beep()
        ' InputBox returns an empty string when the operator clicks Cancel as well as when OK is
        ' clicked with nothing typed.
        GetVal1 = InputBox(Message2, Title, DefaultValue)
        ' This is the abandon path: regulation is resumed, GroupBox5 is unlocked and Timer2 is
        ' never started.
        If GetVal1 Is "" Then
            SendComandToTxQueue("write,4,N") ' resume modbus regulation
            GroupBox5.Enabled = True
            Exit Sub
        Else
        ' Val reads the leading number and ignores the rest, so "5.02 V" gives 5.02 and "abc"
        ' gives 0, which then fails the minimum below.
        AOspan1Reading = Val(GetVal1)
            ' The high reading must reach full scale for the mode: at least 5 for 5V, at least 10
            ' for 10V, and strictly more than 22 for current, so a current reading of exactly 22.0
            ' aborts.
            If AnalogInterfaceOut = "5V" Then
                If AOspan1Reading >= 5 Then
                    ' Voltage modes drive the low point with "write,0,0", reset the bar and hand
                    ' over to Timer2, which waits and then asks for the low reading.
                    SendComandToTxQueue("write,0,0")
                    ProgressBar1.Visible = True
                    ProgressBar1.Minimum = 1
                    ProgressBar1.Maximum = 10
                    ProgressBar1.Value = 1
                    ProgressBar1.Step = 1
                    Timer2.Enabled = True
                    Timer2.Start()
                    Label7.Visible = True
                Else
                    ' A failed check resumes regulation and unlocks GroupBox5 so the operator can
                    ' start again from Button2_Click.
                    MessageBox.Show("Analog Output 100% reading is below 5.0 Vdc." & vbNewLine & "Calibration is Aborted. Click [OK] to continue.")
                    SendComandToTxQueue("write,4,N") ' resume modbus regulation
                    Label7.Visible = False
                    GroupBox5.Enabled = True
                    Exit Sub
                End If
            ElseIf AnalogInterfaceOut = "10V" Then
                If AOspan1Reading >= 10 Then
                    SendComandToTxQueue("write,0,0")
                    ProgressBar1.Visible = True
                    ProgressBar1.Minimum = 1
                    ProgressBar1.Maximum = 10
                    ProgressBar1.Value = 1
                    ProgressBar1.Step = 1
                    Timer2.Enabled = True
                    Timer2.Start()
                    Label7.Visible = True
                Else
                    MessageBox.Show("Analog Output 100% reading is below 10.0 Vdc." & vbNewLine & "Calibration is Aborted. Click [OK] to continue.")
                    SendComandToTxQueue("write,4,N") ' resume modbus regulation
                    Label7.Visible = False
                    GroupBox5.Enabled = True
                    Exit Sub
                End If
            Else
                If AOspan1Reading > 22 Then
                    ' Current mode drives its low point with "write,0,6553" instead of 0 before
                    ' Timer2 takes over.
                    SendComandToTxQueue("write,0,6553")
                    ProgressBar1.Visible = True
                    ProgressBar1.Minimum = 1
                    ProgressBar1.Maximum = 10
                    ProgressBar1.Value = 1
                    ProgressBar1.Step = 1
                    Timer2.Enabled = True
                    Timer2.Start()
                    Label7.Visible = True
                Else
                    MessageBox.Show("Analog Output 100% reading is below 22.0 mA." & vbNewLine & "Calibration is Aborted. Click [OK] to continue.")
                    SendComandToTxQueue("write,4,N") ' resume modbus regulation
                    Label7.Visible = False
                    GroupBox5.Enabled = True
                    Exit Sub
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Final step of output calibration: after another wait of about ten seconds it asks for the
    ''' low reading, derives Out1_Scale_mA and Out1_Offset_mA from it and AOspan1Reading, and lets
    ''' the operator save or abandon; every exit queues "write,4,N" and re-enables GroupBox5.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim Message As String
        Dim Message2 As String
        Dim GetVal1 As Object
        Dim Title As String
        Dim DefaultValue As String
        Dim Span1Value As Double
        Dim Default_Span As Double
        Dim msgboxActionStr As MsgBoxStyle
        Dim msgboxTitle As String
        Dim ActionResult As MsgBoxResult
        Dim actionStr As String
        ' Stopped first for the same re-entry reason as Timer1_Tick; nothing in this handler
        ' restarts it, so this is the last tick of the output sequence.
        Timer2.Stop()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        System.Threading.Thread.Sleep(1000)
        ProgressBar1.PerformStep()
        ProgressBar1.Visible = False
        Label7.Visible = False
        Beep()
        If AnalogInterfaceOut = "5V" Or AnalogInterfaceOut = "10V" Then
            Message2 = "Enter VoltMeter Reading in Vdc." & vbNewLine & "Click [OK] when done, Click [Cancel] to Quit"
            msgboxTitle = "Measure Offset Voltage of Analog Output"
        Else
            Message2 = "Enter AmpMeter Reading in mA." & vbNewLine & "Click [OK] when done, Click [Cancel] to Quit"
            msgboxTitle = "Measure Offset current of Analog Output"
        End If
        DefaultValue = ""
        GetVal1 = InputBox(Message2, msgboxTitle, DefaultValue)
        ' An empty reply abandons the run and leaves Out1_Scale_mA and Out1_Offset_mA holding
        ' whatever they held before.
        If GetVal1 Is "" Then
            SendComandToTxQueue("write,4,N") ' resume modbus regulation
            GroupBox5.Enabled = True
            Exit Sub
        Else
            AOoffset1Reading = Val(GetVal1)
            ' The 6.0 limit is checked for every mode before the per-mode limits; in the voltage
            ' modes a reading of 6.0 or more aborts without a message, while current mode shows
            ' the 6.0 mA message.
            If AOoffset1Reading < 6.0 Then
                If AnalogInterfaceOut = "5V" Then
                    ' For 5V the low reading must be under 0.25; the scale maps the measured high
                    ' reading onto 327675, so a high of 5.02 gives 327675 / 5.02 ≈ 65273.9 and a
                    ' low of 0.01 gives an offset of about -652.7.
                    If AOoffset1Reading < 0.25 Then
                        Out1_Scale_mA = 327675 / AOspan1Reading
                        Out1_Offset_mA = -(AOoffset1Reading * Out1_Scale_mA)
                    Else
                        MessageBox.Show("Analog Output 0% F.S. reading is above 0.25 Vdc." & vbNewLine & "Calibration is Aborted. Click [OK] to continue.")
                        SendComandToTxQueue("write,4,N") ' resume modbus regulation
                        ProgressBar1.Visible = False
                        Label7.Visible = False
                        GroupBox5.Enabled = True
                        Exit Sub
                    End If
                ElseIf AnalogInterfaceOut = "10V" Then
                    ' Same scheme for 10V with a 0.4 limit and 655350: a high of 10.0 and a low of
                    ' 0.02 give a scale of 65535 and an offset of -1310.7.
                    If AOoffset1Reading < 0.4 Then
                        Out1_Scale_mA = 655350 / AOspan1Reading
                        Out1_Offset_mA = -(AOoffset1Reading * Out1_Scale_mA)
                    Else
                        MessageBox.Show("Analog Output 0% F.S. reading is above 0.4 Vdc." & vbNewLine & "Calibration is Aborted. Click [OK] to continue.")
                        SendComandToTxQueue("write,4,N") ' resume modbus regulation
                        ProgressBar1.Visible = False
                        Label7.Visible = False
                        GroupBox5.Enabled = True
                        Exit Sub
                    End If
                Else
                    ' Current mode scales over the measured spread and corrects the offset by a
                    ' tenth of the high reading; a high of 22.5 and a low of 2.5 give Default_Span
                    ' 2.25, scale 58982 / 20 = 2949.1 and offset (2.25 - 2.5) * 2949.1 ≈ -737.3.
                    ' The divisor cannot reach zero because the high reading is above 22 and the
                    ' low one below 6.
                    Default_Span = 0.1 * AOspan1Reading
                    Out1_Scale_mA = 58982 / (AOspan1Reading - AOoffset1Reading)
                    Out1_Offset_mA = (Default_Span - AOoffset1Reading) * Out1_Scale_mA
                    ' Only the current branch queues "write,0,0" at this point, after both
                    ' readings are taken.
                    SendComandToTxQueue("write,0,0")
                End If
                Dim Ch1Span As String
                Dim Ch1Offset As String
                ' Ch1Offset keeps at least one integer digit and up to six decimals, so -737.275
                ' formats as "-737.275"; Ch1Span uses the same decimal rule.
                Ch1Offset = Format(Out1_Offset_mA, "#0.######")
                Ch1Span = Format(Out1_Scale_mA, "####0.######")
                If AnalogInterfaceOut = "5V" Then
                    actionStr = "0-5 Vdc Output calibration has been completed!" & vbNewLine & "Click [OK] to save calibration parameters."
                ElseIf AnalogInterfaceOut = "10V" Then
                    actionStr = "0-10 Vdc Output calibration has been completed!" & vbNewLine & "Click [OK] to save calibration parameters."
                Else
                    actionStr = "4-20mA Output calibration has been completed!" & vbNewLine & "Click [OK] to save calibration parameters."
                End If
                ' DefaultButton2 makes Cancel the default button, so pressing Enter abandons
                ' rather than saves.
                msgboxActionStr = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
                msgboxTitle = "Click [OK] to Save, [Cancel] to Quit"
                ActionResult = MsgBox(actionStr, msgboxActionStr, msgboxTitle)
                ' OK and Cancel differ only in the message shown and in hiding the progress
                ' display; both queue "write,4,N" and unlock GroupBox5.
                If ActionResult = MsgBoxResult.Ok Then
                    If AnalogInterfaceOut = "5V" Then
                        MessageBox.Show("Analog 0-5 Vdc Output Calibration Parameters have been saved." & vbNewLine & "Click [OK] to continue.")
                    ElseIf AnalogInterfaceOut = "10V" Then
                        MessageBox.Show("Analog 0-10 Vdc Output Calibration Parameters have been saved." & vbNewLine & "Click [OK] to continue.")
                    Else
                        MessageBox.Show("Analog 4-20mA Output Calibration Parameters have been saved." & vbNewLine & "Click [OK] to continue.")
                    End If
                    SendComandToTxQueue("write,4,N") ' resume modbus regulation
                    GroupBox5.Enabled = True
                Else
                    If AnalogInterfaceOut = "5V" Then
                        MessageBox.Show("WARNING: Analog 0-5 Vdc Output Calibration has been Aborted." & vbNewLine & "Click [OK] to continue.")
                    ElseIf AnalogInterfaceOut = "10V" Then
                        MessageBox.Show("WARNING: Analog 0-10 Vdc Output Calibration has been Aborted." & vbNewLine & "Click [OK] to continue.")
                    Else
                        MessageBox.Show("WARNING: Analog 4-20mA Output Calibration has been Aborted." & vbNewLine & "Click [OK] to continue.")
                    End If
                    SendComandToTxQueue("write,4,N") ' resume modbus regulation
                    ProgressBar1.Visible = False
                    Label7.Visible = False
                    GroupBox5.Enabled = True
                End If
            Else
                If AnalogInterfaceOut <> "5V" And AnalogInterfaceOut <> "10V" Then
                    MessageBox.Show("Analog Output 0% F.S. reading is above 6.0 mA." & vbNewLine & "Calibration is Aborted. Click [OK] to continue.")
                End If
                SendComandToTxQueue("write,4,N") ' resume modbus regulation
                ProgressBar1.Visible = False
                Label7.Visible = False
                GroupBox5.Enabled = True
                Exit Sub
            End If
        End If

    End Sub
    ''' <summary>
    ''' First step of output calibration: asks the operator to confirm the meter wiring, then queues
    ''' the commands that precede the high reading, shows the bar and starts Timer1 for the wait
    ''' before that reading.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim actionStr As String
        Dim ActionResult As MsgBoxResult
        Dim msgboxActionStr As MsgBoxStyle
        Dim msgboxTitle As String
        ChannelNumber = 2
        ' GroupBox5 stays disabled until Timer1_Tick or Timer2_Tick ends the sequence, or until
        ' the operator cancels the wiring prompt.
        GroupBox5.Enabled = False

        If AnalogInterfaceOut = "5V" Or AnalogInterfaceOut = "10V" Then
            actionStr = "Make Sure Instrument Analog Output (pins 6(+) and 4(-) on the 8 pins Mini-Din connector) are connected to VoltMeter!" & vbNewLine & "Click [OK] when done."
        Else
            actionStr = "Make Sure Instrument 4-20 mA Analog Output (pins 6(+) and 4(-) on the 8 pins Mini-Din connector) are connected to AmpMeter!" & vbNewLine & "Click [OK] when done."
        End If
        msgboxActionStr = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
        msgboxTitle = "Click [OK] to calibrate, [Cancel] to Quit"
        ActionResult = MsgBox(actionStr, msgboxActionStr, msgboxTitle)
        If ActionResult = MsgBoxResult.Ok Then
            Label7.Visible = True
            SendComandToTxQueue("mw,1000,1")
            SendComandToTxQueue("write,4,Y") ' stops control - analog modbus override
            SendComandToTxQueue("write,1,1") ' homes valve
            SendComandToTxQueue("write,0,65535")
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = 10
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1
            Timer1.Enabled = True
            Timer1.Start()
        Else
            GroupBox5.Enabled = True
        End If

    End Sub

    Private Sub cmdTest1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SendComandToTxQueue("f")
    End Sub

    ''' <summary>
    ''' Cycles OutCurrentInd through 0 to 5: from 5 the increment gives 6, which wraps to 0.
    ''' </summary>
    Private Sub cmdTest2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OutCurrentInd = OutCurrentInd + 1
        If OutCurrentInd > 5 Then
            OutCurrentInd = 0
        End If
    End Sub
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Filters typed characters to digits, backspace (8), minus (45), period (46) and Enter (13);
    ''' any other key is marked handled so the text box ignores it, e.g. "a" (97) is dropped.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer
        KeyAscii = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 45 And KeyAscii <> 46 Then
            ' Enter keeps its code, so it reaches the text box instead of being suppressed.
            If KeyAscii = 13 Then
            Else
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Two-phase read loop driven by ProgCurrentInd: the first tick after a reset only moves to
    ''' phase 1, phase 1 queues "read,1" once per tick until ACProgBarCounter reaches 30 and then
    ''' asks for the low signal, and phase 2 does the same before offering to save.
    ''' </summary>
    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        Dim message As String
        Dim msgboxTitle As String
        Dim ReadCurrentString() As String
        Dim ReadCurrentStr As String
        Dim ReadCurrent As Double
        Dim ReadCurrent_Low As Integer
        Dim ReadCurrent_High As Integer
        Dim Low_Current As Double
        Dim High_Current As Double
        Dim Read_ChOff As Double
        Dim ChInOffset As Integer
        Dim ChannelData As Double
        Dim InTest_Low As Integer
        Dim ADC_reading As Double
        Dim Temp_ChData As Integer
        Dim ChInSpan As Double
        Dim ActionResult As MsgBoxResult
        Dim actionStr As String
        Dim msgboxActionStr As MsgBoxStyle

        Timer3.Stop()
        ' Returning without restarting the timer means phase 1 begins only when Timer3 is started
        ' again.
        If ProgCurrentInd = 0 Then
            ProgCurrentInd = 1
            Exit Sub
        ElseIf ProgCurrentInd = 1 Then
            SendComandToTxQueue("read,1")
            ProgressBar1.PerformStep()
            ACProgBarCounter = ACProgBarCounter + 1
            ' The timer is restarted only while the count is below 30, which caps each phase at
            ' that many reads.
            If ACProgBarCounter < 30 Then     'interval for second
                Timer3.Start()
            Else
                ProgressBar1.Visible = False
                Label7.Visible = False
                Beep()
                ' The prompt text depends only on whether AnalogInterfaceIn equals "V"; any other
                ' value gets the 4.0 mA prompt.
                If AnalogInterfaceIn = "V" Then
                    actionStr = "Apply 0.0 Vdc to the DFC input terminals!" & vbNewLine & "Click [OK] when done."
                Else
                    actionStr = "Apply 4.0 mA to the DFC input terminals!" & vbNewLine & "Click [OK] when done."
                End If
                msgboxActionStr = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
                msgboxTitle = "Click [OK] to calibrate, [Cancel] to Quit"
                ActionResult = MsgBox(actionStr, msgboxActionStr, msgboxTitle)
                If ActionResult = MsgBoxResult.Ok Then
                    ProgressBar1.Visible = True
                    ProgressBar1.Minimum = 1
                    ProgressBar1.Maximum = 30
                    ProgressBar1.Value = 1
                    ProgressBar1.Step = 1
                    ' The counter restarts at 1 and the bar at 1 of 30, and ProgCurrentInd moves
                    ' to 2 so the following ticks take the Else branch below.
                    ACProgBarCounter = 1
                    Timer3.Start()
                    Label7.Visible = True
                    ProgCurrentInd = 2
                Else
                    ' Cancel leaves ProgCurrentInd at 1 and ACProgBarCounter at 30 or more, so a
                    ' restarted Timer3 re-enters phase 1 and ends it on its first tick.
                    ProgCurrentInd = 1
                    SendComandToTxQueue("write,4,N") ' resume modbus regulation
                    GroupBox5.Enabled = True
                End If
            End If
        Else
            SendComandToTxQueue("read,1")
            ProgressBar1.PerformStep()
            ACProgBarCounter = ACProgBarCounter + 1
            If ACProgBarCounter < 30 Then     'interval for second
                Timer3.Start()
            Else
                ProgressBar1.Visible = False
                Label7.Visible = False
                Beep()
                If AnalogInterfaceIn = "V" Then
                    actionStr = "0-5 Vdc Input calibration has been completed!" & vbNewLine & "Click [OK] to save calibration parameters."
                Else
                    actionStr = "4-20mA Input calibration has been completed!" & vbNewLine & "Click [OK] to save calibration parameters."
                End If
                msgboxActionStr = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
                msgboxTitle = "Click [OK] to Save, [Cancel] to Quit"
                ActionResult = MsgBox(actionStr, msgboxActionStr, msgboxTitle)
                ' Saving in this phase only resumes regulation and unlocks GroupBox5; no
                ' parameters are queued from here.
                If ActionResult = MsgBoxResult.Ok Then
                    SendComandToTxQueue("write,4,N") ' resume modbus regulation
                    GroupBox5.Enabled = True
                Else
                    ' Cancel rewinds to phase 1, and the resume command is queued only when
                    ' ChannelNumber is 1.
                    ProgCurrentInd = 1
                    ProgressBar1.Visible = False
                    Label7.Visible = False
                    If ChannelNumber = 1 Then
                        SendComandToTxQueue("write,4,N")
                    End If
                    GroupBox5.Enabled = True
                End If
            End If
        End If
    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

    End Sub

    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        If TabControl1.SelectedIndex = 0 Then
            SendComandToTxQueue("ao,m") ' puts IMV in analog monitor mode
        Else
            SendComandToTxQueue("ai,m") ' puts IMV in analog input monitor mode
        End If
    End Sub

    Private Sub chkTestEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Each radio Click handler queues an "ai,m,n" mode command and records the matching
    ''' AnalogInterfaceIn string: 0 for "5V", 1 for "10V", 2 for "1_5V", and 3 for "20M" in
    ''' RadioButton4_Click.
    ''' </summary>
    Private Sub RadioButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.Click
        If RadioButton1.Checked = True Then
            SendComandToTxQueue("ai,m,0")
            AnalogInterfaceIn = "5V"
        End If
    End Sub

    Private Sub RadioButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.Click
        If RadioButton2.Checked = True Then
            SendComandToTxQueue("ai,m,1")
            AnalogInterfaceIn = "10V"
        End If
    End Sub

    Private Sub RadioButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
        If RadioButton3.Checked = True Then
            SendComandToTxQueue("ai,m,2")
            AnalogInterfaceIn = "1_5V"
        End If
    End Sub

    Private Sub TabControl1_Deselected(ByVal sender As Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Deselected
        ' e.TabPage here is the page losing selection, stored before Selected fires for the page
        ' gaining it.
        PreviousTab = e.TabPage
    End Sub

    Private Sub TabControl1_Selected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TabControlEventArgs) Handles TabControl1.Selected
    End Sub

    ''' <summary>
    ''' Begins input calibration: clears the result labels and the running average, confirms wiring
    ''' and then the high reference with two OK/Cancel prompts, and starts Timer4 in InputStage 0
    ''' with InputDataCounter at 0.
    ''' </summary>
    Private Sub btnStartInput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartInput.Click
        Dim ActionResult As MsgBoxResult
        Dim actionStr As String
        Dim msgboxActionStr As MsgBoxStyle
        Dim msgboxTitle As String

        GroupBox5.Enabled = False
        Label1.Text = ""
        lblInputSpan.Text = ""
        lblInputOffset.Text = ""
        lblADC_SpanCounts.Text = ""
        lblADC_OffsetCounts.Text = ""
        ' Zeroing the sum and count here means the first span average starts from an empty sum.
        InputAccumulator = 0.0
        InputCounter = 0
        If AnalogInterfaceIn = "5V" Or AnalogInterfaceIn = "10V" Or AnalogInterfaceIn = "1_5V" Then
            actionStr = "Make Sure IMV Instrument Analog Input (pins 4(+) and 6(-) on the 9 pins D-connector) are connected to Reference Voltage Source!" & vbNewLine & "Click [OK] when done."
        Else
            actionStr = "Make Sure IMV Instrument 4-20 mA Analog Input (pins 4(+) and 6(-) on the 9 pins D-connector) are connected to Reference Current Source!" & vbNewLine & "Click [OK] when done."
        End If
        msgboxActionStr = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
        msgboxTitle = "Click [OK] to calibrate, [Cancel] to Quit"
        ActionResult = MsgBox(actionStr, msgboxActionStr, msgboxTitle)
        ' This compares the Boolean result of ActionResult = MsgBoxResult.Ok with True, so it is
        ' the same test as the plain comparison.
        If ActionResult = MsgBoxResult.Ok = True Then
            ' The 1-5 V range shares the 5.000 V high reference with 0-5 V; only its low reference
            ' differs in Timer4_Tick.
            If AnalogInterfaceIn = "5V" Or AnalogInterfaceIn = "1_5V" Then
                actionStr = "Apply 5.000 Vdc to the IMV Analog input terminals!" & vbNewLine & "Click [OK] when done."
            ElseIf AnalogInterfaceIn = "10V" Then
                actionStr = "Apply 10.000 Vdc to the IMV Analog input terminals!" & vbNewLine & "Click [OK] when done."
            Else
                actionStr = "Apply 20.0 mA to the IMV Analog input terminals!" & vbNewLine & "Click [OK] when done."
            End If
            msgboxActionStr = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
            msgboxTitle = "Click [OK] to calibrate, [Cancel] to Quit"
            ActionResult = MsgBox(actionStr, msgboxActionStr, msgboxTitle)
            If ActionResult = MsgBoxResult.Ok = True Then
                Label7.Visible = True
                InputStage = 0
                SendComandToTxQueue("mw,1000,1")
                ' GroupBox1 and btnStartInput stay disabled until one of Timer4_Tick's exit paths
                ' or the Cancel handler re-enables them.
                GroupBox1.Enabled = False
                lblADC_OffsetCounts.Text = ""
                lblADC_SpanCounts.Text = ""
                lblInputSpan.Text = ""
                lblInputOffset.Text = ""
                ProgressBar1.Visible = True
                ProgressBar1.Minimum = 1
                ProgressBar1.Maximum = 10
                ProgressBar1.Value = 1
                ProgressBar1.Step = 1
                Timer4.Enabled = True
                Timer4.Start()
                btnStartInput.Enabled = False
                InputDataCounter = 0
            Else
                GroupBox5.Enabled = True
            End If
        Else
            GroupBox5.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs both input calibration and the input test: in test mode every tick queues "read,1" and
    ''' restarts, otherwise it queues ten "read,0" commands per stage, averages InputAccumulator
    ''' over InputCounter at the end of each stage, and after stage 1 turns the two averages into a
    ''' span and an offset.
    ''' </summary>
    Private Sub Timer4_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer4.Tick
        Dim ReadCurrentStr() As String
        Dim ReadCurrent_High As Integer
        Dim ReadCurrent As Double
        Dim High_Current As Double
        Dim Read_ChInSpan As Double
        Dim Low_Current As Double
        Dim Read_ChInOffset As Double
        Dim ADC_reading As Double
        Dim InTest_High As Integer
        Dim Temp_ChData As Integer
        Dim message As String
        Dim msgboxTitle As String
        Dim ReadCurrentString() As String
        Dim temp_string As String
        Dim ActionResult As MsgBoxResult
        Dim actionStr As String
        Dim msgboxActionStr As MsgBoxStyle

        ' Stopped first so the modal prompts below cannot let a second tick in; each branch that
        ' needs another pass restarts it explicitly.
        Timer4.Stop()
        If Not InputTest Then
            If InputStage = 0 Then
                ' The counter goes from 0 to 10 over ten reading ticks, and the eleventh tick,
                ' finding 10, averages instead of reading.
                If InputDataCounter < 10 Then
                    SendComandToTxQueue("read,0")
                    InputDataCounter = InputDataCounter + 1
                    Timer4.Start()
                Else
                    ' reset analog Input test counters for the next time test
                    ProgressBar1.Visible = False
                    ' The average is stored as invariant-culture text and later read back with
                    ' Val, which always takes a period as the decimal separator, so the round trip
                    ' holds in any locale; with InputCounter at 0 the Double division gives NaN or
                    ' infinity rather than an exception.
                    lblADC_SpanCounts.Text = (InputAccumulator / InputCounter).ToString("####0.###0", System.Globalization.CultureInfo.InvariantCulture)
                    InputAccumulator = 0.0
                    InputCounter = 0
                    Label7.Visible = False
                    ' InputStage moves to 1 before the prompt; on Cancel the timer is not
                    ' restarted and btnStartInput_Click sets the stage back to 0 for the next run.
                    InputStage = 1
                    If AnalogInterfaceIn = "5V" Then
                        ' Each mode's low reference is the one the offset formula below multiplies
                        ' by: 0.025 V, 0.05 V, 1.00 V or 4.0 mA.
                        actionStr = "Apply 0.025 Vdc to the IMV Analog input terminals!" & vbNewLine & "Click [OK] when done."
                    ElseIf AnalogInterfaceIn = "10V" Then
                        actionStr = "Apply 0.05 Vdc to the IMV Analog input terminals!" & vbNewLine & "Click [OK] when done."
                    ElseIf AnalogInterfaceIn = "1_5V" Then
                        actionStr = "Apply 1.00 Vdc to the IMV Analog input terminals!" & vbNewLine & "Click [OK] when done."
                    Else
                        actionStr = "Apply 4.0 mA to the IMV Analog input terminals!" & vbNewLine & "Click [OK] when done."
                    End If
                    msgboxActionStr = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
                    msgboxTitle = "Click [OK] to calibrate, [Cancel] to Quit"
                    ActionResult = MsgBox(actionStr, msgboxActionStr, msgboxTitle)
                    If ActionResult = MsgBoxResult.Ok Then
                        ProgressBar1.Visible = True
                        ProgressBar1.Minimum = 1
                        ProgressBar1.Maximum = 10
                        ProgressBar1.Value = 1
                        ProgressBar1.Step = 1
                        Label7.Visible = True
                        InputDataCounter = 0
                        Timer4.Start()
                    Else
                        GroupBox5.Enabled = True
                        btnStartInput.Enabled = True
                        GroupBox1.Enabled = True
                    End If
                End If
            Else
                If InputDataCounter < 10 Then
                    SendComandToTxQueue("read,0")
                    InputDataCounter = InputDataCounter + 1
                    Timer4.Start()
                Else
                    ProgressBar1.Visible = False
                    lblADC_OffsetCounts.Text = (InputAccumulator / InputCounter).ToString("####0.###0", System.Globalization.CultureInfo.InvariantCulture)
                    InputAccumulator = 0.0
                    InputCounter = 0
                    Label7.Visible = False
                    ' Span counts must exceed offset counts; equal or inverted averages fall
                    ' through to the same-counts warning at the end of this branch.
                    If Val(lblADC_SpanCounts.Text) > Val(lblADC_OffsetCounts.Text) Then
                        If AnalogInterfaceIn = "5V" Then
                            ' Counts per unit are the count difference over the reference spread:
                            ' 5 - 0.025 = 4.975, 10 - 0.05 = 9.95, 5 - 1 = 4 or 20 - 4 = 16. For
                            ' 5V, span 30000 and offset 150 give 29850 / 4.975 = 6000.
                            High_Current = (Val(lblADC_SpanCounts.Text) - Val(lblADC_OffsetCounts.Text)) / 4.975
                        ElseIf AnalogInterfaceIn = "10V" Then
                            High_Current = (Val(lblADC_SpanCounts.Text) - Val(lblADC_OffsetCounts.Text)) / 9.95
                        ElseIf AnalogInterfaceIn = "1_5V" Then
                            High_Current = (Val(lblADC_SpanCounts.Text) - Val(lblADC_OffsetCounts.Text)) / 4.0
                        Else
                            High_Current = (Val(lblADC_SpanCounts.Text) - Val(lblADC_OffsetCounts.Text)) / 16.0
                        End If
                        ' The offset is the count extrapolated back to zero input, so the example
                        ' above gives 150 - 6000 * 0.025 = 0; current mode with 32000 and 6400
                        ' gives 1600 counts per mA and 6400 - 1600 * 4 = 0.
                        If AnalogInterfaceIn = "5V" Then
                            Low_Current = Val(lblADC_OffsetCounts.Text) - High_Current * 0.025
                        ElseIf AnalogInterfaceIn = "10V" Then
                            Low_Current = Val(lblADC_OffsetCounts.Text) - High_Current * 0.05
                        ElseIf AnalogInterfaceIn = "1_5V" Then
                            Low_Current = Val(lblADC_OffsetCounts.Text) - High_Current * 1.0
                        Else
                            Low_Current = Val(lblADC_OffsetCounts.Text) - High_Current * 4.0
                        End If
                        ' The results are shown before the range check, so the labels keep them
                        ' even when the check rejects the run.
                        lblInputSpan.Text = High_Current.ToString("####0.#########0", System.Globalization.CultureInfo.InvariantCulture)
                        lblInputOffset.Text = Low_Current.ToString("####0.#########0", System.Globalization.CultureInfo.InvariantCulture)
                        ' The limits apply to the averaged counts, not to the derived values: span
                        ' below 3000 or offset above 1100 ends the run with no writes queued.
                        If Val(lblADC_SpanCounts.Text) < 3000.0 Or Val(lblADC_OffsetCounts.Text) > 1100.0 Then
                            MessageBox.Show("Analog Input ADC counts are out from the acceptable range: for Span >= 3000 and for Offset <= 1100 counts. Check wiring and reference signal source!", _
                            "Analog Input Calibration Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            GroupBox5.Enabled = True
                            btnStartInput.Enabled = True
                            GroupBox1.Enabled = True
                            Exit Sub
                        End If
                        If AnalogInterfaceIn = "5V" Then
                            actionStr = "0-5 Vdc Input calibration has been completed!" & vbNewLine & "Click [OK] to save calibration parameters."
                        ElseIf AnalogInterfaceIn = "10V" Then
                            actionStr = "0-10 Vdc Input calibration has been completed!" & vbNewLine & "Click [OK] to save calibration parameters."
                        ElseIf AnalogInterfaceIn = "1_5V" Then
                            actionStr = "1-5 Vdc Input calibration has been completed!" & vbNewLine & "Click [OK] to save calibration parameters."
                        Else
                            actionStr = "4-20mA Input calibration has been completed!" & vbNewLine & "Click [OK] to save calibration parameters."
                        End If
                        msgboxActionStr = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
                        msgboxTitle = "Click [OK] to Save, [Cancel] to Quit"
                        ActionResult = MsgBox(actionStr, msgboxActionStr, msgboxTitle)
                        ' Each mode writes span then offset to its own pair of "mw" indices,
                        ' sending the label text exactly as formatted.
                        If ActionResult = MsgBoxResult.Ok Then
                            If AnalogInterfaceIn = "5V" Then
                                SendComandToTxQueue("mw,49," & lblInputSpan.Text)
                                SendComandToTxQueue("mw,50," & lblInputOffset.Text)
                                MessageBox.Show("Analog 0-5 Vdc Input Calibration Parameters have been saved." & vbNewLine & "Click [OK] to to continue.")
                            ElseIf AnalogInterfaceIn = "10V" Then
                                SendComandToTxQueue("mw,55," & lblInputSpan.Text)
                                SendComandToTxQueue("mw,56," & lblInputOffset.Text)
                                MessageBox.Show("Analog 0-10 Vdc Input Calibration Parameters have been saved." & vbNewLine & "Click [OK] to to continue.")
                            ElseIf AnalogInterfaceIn = "1_5V" Then
                                SendComandToTxQueue("mw,59," & lblInputSpan.Text)
                                SendComandToTxQueue("mw,60," & lblInputOffset.Text)
                                MessageBox.Show("Analog 1-5 Vdc Input Calibration Parameters have been saved." & vbNewLine & "Click [OK] to to continue.")
                            Else
                                SendComandToTxQueue("mw,51," & lblInputSpan.Text)
                                SendComandToTxQueue("mw,52," & lblInputOffset.Text)
                                MessageBox.Show("Analog 4-20 mA Input Calibration Parameters have been saved." & vbNewLine & "Click [OK] to to continue.")
                            End If
                            GroupBox5.Enabled = True
                            btnStartInput.Enabled = True
                            GroupBox1.Enabled = True
                            Exit Sub
                        End If
                        ' Cancel at the save prompt ends here with no writes queued, while the
                        ' labels still show the computed values.
                        MessageBox.Show("Exiting Analog Input Calibration without saving." & vbNewLine & "Click [OK] to to continue.")
                        GroupBox5.Enabled = True
                        btnStartInput.Enabled = True
                        GroupBox1.Enabled = True
                        Exit Sub
                    End If
                    MessageBox.Show("Analog Input ADC counts are the same for High (Span) and Low (Offset) inputs. Check wiring and reference signal source!", _
                    "Analog Input Calibration Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    GroupBox5.Enabled = True
                    btnStartInput.Enabled = True
                    GroupBox1.Enabled = True
                End If
            End If
        Else
            ' Test mode queues one "read,1" per tick for as long as InputTest is True;
            ' btnInTest_Click clears it and stops the timer.
            SendComandToTxQueue("read,1")
            Timer4.Start()
        End If

    End Sub

    ''' <summary>
    ''' Uses the button caption as its state: "Start" sets InputTest and starts Timer4, while any
    ''' other caption clears it and stops Timer4.
    ''' </summary>
    Private Sub btnInTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInTest.Click
        If btnInTest.Text = "Start" Then
            InputTest = True
            btnInTest.Text = "Stop"
            btnStartInput.Enabled = False
            GroupBox5.Enabled = False
            ' Timer4 starts without resetting InputStage or the counters, since the test branch
            ' never reads them.
            Timer4.Start()
        Else
            InputTest = False
            btnInTest.Text = "Start"
            btnStartInput.Enabled = True
            GroupBox5.Enabled = True
            Timer4.Stop()
        End If
    End Sub

    Private Sub RadioButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.Click
        ' Unlike the other three radio handlers this one does not check Checked, so every click
        ' queues "ai,m,3".
        SendComandToTxQueue("ai,m,3")
        AnalogInterfaceIn = "20M"
    End Sub
End Class
