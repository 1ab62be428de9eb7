''' <summary>
''' Calibrates a gas flow span count kept at device memory index 59, with every device exchange sent
''' as a text command through SendComandToTxQueue. While idle, Timer1 polls flow with "f", converts
''' the displayed reading to SLPM and allows auto-adjust only when flow sits near full scale.
''' Auto-adjust scales the held span by measured flow over the standard's reading, and the spinner
''' writes spans directly. Save builds an 11-point table of span counts and full-scale fractions,
''' then reuses Timer1 to upload one entry per tick before closing. Cancel and upload completion
''' both clear MainForm.SetSpanActive and send "write,9,0".
''' </summary>
Public Class SetGasFlowSpan
    Friend InstrFullScaleRangeSLPM As Double
    Friend FlowEU_SLPM As Double
    ''' <summary>
    ''' Read as the span in force before this form's edits: it is the auto-adjust baseline and the
    ''' value Cancel restores.
    ''' </summary>
    Friend GasSpanHold As String
    Friend CalStdEU_SLPM As Double
    ''' <summary>
    ''' Memory index for the next table write, stepped down by 2 after each write.
    ''' </summary>
    Dim EEMemInd As Integer = 59
    Dim Arr_Ind As Integer = 0
    Friend GasTableCnt(11) As Integer
    Friend GasTablePfs(11) As String

    ''' <summary>
    ''' Timer mode: 0 polls flow, 1 writes GasTableCnt, and any other value writes GasTablePfs.
    ''' </summary>
    Dim intEE_Upload As Integer = 0

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Timer1.Stop()
        Timer1.Enabled = False
        MainForm.SetSpanActive = False
        btnAutoAdjust.Enabled = False
        txtCalStandardReading.Text = ""
        txtCalStandardReading.Enabled = False
        ' Index 59 is rewritten only if the spinner differs from the held span, so an unchanged
        ' span sends no write.
        If NumericUpDown1.Value <> CDec(Val(GasSpanHold)) Then
            SendComandToTxQueue("mw,59," & GasSpanHold)
        End If
        intEE_Upload = 0
        SendComandToTxQueue("write,9,0")
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Each branch stops the timer at entry and restarts it only when its work is done, so
        ' ticks never overlap.
        Timer1.Stop()
        If intEE_Upload = 0 Then
            SendComandToTxQueue("f")
            If lblFlowUnits.Text = "SmL/min" Then
                FlowEU_SLPM = Val(lblDUTflowRate.Text) / 1000
            ElseIf lblFlowUnits.Text = " SL/min" Then
                FlowEU_SLPM = Val(lblDUTflowRate.Text)
            ElseIf lblFlowUnits.Text = "  %FS  " Then
                FlowEU_SLPM = Val(lblDUTflowRate.Text) * InstrFullScaleRangeSLPM / 100
            Else
                FlowEU_SLPM = 0
            End If
            ' Both bounds are exclusive. With a 10 SLPM full scale, auto-adjust is enabled only
            ' for flows above 5 and below 15 SLPM; unknown units give 0, which disables it.
            If FlowEU_SLPM > 0.5 * InstrFullScaleRangeSLPM And FlowEU_SLPM < 1.5 * InstrFullScaleRangeSLPM Then
                txtCalStandardReading.Enabled = True
                btnAutoAdjust.Enabled = True
            Else
                txtCalStandardReading.Enabled = False
                btnAutoAdjust.Enabled = False
            End If
            Timer1.Start()
        ElseIf intEE_Upload = 1 Then
            ' Counts go to odd indices 59, 57 … 39 for entries 0 to 10. After index 39 is written,
            ' the index becomes 37, so the mode switches to fractions starting at index 60.
            SendComandToTxQueue("mw," & EEMemInd.ToString & "," & GasTableCnt(Arr_Ind))
            ProgressBar1.PerformStep()
            EEMemInd = EEMemInd - 2
            Arr_Ind += 1
            If EEMemInd < 39 Then
                intEE_Upload = 2
                Arr_Ind = 0
                EEMemInd = 60
            End If
            Timer1.Start()
        Else
            ' Fractions go to even indices 60, 58 … 40. Writing 40 leaves 38, which ends the
            ' upload.
            SendComandToTxQueue("mw," & EEMemInd.ToString & "," & GasTablePfs(Arr_Ind))
            ProgressBar1.PerformStep()
            EEMemInd = EEMemInd - 2
            Arr_Ind += 1
            If EEMemInd < 40 Then
                ' Completion repeats Cancel's cleanup but re-enables Cancel, which Save disabled.
                btnCancel.Enabled = True
                Timer1.Enabled = False
                ProgressBar1.Visible = False
                intEE_Upload = 0
                MainForm.SetSpanActive = False
                SendComandToTxQueue("write,9,0")
                btnAutoAdjust.Enabled = False
                txtCalStandardReading.Text = ""
                txtCalStandardReading.Enabled = False
                Me.Close()
            Else
                Timer1.Start()
            End If
        End If
    End Sub

    Private Sub SetGasFlowSpan_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        btnAutoAdjust.Enabled = False
        txtCalStandardReading.Text = ""
        ProgressBar1.Visible = False
    End Sub

    Private Sub NumericUpDown1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles NumericUpDown1.KeyPress


        Dim KeyAsc As Integer = Asc(e.KeyChar)
        ' Digits and backspace pass through. Enter writes the span if it is in range, and every
        ' other key is swallowed.
        If Not IsNumeric(Chr(KeyAsc)) And KeyAsc <> 8 Then
            If KeyAsc = 13 Then

                If NumericUpDown1.Value >= 0 And NumericUpDown1.Value < 65000 Then

                    SendComandToTxQueue("mw,59," & CStr(NumericUpDown1.Value))

                Else
                    Beep()
                    MessageBox.Show("Adjusted Gas Flow Span Value is out of the range [0-65000] counts: [" & CStr(NumericUpDown1.Value) & "] " & vbCrLf & "Please correct settings and try again!")
                End If

            Else
                KeyAsc = 0
            End If
        End If
        If KeyAsc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub NumericUpDown1_Click(sender As Object, e As EventArgs) Handles NumericUpDown1.Click
        SendComandToTxQueue("mw,59," & CStr(NumericUpDown1.Value))
    End Sub

    Private Sub btnAutoAdjust_Click(sender As Object, e As EventArgs) Handles btnAutoAdjust.Click

        If lblFlowUnits.Text = "SmL/min" Then
            CalStdEU_SLPM = Val(txtCalStandardReading.Text) / 1000
        ElseIf lblFlowUnits.Text = " SL/min" Then
            CalStdEU_SLPM = Val(txtCalStandardReading.Text)
        ElseIf lblFlowUnits.Text = "  %FS  " Then
            CalStdEU_SLPM = Val(txtCalStandardReading.Text) * InstrFullScaleRangeSLPM / 100
        Else
            CalStdEU_SLPM = 0
        End If
        ' The standard must lie between 80% and 105% of full scale. For a 10 SLPM instrument that
        ' is 8 to 10.5 SLPM.
        If CalStdEU_SLPM < 0.8 * InstrFullScaleRangeSLPM Or CalStdEU_SLPM > 1.05 * InstrFullScaleRangeSLPM Then
            Beep()
            MessageBox.Show("The Entered Value of Calibrator Standard reading is out of the range [80 to 105] %FS: [" & txtCalStandardReading.Text & "] " & vbCrLf & "Please correct settings and try again!")
        Else
            ' The span scales by instrument over standard. For example, 10 SLPM read, 9.5 SLPM
            ' standard and a held span of 30000 give 31579 counts after rounding.
            Dim NewFsCnt As Double = Math.Round((FlowEU_SLPM * Val(GasSpanHold)) / CalStdEU_SLPM)
            ' Only a result below 65000 is shown and written. Otherwise the spinner keeps its old
            ' value.
            If CDec(NewFsCnt) < 65000 Then
                NumericUpDown1.Value = CDec(NewFsCnt)
                SendComandToTxQueue("mw,59," & CStr(NumericUpDown1.Value))
            Else
                Beep()
                MessageBox.Show("New Gas Flow Span Value is out of the range [0-65000] counts: [" & CStr(CDec(NewFsCnt)) & "] " & vbCrLf & "Please correct settings and try again!")
            End If
        End If

    End Sub

    Private Sub txtCalStandardReading_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtCalStandardReading.KeyPress
        Dim KeyAsc As Integer = Asc(e.KeyChar)
        ' Allows digits, backspace (8) and the decimal point (46).
        If Not IsNumeric(Chr(KeyAsc)) And KeyAsc <> 8 And KeyAsc <> 46 Then
            KeyAsc = 0
        End If
        If KeyAsc = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim FsCnt As Double = Val(NumericUpDown1.Value)

        ' Save accepts 10000 to 65000 counts inclusive, a narrower range than manual entry allows.
        If FsCnt >= 10000 And FsCnt <= 65000 Then
            Timer1.Stop()
            Timer1.Enabled = False
            'make table of 10 spans to rewrite to EE
            Dim Div As Double = FsCnt / 10
            Dim intCnt As Integer = CInt(FsCnt)

            ' Each step drops by Div rounded with CInt. Thus 30005 gives a step of 3000, because
            ' banker's rounding takes 3000.5 down. Entry 10 would then be 5, which is why it is
            ' forced to 0 below.
            For i As Integer = 0 To 10
                GasTableCnt(i) = intCnt
                intCnt = intCnt - CInt(Div)

            Next
            GasTableCnt(10) = 0

            Dim flowVal As Double = 1
            ' Fractions run 1.0, 0.9 … 0 in invariant culture so the separator is always a period.
            ' Repeated subtraction of 0.1 drifts, so the last entry is set explicitly.
            For i As Integer = 0 To 10
                GasTablePfs(i) = flowVal.ToString("#0.0##", System.Globalization.CultureInfo.InvariantCulture)
                flowVal = flowVal - 0.1
            Next
            GasTablePfs(10) = "0.000"


            btnCancel.Enabled = False
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = 21
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1

            ' Mode 1 with index 59 and entry 0 starts the upload on the next tick. Cancel stays
            ' disabled until it finishes.
            intEE_Upload = 1
            Arr_Ind = 0
            EEMemInd = 59
            Timer1.Enabled = True

            Timer1.Start()
        Else
            MessageBox.Show("Gas Flow Span Value is out of the range [10000-65000] counts: [" & CStr(NumericUpDown1.Value) & "] " & vbCrLf & "Please correct settings and try again!")
        End If
    End Sub
End Class
