' Handles the menu actions that open the gas flow span, linearization table and gas mixture
' dialogs. It also holds a one-shot startup timer and a key filter for the txtVP box. Each menu
' handler first opens the serial port if it is closed and refreshes the settings and status
' display. It then queues device commands through ComPorts before showing an OK/Cancel box. On OK,
' the span and mixture handlers copy values from ComPorts.allGiDevices(CurDevInd) into the modal
' dialog before showing it.
Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Signature mirrors the AccessForm calls below: an action name, the text to add and a text
    ''' color.
    ''' </summary>
    Private Delegate Sub AccessFormMarshalDelegate(ByVal action As String, ByVal textToAdd As String, ByVal textColor As Color)

    ''' <summary>
    ''' Values follow the -1/0/1 sign convention of Date.Compare, so a comparison result converts to
    ''' this type directly.
    ''' </summary>
    Private Enum DateComparisonResult As Integer
        Earlier = -1
        Later = 1
        TheSame = 0
    End Enum

    Private Sub GasFlowSpanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GasFlowSpanToolStripMenuItem.Click

        Dim MyMessage As String = "WARNING: Proceeding with this may cause loosing of the Instrument original Gas Flow Calibration Parameters!" & Chr(13) & Chr(10) & "Do You Want to Calibrate Gas Flow Span Parameter?"
        Dim res As MsgBoxResult
        Dim Mybuttons As MsgBoxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2
        Dim Mytitle As String = "Click [OK] to Proceed, [Cancel] to Quit"

        ' The port is opened before any command is queued below; the same block starts the other
        ' two menu handlers.
        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        ' Clearing the held span here means a stale value from an earlier run can't pass the limit
        ' check below; the error text there ties this value to EE index 59, which "mr,59"
        ' requests.
        SetGasFlowSpan.GasSpanHold = ""
        SetGasFlowSpan.InstrFullScaleRangeSLPM = 0
        ComPorts.SendComandToTxQueue("mw,1000,1")
        ComPorts.SendComandToTxQueue("c,p")
        ComPorts.SendComandToTxQueue("di")
        ComPorts.SendComandToTxQueue("u")
        ComPorts.SendComandToTxQueue("mr,59")
        res = MsgBox(MyMessage, Mybuttons, Mytitle)

        If res = vbOK Then
            ' TimeSincePowerUp is in hours, so 0.5 is the 30-minute warm-up; a reading of 0.25
            ' aborts, and an empty string gives Val 0 and also aborts.
            If Val(ADCReferenceCal.TimeSincePowerUp) < 0.5 Then
                MessageBox.Show("Instrument is powered up only for " & ADCReferenceCal.TimeSincePowerUp & " hours!" & Chr(13) & Chr(10) & "Make sure instrument is powered up for at least 30 minutes! Span Calibration is Aborted. Click [OK] to continue.")
                Return
            End If

            ' Accepts 2500 to 65000 counts inclusive; if GasSpanHold is still empty, Val returns 0
            ' and the calibration stops here.
            If (Val(SetGasFlowSpan.GasSpanHold) < 2500) Or (Val(SetGasFlowSpan.GasSpanHold) > 65000) Then
                MessageBox.Show("Current Value of Gas Flow Span [" & SetGasFlowSpan.GasSpanHold & "] is outside of acceptable limits [2500 to 65000 counts]" & Chr(13) & Chr(10) & "Check Communication Settings and EE index 59! Span Calibration is Aborted. Click [OK] to continue.")
                Return
            End If

            ComPorts.SendComandToTxQueue("write,9,19870707")

            SetGasFlowSpan.txtCalStandardReading.Enabled = False
            SetGasFlowSpan.txtCalStandardReading.Text = ""
            SetGasFlowSpan.btnAutoAdjust.Enabled = False
            SetSpanActive = True

            SetGasFlowSpan.Text = "Gas Flow Span Calibration: Full Scale = " & ComPorts.allGiDevices(CurDevInd).CGT_FullScaleFlow & " sl/min"
            ' Full scale comes from the same device record as the title, e.g. a record value of
            ' "10" gives 10 sl/min in the title and 10 in InstrFullScaleRangeSLPM.
            SetGasFlowSpan.InstrFullScaleRangeSLPM = Val(ComPorts.allGiDevices(CurDevInd).CGT_FullScaleFlow)
            SetGasFlowSpan.NumericUpDown1.Value = Val(SetGasFlowSpan.GasSpanHold)
            SetGasFlowSpan.Timer1.Interval = 500

            SetGasFlowSpan.Timer1.Enabled = True
            SetGasFlowSpan.Timer1.Start()
            ' ShowDialog blocks here until the span dialog closes.
            SetGasFlowSpan.ShowDialog()

        End If
    End Sub

    ''' <summary>
    ''' Asks for confirmation before the linearization table calibration dialog opens; the dialog
    ''' reads the table itself when it loads.
    ''' </summary>
    Private Sub LinearizationTableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinearizationTableToolStripMenuItem.Click

        Dim MyMessage As String = "WARNING: Proceeding with this may cause loosing of the Instrument original Linearization Table!" & Chr(13) & Chr(10) & "Do You Want to Calibrate Gas Flow Linearization Table?"
        Dim res As MsgBoxResult
        Dim Mybuttons As MsgBoxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2
        Dim Mytitle As String = "Click [OK] to Proceed, [Cancel] to Quit"

        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        ComPorts.SendComandToTxQueue("mw,1000,1")
        ComPorts.SendComandToTxQueue("di")
        ComPorts.SendComandToTxQueue("u")
        res = MsgBox(MyMessage, Mybuttons, Mytitle)

        If res = vbOK Then
            ' The dialog reads flow in %F.S.; the units in effect now are restored when it closes.
            EU_Hold = ComPorts.allGiDevices(CurDevInd).VolFlowUnits
            LTCalibration.ShowDialog()
        End If
    End Sub

    Private Sub GasMixtureCreatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GasMixtureCreatorToolStripMenuItem.Click

        If UserPort1.PortOpen = False Then
            UserPort1.PortOpen = UserPort1.OpenComPort()
            UserPort1.ReadyToTransmit = True
            AccessForm("DisplayCurrentSettings", "", Color.Black)
            AccessForm("DisplayStatus", "", Color.Black)
        End If

        Dim MyMessage As String = "WARNING: Proceeding with this may change existing Gas Mixture composition!" & Chr(13) & Chr(10) & "Do You Want to Create New or Edit existing Gas Mixture?"
        Dim res As MsgBoxResult
        Dim Mybuttons As MsgBoxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2
        Dim Mytitle As String = "Click [OK] to Proceed, [Cancel] to Quit"

        ' "mr,129" is queued with the other requests before the confirmation box; the count used
        ' below is read from NumUserDefMixtures in the device record.
        ComPorts.SendComandToTxQueue("mw,1000,1")
        ComPorts.SendComandToTxQueue("cm")
        ComPorts.SendComandToTxQueue("mr,129")
        res = MsgBox(MyMessage, Mybuttons, Mytitle)

        If res = vbOK Then
            ' Clearing the selection and disabling the edit controls makes the editor open with no
            ' mixture chosen, whatever was selected the last time it was shown.
            GasMixer.ListBox1.SelectedIndex = -1
            GasMixer.ListBox1.SelectedItem = Nothing
            GasMixer.GroupBox2.Enabled = False
            GasMixer.btnEditMix.Enabled = False
            GasMixer.btnDeleteMix.Enabled = False
            GasMixer.btnCancelEdit.Visible = False
            ' The meter's mixture count, read above, is how many names the editor requests.
            GasMixer.NumberOfMixtures = CInt(ComPorts.allGiDevices(CurDevInd).NumUserDefMixtures)
            GasMixer.TotalNumberOfMixtures = GasMixer.NumberOfMixtures
            GasMixer.ShowDialog()
        End If

    End Sub

    ''' <summary>
    ''' Shows the status box once, then stops the timer so the tick does not repeat.
    ''' </summary>
    Private Sub FormLoadTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FormLoadTimer.Tick

        StatusGroupBox.Visible = True
        FormLoadTimer.Stop()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    End Sub

    ''' <summary>
    ''' Lets digits, Backspace (8) and '.' (46) through and swallows every other key except Enter,
    ''' which sends the typed value.
    ''' </summary>
    Private Sub txtVP_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVP.KeyPress

        Dim KeyCode As Integer = Asc(e.KeyChar)
        Dim txt As String
        Dim txtval As Double

        If Not (IsNumeric(Chr(KeyCode))) And KeyCode <> 8 And KeyCode <> 46 Then

            ' On Enter the text is parsed with Val, which stops at the first character it can't
            ' read, e.g. "42.5" becomes 42.5 and is sent as "vp,42.5".
            If KeyCode = 13 Then

                txtval = Val(txtVP.Text)

                ' Values outside 0 to 100 are dropped without any message.
                If (txtval >= 0 And txtval <= 100) Then
                    ' Invariant culture keeps the decimal separator a period whatever the PC's
                    ' regional settings.
                    txt = txtval.ToString(System.Globalization.CultureInfo.InvariantCulture)
                    ComPorts.SendComandToTxQueue("vp," & txt)
                Else
                End If

            Else
                KeyCode = 0
            End If
        End If

        ' Keys marked 0 above are discarded here by setting Handled; Enter keeps its code and so
        ' is not suppressed.
        If KeyCode = 0 Then
            e.Handled = True
        End If

    End Sub
End Class
