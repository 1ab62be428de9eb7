''' <summary>
''' Runs a GST reference calibration dialog. The user enters a chamber reference temperature and
''' presses Calibrate. A timer then queues a "read,8" command on each tick and adds the value shown
''' in lblGSTreadingC to a running average until 20 samples are collected. The average is then
''' range-checked and, if the user confirms, written along with the reference temperature in kelvin
''' through two "mw" commands. The Calibrate handler, the tick handler and CalculateGSTAverage share
''' the timer, CalInProcess, SampleCounter and the accumulator fields, so Calibrate resets them
''' before starting the timer. Cancel resets the form and clears MainForm.ADCRefCalActive before
''' closing.
''' </summary>
Public Class ADCReferenceCal
    '---------------------------------------------------------------------------------------------------------------------------------------
    ' Module wide variables
    '---------------------------------------------------------------------------------------------------------------------------------------
    Friend FormADCRefLoaded As Boolean = False
    Friend TimeSincePowerUp As String
    Friend OriginalGSTvalue As String
    ''' <summary>
    ''' Number of samples averaged so far. It is incremented before each sample is added, so it
    ''' always equals the divisor of the running mean.
    ''' </summary>
    Friend SampleCounter As UInt32
    ''' <summary>
    ''' Samples to collect per run. It is reset to 20 on load and on Calibrate, and the tick handler
    ''' compares SampleCounter against it.
    ''' </summary>
    Friend SamplesTotal As UInt32
    ''' <summary>
    ''' True only from a valid Calibrate press until the run is saved, aborted or cancelled. While
    ''' it is false, the tick handler only queues a read and restarts itself.
    ''' </summary>
    Friend CalInProcess As Boolean = False
    ''' <summary>
    ''' Running sum of readings; dividing it by SampleCounter gives GSTreadingAver.
    ''' </summary>
    Friend GSTAccomulator As Double = 0
    Friend GSTreadingAver As Double = 0
    Friend TempDiff As Double = 0
    Friend NewGSToffset As Double = 0
    '---------------------------------------------------------------------------------------------------------------------------------------
    ' Button1 - Cancel
    '---------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        FormADCRefLoaded = False
        ' Clears MainForm.ADCRefCalActive before the dialog closes.
        MainForm.ADCRefCalActive = False
        CalInProcess = False
        ' Stopping the timer keeps later ticks from queueing reads or touching controls after the
        ' dialog closes.
        Timer1.Stop()
        txtReferenceTemp.Text = ""
        lblGasTempOffset.Text = ""
        lblPrompt.Visible = True
        ProgressBar1.Visible = False
        Button2.Enabled = True
        GSTAccomulator = 0
        GSTreadingAver = 0
        Label2.Visible = False
        lblGSTaverage.Text = ""
        lblGSTaverage.Visible = False
        lblGSTaverage.ForeColor = Color.Black
        lblGSTaverage.BackColor = Color.White
        Button2.Enabled = True
        ' Restores the prompt text that the tick handler replaces after a save or abort.
        lblPrompt.Text = "Enter Reference Temperature in deg. C When done press [Calibrate] button."
        Label1.Visible = False
        Me.Close()
    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------------
    ' Form Load
    '---------------------------------------------------------------------------------------------------------------------------------------
    Private Sub ADCReferenceCal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ProgressBar1.Visible = False
        Label7.Visible = False
        FormADCRefLoaded = True
        CalInProcess = False
        Button2.Enabled = True
        SampleCounter = 0
        ' 20 samples per run; ProgressBar1 is set to match in the Calibrate handler (1 to 21 in
        ' steps of 1).
        SamplesTotal = 20
    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------------
    ' Button2 - Calibrate
    '---------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim Prompt As String = "Put PCB with Temperature Sensor installed in to the Temperature chember"
        Dim Style As MsgBoxStyle, Response As MsgBoxResult, ReferenceTemp As Double, Title As String
        Style = vbOKCancel + vbInformation + vbDefaultButton2
        Title = "Click [OK] to calibrate, [Cancel] to Quit"   ' Define title.
        ReferenceTemp = Val(txtReferenceTemp.Text)
        ' Val reads only the leading number, so empty or non-numeric text gives 0 and is rejected.
        ' Accepted values run from just above 0 up to 60: for example, 25 passes while 0 or 60.5
        ' fail.
        If (Len(txtReferenceTemp.Text) = 0) Or (ReferenceTemp <= 0.0) Or (ReferenceTemp > 60) Then
            Beep()
            MessageBox.Show("Reference Temperature Value [" & txtReferenceTemp.Text & "] is outside of permissible range [0.1 to 60.0 deg. C]!" & vbCrLf & "Please enter valid Reference Temperature value in deg. C and try again.")
        Else
            ' The counters are reset before the timer starts because the tick handler accumulates
            ' into whatever values they hold.
            GSTAccomulator = 0
            GSTreadingAver = 0
            SampleCounter = 0
            SamplesTotal = 20
            Label2.Visible = True
            lblGSTaverage.Text = ""
            lblGSTaverage.Visible = True
            CalInProcess = True
            Timer1.Start()
            Button2.Enabled = False
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 1
            ' Twenty PerformStep calls move the bar from 1 to 21, one step per sample.
            ProgressBar1.Maximum = 21
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1
            TempDiff = 0
            lblPrompt.Visible = False
            Label1.Visible = True
        End If
    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------------
    Private Sub CalculateGSTAverage()
        ' The counter is incremented first, so the division below counts this sample too.
        SampleCounter = SampleCounter + 1
        Label1.Text = SampleCounter
        If SampleCounter > 0 Then
            ' Each sample is the text currently in lblGSTreadingC, read through Val; this method
            ' never reads the device itself. Example: readings 50000, 50020 and 50040 give sums
            ' 50000, 100020 and 150060, and averages 50000, 50010 and 50020.
            GSTAccomulator = GSTAccomulator + Val(lblGSTreadingC.Text)
            GSTreadingAver = GSTAccomulator / SampleCounter
        End If
        ' The tick handler later range-checks and saves this displayed text, not the Double field.
        lblGSTaverage.Text = Format(GSTreadingAver, "####0.0#")
    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------------
    ' Timer1 - ADC reference calibration timer
    '---------------------------------------------------------------------------------------------------------------------------------------
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim Prompt As String
        Dim Style As MsgBoxStyle, Response As MsgBoxResult, Title As String
        ' The timer is stopped while a tick runs and restarted at the end. The two Exit Sub paths
        ' leave it stopped, which ends the run.
        Timer1.Stop()
        ' A read is queued on every tick, including ticks where no calibration is in progress.
        ComPorts.SendComandToTxQueue("read,8")     ' Read GST value
        '--------------------------------------------------------------------------------------------------------------------
        ' If Calibration has been started
        '--------------------------------------------------------------------------------------------------------------------
        If CalInProcess = True Then
            '--------------------------------------------------------------------------------------------------------------------
            ' Calculating Accomulated Average
            '--------------------------------------------------------------------------------------------------------------------
            If SampleCounter < SamplesTotal Then
                ' With SamplesTotal at 20, ticks 1 to 20 each add a sample. The 21st tick finds
                ' SampleCounter equal to 20 and falls into the evaluation branch.
                CalculateGSTAverage()
                ProgressBar1.PerformStep()
                '--------------------------------------------------------------------------------------------------------------------
                ' Check average and save calibration
                '--------------------------------------------------------------------------------------------------------------------
            Else
                lblGSTaverage.ForeColor = Color.Red
                lblGSTaverage.BackColor = Color.Yellow
                ProgressBar1.Visible = False
                Label1.Visible = False
                ' To be saved, the average must be above 10000 and at most 65000 counts. Outside
                ' that range the run is abandoned and nothing is written.
                If (Val(lblGSTaverage.Text) <= 10000) Or (Val(lblGSTaverage.Text) > 65000) Then
                    Beep()
                    MessageBox.Show("Gas Sensor Average ADC Counts Value: [" & lblGSTaverage.Text & "] is outside of permissible range [40000 - 65000]!" & vbCrLf & "Please check communication settings or instrument hardware!" & vbCrLf & "Calibration is Aborted!!!")
                    ProgressBar1.Visible = False
                    Button2.Enabled = True
                    CalInProcess = False
                    lblGSTaverage.ForeColor = Color.Black
                    lblGSTaverage.BackColor = Color.White
                    lblGSTaverage.Visible = False
                    Label2.Visible = False
                    Exit Sub
                Else
                    Beep()
                    Prompt = "Instrument GST calibration has been completed!" & vbCrLf & "Click [OK] to save calibration parameters."
                    Style = vbOKCancel + vbInformation + vbDefaultButton2
                    Title = "Click [OK] to Save, [Cancel] to Quit"   ' Define title.
                    ' Only OK writes the parameters; any other response just reports the abort.
                    Response = MsgBox(Prompt, Style, Title)  ' Display message.
                    If Response = vbOK Then    ' User chose OK.
                        ' CInt rounds the formatted average to whole counts (for example 50020.37
                        ' becomes 50020) before it is queued for address 147.
                        ComPorts.SendComandToTxQueue("mw,147," & CInt(lblGSTaverage.Text))   ' Write GST reference ADC Counts to address 147
                        ' The reference temperature is sent in kelvin with invariant culture, so
                        ' the decimal separator is always a period; for example, 25 becomes
                        ' "298.15".
                        ComPorts.SendComandToTxQueue("mw,208," & (Val(txtReferenceTemp.Text) + 273.15).ToString("###0.00#", System.Globalization.CultureInfo.InvariantCulture))   ' Write GST reference temp to address 208
                        lblPrompt.Text = "New Instrument GST calibration parameters has been saved in to EEPROM. Click [Cancel] to Exit."
                    Else
                        lblPrompt.Text = "GST Calibration has been abborted. Click [Cancel] to Exit."
                    End If
                    lblPrompt.Visible = True
                    Button2.Enabled = True
                    ' Clearing CalInProcess and exiting with the timer stopped lets Calibrate
                    ' start a fresh run.
                    CalInProcess = False
                    lblGSTaverage.ForeColor = Color.Black
                    lblGSTaverage.BackColor = Color.White
                    lblGSTaverage.Visible = False
                    Label2.Visible = False
                    Exit Sub
                End If
            End If
        End If
        Timer1.Start()
    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------------
    ' txtReferenceTemp - accept only numeric charactors
    '---------------------------------------------------------------------------------------------------------------------------------------
    Private Sub txtReferenceTemp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtReferenceTemp.KeyPress
        Dim Sr As Integer
        Sr = Asc(e.KeyChar)
        ' Only digits, backspace (8) and period (46) get through. Any other key is marked handled
        ' so it never reaches the text box, and Calibrate still validates the resulting value.
        If Not IsNumeric(Chr(Sr)) And Sr <> 8 And Sr <> 46 Then Sr = 0
        If Sr = 0 Then e.Handled = True
    End Sub
    '---------------------------------------------------------------------------------------------------------------------------------------
End Class
