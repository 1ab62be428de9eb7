''' <summary>
''' Lets the user set the span of a user gas table from a sensor reading, then writes the resulting
''' table to device memory one command per timer tick. Timer1 drives a small state machine held in
''' intEE_Upload: state 0 polls with a read command, state 1 writes eleven counts and state 2 writes
''' eleven fractions, after which the form closes itself. btnSave_Click fills both arrays and starts
''' state 1. Cancel and closing the form stop the timer and clear MainForm.USetSpanActive. During
''' the upload, Save, Cancel and the control box are disabled.
''' </summary>
Public Class USetSpan
    Private FirstReadingDone As Boolean = False
    Friend ValveModeHold As String
    ''' <summary>
    ''' Memory address for the next write: counts go to odd addresses 333 down to 313, fractions to
    ''' even addresses 334 down to 314.
    ''' </summary>
    Private EEMemInd As Integer = 333
    Private Arr_Ind As Integer = 0
    Friend GasTableCnt(11) As Integer
    Friend GasTablePfs(11) As String
    Private intEE_Upload As Integer = 0
    Private EE_Upload_InProcess As Boolean = False

    Private Sub USetSpan_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Timer1.Stop()
        Timer1.Enabled = False
        MainForm.USetSpanActive = False
    End Sub

    Private Sub USetSpan_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Set Span for User Gas Table #" & Format(CInt(Val(allGiDevices(MainForm.CurDevInd).UserGasTableNumber)), "##") & "   " & allGiDevices(MainForm.CurDevInd).FlowingFluid
        btnCancel.Enabled = True
        ProgressBar1.Visible = False
        btnSave.Enabled = True
        Me.ControlBox = True
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Each path restarts the timer itself, so only one command is queued per tick; the first
        ' tick also sets the interval to 500 ms.
        Timer1.Stop()

        If FirstReadingDone = False Then
            Me.Text = "Set Span for User Gas Table #" & Format(CInt(Val(allGiDevices(MainForm.CurDevInd).GasTableNumber)) + 1, "##") & _
            " " & allGiDevices(MainForm.CurDevInd).FlowingFluid
            Timer1.Interval = 500
            FirstReadingDone = True
        End If

        If intEE_Upload = 0 Then
            SendComandToTxQueue("read,7")
            Timer1.Start()
        ElseIf intEE_Upload = 1 Then
            SendComandToTxQueue("mw," & EEMemInd.ToString & "," & GasTableCnt(Arr_Ind))
            ProgressBar1.PerformStep()
            EEMemInd = EEMemInd - 2
            Arr_Ind = Arr_Ind + 1
            ' After the write at 313 the address is 311, so all eleven counts have been sent;
            ' fractions then start at 334 with the index reset.
            If EEMemInd < 313 Then
                intEE_Upload = 2
                Arr_Ind = 0
                EEMemInd = 334
            End If
            Timer1.Start()
        Else
            SendComandToTxQueue("mw," & EEMemInd.ToString & "," & GasTablePfs(Arr_Ind))
            ProgressBar1.PerformStep()
            EEMemInd = EEMemInd - 2
            Arr_Ind = Arr_Ind + 1
            ' Stops after the eleventh fraction is written at 314, then closes the form.
            If EEMemInd < 314 Then
                btnCancel.Enabled = True
                btnSave.Enabled = True
                Me.ControlBox = True
                EE_Upload_InProcess = False
                Timer1.Enabled = False
                ProgressBar1.Visible = False
                intEE_Upload = 0
                MainForm.USetSpanActive = False
                Me.Close()
            Else
                Timer1.Start()
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Timer1.Stop()
        Timer1.Enabled = False
        MainForm.USetSpanActive = False
        Me.Close()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim d1, d2, d3 As Double
        Dim i1, i2 As Integer

        d1 = Val(lblSensReading.Text)
        If d1 >= 30000 And d1 <= 60000 Then 'If Sensor Reading Value is in the right Range
            Timer1.Stop()
            Timer1.Enabled = False

            ' Counts fall linearly from the reading to zero in ten equal steps, e.g. a reading of
            ' 40000 gives 40000, 36000, ... 4000, 0.
            d2 = d1 / 10
            i1 = CInt(d1)
            For i2 = 0 To 10
                GasTableCnt(i2) = i1
                i1 = i1 - CInt(d2)
            Next
            ' Rounding the step can overshoot: 35555 gives a step of 3556, leaving -5 at index 10,
            ' so the last entry is pinned to zero.
            GasTableCnt(10) = 0

            d3 = 1.0
            For i2 = 0 To 10
                ' The fractions run 1.0, 0.9, ... 0.1, matching the counts index for index.
                GasTablePfs(i2) = Format(d3, "#0.0##")
                d3 = d3 - 0.1
            Next
            ' Repeatedly subtracting 0.1 is not exact in floating point, so the last fraction is
            ' set explicitly.
            GasTablePfs(10) = "0.000"

            EE_Upload_InProcess = True
            Me.ControlBox = False
            btnCancel.Enabled = False 'Disable Cancel Button

            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 1
            ' The 22 writes, each one step, take the bar from 1 to 23.
            ProgressBar1.Maximum = 23
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1
            intEE_Upload = 1
            Arr_Ind = 0
            EEMemInd = 333
            Timer1.Enabled = True
            Timer1.Start()
            btnSave.Enabled = False 'Disable Save Button
        Else
            MessageBox.Show("Sensor Reading Value is out of the range [30000-60000] counts: [" & lblSensReading.Text & "] " & _
                             Chr(13) & Chr(10) & "Please correct settings and try again!")
        End If
    End Sub

End Class
