''' <summary>
''' Calibrates the 11-point linearization table: row k holds the sensor counts at address 59 - 2k
''' (txtFreqVal) and the flow in %F.S. at address 60 - 2k (txtPFS, stored as a fraction). Load
''' reads the table ("mr", routed here by Process_MR_Message while EELoadActive is set, 39 last),
''' then polls "f" and "read,12" while EELoaded is set. Accept Data puts the live sensor counts
''' into the selected row; Save writes the table back with one "mw" per Timer1 tick.
''' </summary>
Public Class LTCalibration
    Friend EELoaded As Boolean = False
    Friend EELoadActive As Boolean = False
    Friend txtFreqVal(10) As TextBox
    Friend txtPFS(10) As TextBox
    Friend FValue(10) As String
    Friend PFS(10) As String
    Private rdButton(10) As RadioButton
    Private ActiveRow As Integer
    Private Cmds As New List(Of String)
    Private CmdInd As Integer
    ''' <summary>
    ''' 0 = table reads, 1 = polling, 2 = table writes.
    ''' </summary>
    Private Stage As Integer
    Private PollRead As Boolean

    Private Sub LTCalibration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The rows are built only on the first load; they must exist before the replies arrive.
        If txtPFS(0) Is Nothing Then
            TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single
            For k As Integer = 0 To 10
                rdButton(k) = New RadioButton() : rdButton(k).Size = New Size(50, 20) : rdButton(k).Text = CStr(k + 1)
                AddHandler rdButton(k).CheckedChanged, AddressOf RadioButton_CheckedChanged
                TableLayoutPanel1.Controls.Add(rdButton(k), 0, k)
                txtPFS(k) = New TextBox() : txtPFS(k).Size = New Size(90, 20) : TableLayoutPanel1.Controls.Add(txtPFS(k), 1, k)
                txtFreqVal(k) = New TextBox() : txtFreqVal(k).Size = New Size(110, 20) : TableLayoutPanel1.Controls.Add(txtFreqVal(k), 2, k)
            Next
        End If
        For k As Integer = 0 To 10
            txtPFS(k).Text = "" : txtFreqVal(k).Text = ""
            PFS(k) = "" : FValue(k) = ""
        Next
        rdButton(0).Checked = True
        ActiveRow = 0
        If cmbVolUnits.SelectedIndex < 0 Then cmbVolUnits.SelectedIndex = 0
        TextBox1.Text = "" : lblFlowEU.Text = "" : lblSensorCounts.Text = ""
        btnAccept.Enabled = False
        btnSave.Enabled = False
        ' Each "mr,32" reply appends the linearizer mode to the caption.
        Me.Text = "Linearization Table Calibration"

        ' Odd addresses step the bar twice and even ones once: 11 * 2 + 11 = 33 steps.
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = 33
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
        EELoaded = False
        EELoadActive = True
        Cmds.Clear()
        ' Flow is read in %F.S. while calibrating; FormClosing restores MainForm.EU_Hold.
        Cmds.Add("u,%FS")
        For a As Integer = 60 To 40 Step -2
            Cmds.Add("mr," & CStr(a))
        Next
        ' The reply to "mr,39" ends the load, so 39 is read last.
        For a As Integer = 59 To 39 Step -2
            Cmds.Add("mr," & CStr(a))
        Next
        RunCommands(0, 200)
    End Sub

    Private Sub RunCommands(ByVal NewStage As Integer, ByVal Interval As Integer)
        Stage = NewStage
        CmdInd = 0
        Timer1.Interval = Interval
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        If Stage <> 1 And CmdInd < Cmds.Count Then
            ' A full transmit queue refuses the command; it is tried again on the next tick.
            If ComPorts.SendComandToTxQueue(Cmds(CmdInd)) Then
                CmdInd += 1
                ' During the load the read replies step the bar (Process_MR_Message).
                If Stage = 2 Then ProgressBar1.PerformStep()
            End If
        ElseIf Stage = 0 Then
            ' All reads are queued; polling starts once the reply to "mr,39" cleared EELoadActive.
            If EELoadActive = False Then
                ComPorts.SendComandToTxQueue("mr,32")
                EELoaded = True
                btnAccept.Enabled = True
                btnSave.Enabled = True
                RunCommands(1, 500)
                Exit Sub
            End If
        ElseIf Stage = 1 Then
            PollRead = Not PollRead
            ComPorts.SendComandToTxQueue(If(PollRead, "f", "read,12"))
        Else
            ComPorts.SendComandToTxQueue("mr,20")
            ProgressBar1.Visible = False
            MessageBox.Show("Linearization Table has been Up Loaded to the EEPROM." & vbCrLf & "Click [OK] to continue.", "System Monitor")
            Me.Close()
            Exit Sub
        End If
        Timer1.Start()
    End Sub

    Private Sub RadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        For k As Integer = 0 To 10
            If rdButton(k).Checked Then ActiveRow = k
            txtPFS(k).BackColor = If(rdButton(k).Checked, Color.Yellow, Color.White)
            txtFreqVal(k).BackColor = txtPFS(k).BackColor
        Next
    End Sub

    ''' <summary>
    ''' Takes the live sensor counts for the selected point; its %F.S. is the reference flow the
    ''' user set and entered.
    ''' </summary>
    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        If Len(lblSensorCounts.Text) > 0 Then txtFreqVal(ActiveRow).Text = CStr(CInt(Val(lblSensorCounts.Text)))
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        For k As Integer = 0 To 10
            If Not IsNumeric(txtPFS(k).Text) OrElse Val(txtPFS(k).Text) < 0 OrElse Val(txtPFS(k).Text) > 100 Then
                MessageBox.Show("Point " & (k + 1) & ": %F.S. value is out of the range [0-100.0]: [" & txtPFS(k).Text & "]" & vbCrLf & "Please correct settings and try again!")
                Exit Sub
            End If
            If Not IsNumeric(txtFreqVal(k).Text) OrElse Val(txtFreqVal(k).Text) < 0 OrElse Val(txtFreqVal(k).Text) > 65000 Then
                MessageBox.Show("Point " & (k + 1) & ": Sensor Counts value is out of the range [0-65000]: [" & txtFreqVal(k).Text & "]" & vbCrLf & "Please correct settings and try again!")
                Exit Sub
            End If
        Next
        If MsgBox("WARNING: Proceeding with this will overwrite the device Linearization Table!" & vbCrLf & "Do You Want Save the Linearization Table?", _
                  MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2, "Click [OK] to Proceed, [Cancel] to Quit") <> MsgBoxResult.Ok Then Exit Sub
        EELoaded = False
        btnAccept.Enabled = False
        btnSave.Enabled = False
        Cmds.Clear()
        Cmds.Add("write,9,19870707")
        ' Counts to 59, 57 ... 39, then the fractions to 60, 58 ... 40, as SetGasFlowSpan writes them.
        For k As Integer = 0 To 10
            FValue(k) = CStr(CInt(Val(txtFreqVal(k).Text)))
            Cmds.Add("mw," & CStr(59 - 2 * k) & "," & FValue(k))
        Next
        For k As Integer = 0 To 10
            PFS(k) = (Val(txtPFS(k).Text) / 100).ToString("#0.0####", System.Globalization.CultureInfo.InvariantCulture)
            Cmds.Add("mw," & CStr(60 - 2 * k) & "," & PFS(k))
        Next
        Cmds.Add("write,9,0")
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = Cmds.Count
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
        RunCommands(2, 200)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub LTCalibration_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim TmpStr As String
        Timer1.Stop()
        ' A save stopped part way leaves the EEPROM open; close it again.
        If Stage = 2 And CmdInd < Cmds.Count Then ComPorts.SendComandToTxQueue("write,9,0")
        EELoaded = False
        EELoadActive = False
        ProgressBar1.Visible = False
        If Len(MainForm.EU_Hold) > 0 AndAlso MainForm.EU_Hold <> allGiDevices(MainForm.CurDevInd).VolFlowUnits Then
            TmpStr = Replace(MainForm.EU_Hold, " ", "")
            ComPorts.SendComandToTxQueue("u," & TmpStr)
        End If
    End Sub
End Class
