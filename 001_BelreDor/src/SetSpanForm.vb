Imports System
Imports System.Math
Imports Microsoft.VisualBasic
Imports System.Char
Imports Microsoft.VisualBasic.PowerPacks
Imports BelreDor.ComPorts
Imports BelreDor.Form1
Imports BelreDor.D2Eeprom
Imports BelreDor.D2EepromMessages

Imports System.Data.SqlClient



Public Class SetSpanForm

    ''' <summary>
    ''' Until this is set, a timer tick only queues the two reads and adds nothing to the averages.
    ''' The first averaged sample therefore comes on the second tick.
    ''' </summary>
    Friend FirstReadingDone As Boolean = False
    Friend ValveModeHold As String

    Dim EEMemInd As Integer = 69

    Dim Arr_Ind As Integer = 0
    Friend GasTableCnt(17) As Integer
    Friend GasTablePfs(17) As String
    Dim intEE_Upload As Integer = 0

    ''' <summary>
    ''' Latest raw pressure count. CalculateSensorAverageAP adds whatever value this field holds at
    ''' each tick.
    ''' </summary>
    Friend APSensorCounts As Double
    Friend APsensorAccum As Double
    Friend APsensAverage As Double

    Friend AP_RawTempCounts As Double
    Friend AP_RawTempAccum As Double

    ''' <summary>
    ''' Divisor for both running means. It is cleared by Load and Reset, so averaging restarts from
    ''' zero.
    ''' </summary>
    Friend SampleCounter As UInt32

    Private Sub SetSpanForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnCancel.Enabled = True
        SampleCounter = 0

        APSensorCounts = 0.0
        AP_RawTempCounts = 0.0

        APsensorAccum = 0.0
        AP_RawTempAccum = 0.0

        APsensAverage = 0.0


    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' The timer is stopped while commands are queued and restarted at the end of each branch,
        ' so ticks never overlap.
        Timer1.Stop()
        'ap sens     :count value:6 AP_sens
        'ap raw temp :count value:1 apt, AP_SensorRawTemp


        If FirstReadingDone = False Then
            SendComandToTxQueue("read,6")   ' Read and set the AP Sens 
            SendComandToTxQueue("read,1")   'Read and set the AP sensor temp: read,1   ==> :count value:1 apt, AP_SensorRawTemp

            FirstReadingDone = True
            Timer1.Start()

        Else
            If FirstReadingDone = True Then

                SendComandToTxQueue("read,6")   ' Read and set the AP Sens 
                SendComandToTxQueue("read,1")   'Read and set the AP sensor temp: read,1   ==> :count value:1 apt, AP_SensorRawTemp

                Call CalculateSensorAverageAP()

            End If

            Timer1.Start()

        End If

    End Sub


    ''' <summary>
    ''' Keeps a running mean of all samples since the last reset. For example, counts 100 then 110
    ''' give an accumulator of 210 over 2 samples, so the label shows 105. Format "#####0" rounds to
    ''' a whole number.
    ''' </summary>
    Private Sub CalculateSensorAverageAP()
        If FirstReadingDone = True Then
            SampleCounter += 1
            If SampleCounter > 0 Then
                APsensorAccum += APSensorCounts
                AP_RawTempAccum += AP_RawTempCounts

                lblSensReading.Text = Format(APsensorAccum / SampleCounter, "#####0")
                lblAPTempReading.Text = Format(AP_RawTempAccum / SampleCounter, "#####0")

                lblSamples.Text = CStr(SampleCounter)

            End If
        End If

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Timer1.Stop()
        Timer1.Enabled = False
        FirstReadingDone = False
        txtAmbientPressure.Text = ""

        Me.Close()
    End Sub


    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' Val reads the leading number from the box, so "14.7" gives 14.7 and empty text gives 0,
        ' which fails the range check below.
        Dim localAP As Double = Val(txtAmbientPressure.Text)

        If localAP < 16 And localAP >= 13.1 Then
            ' Only averages strictly between -8388609 and 8388608 pass this check. They are read
            ' back from the label text, not the accumulators.
            If Val(lblSensReading.Text) > -(2 ^ 23 + 1) And Val(lblSensReading.Text) < +(2 ^ 23) Then
                If Val(lblAPTempReading.Text) > -(2 ^ 13 + 1) And Val(lblAPTempReading.Text) < 2 ^ 13 Then

                    Timer1.Stop()
                    Timer1.Enabled = False
                    ' InvariantCulture keeps "." as the decimal mark whatever the locale, so 14.7
                    ' is sent as "z,a,14.7".
                    SendComandToTxQueue("z,a," + localAP.ToString(System.Globalization.CultureInfo.InvariantCulture))
                    FirstReadingDone = False
                    txtAmbientPressure.Text = ""

                    lblSensReading.Text = "0"
                    lblAPTempReading.Text = "0"

                    Me.Close()

                Else
                    MessageBox.Show("Raw AP Temperature Sensor counts are out of the range [ -8193 to 8192] Counts : [" & lblAPTempReading.Text & "] " & vbNewLine & "Please check Absolute Pressure Sensor and try again!")
                End If
            Else
                MessageBox.Show("Raw AP Pressure Sensor counts are out of the range [-8388609 to 8388608] Counts : [" & lblSensReading.Text & "] " & vbNewLine & "Please check Absolute Pressure Sensor and try again!")
            End If
        Else
            MessageBox.Show("Ambient Pressure Value is out of the range [13.1 - 15.99] PSIA: [" & txtAmbientPressure.Text & "] " & vbNewLine & "Please correct Ambient Pressure Value and try again!")
        End If


    End Sub

    Private Sub txtAmbientPressure_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtAmbientPressure.KeyPress
        Dim nKey As Integer
        nKey = Asc(e.KeyChar)
        ' Only digits, backspace (8), minus (45) and period (46) get through. Any other key is
        ' swallowed by setting Handled.
        If Not (IsNumeric(Chr(nKey))) And (nKey <> 8) And (nKey <> 45) And (nKey <> 46) Then
            nKey = 0
        End If

        If nKey = 0 Then e.Handled = True
    End Sub

    Private Sub btnReset_Click(sender As Object, e As EventArgs) Handles btnReset.Click
        ' The labels keep their old values until the next tick recomputes them. APSensorCounts is
        ' not cleared, so the first new sample is the last reading received.
        SampleCounter = 0
        APsensorAccum = 0.0
        APsensAverage = 0.0
        AP_RawTempAccum = 0.0

    End Sub
End Class
