Partial Public Class Total2Panel
    ''' <summary>
    ''' Shared by all callers; once GetInstance has stored a panel here, no second panel is made.
    ''' </summary>
    Public Shared panelInstance As Total2Panel
    ''' <summary>
    ''' Becomes True only after the first reads are queued at the end of Total2Panel_Load.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False
    ' Set by the "t,2,b" (restore) reply; nothing else reads it.
    Public RestoreCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' One shared panel is created on first use and returned on every later call.
    ''' </summary>
    Public Shared Function GetInstance() As Total2Panel
        If panelInstance Is Nothing Then
            panelInstance = New Total2Panel
        End If
        Return panelInstance
    End Function

    Private Sub Total2Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "Totalizer #2"
        Me.ExececuteMethodButton.Visible = True
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()
        SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()
        Me.MethodNameLabel.Text = ""
        Me.MethodNameLabel.Visible = False
    End Sub

    ''' <summary>
    ''' "u" goes first because the unit labels filled by the "t,2,s" reply use MassFlowUnits.
    ''' </summary>
    Private Sub UpdateParameters()
        ' The range of 1 to 4 gives one step for each of the four commands queued below.
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 4
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        ComPorts.SendComandToTxQueue("u")
        ComPorts.SendComandToTxQueue("t,2,r")
        ComPorts.SendComandToTxQueue("t,2,s")
        ComPorts.SendComandToTxQueue("t,2,l")
    End Sub

    Private Sub txtAlarmHFL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmHFL.KeyPress
        ' Digits, backspace (8) and '.' (46) pass; '-' is refused, so no negative value can be
        ' typed.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then KeyAscii = 0
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the start flow box, so the volume limit may hold a decimal point.
    ''' </summary>
    Private Sub txtAlarmLFL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmLFL.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then KeyAscii = 0
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Sends only the settings that differ from the cached totalizer #2 values. A start flow over
    ''' 100 %FS aborts the whole click; an out-of-range delay only skips that delay.
    ''' </summary>
    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim NewMode As String
        ' Both limits travel in one "t,2,c" command, so both are sent when either one differs from
        ' its cached value.
        If LimitsChanged() Then
            ' "#0.0#" keeps at least one and at most two decimals with a '.' mark: "7" becomes
            ' "7.0", ".25" becomes "0.25" and "12.5" stays "12.5".
            Dim HiLimit = Val(txtAlarmHFL.Text).ToString("#0.0#", System.Globalization.CultureInfo.InvariantCulture)
            ' The volume limit is sent exactly as typed, without the formatting applied to the
            ' start flow.
            Dim LoLimit = txtAlarmLFL.Text
            If CheckLimits(HiLimit) Then
                ComPorts.SendComandToTxQueue("t,2,c," & HiLimit & "," & LoLimit)
            Else
                ' The limit check runs before anything is queued, so leaving here means this click
                ' sends nothing at all.
                Exit Sub
            End If
        End If

        If RadioButton1.Checked Then ' enabled
            NewMode = "E"
        Else
            NewMode = "D"
        End If
        If ComPorts.allGiDevices(MainForm.CurDevInd).Total2Mode <> NewMode Then
            ComPorts.SendComandToTxQueue("t,2," & NewMode)
        End If

        ' Val compares the numbers, but the delay is sent as the typed text. Its key filter
        ' refuses '.', so only whole seconds can be typed.
        If (Val(txtPODelay.Text)) <> (Val(ComPorts.allGiDevices(MainForm.CurDevInd).Total2PODelay)) Then
            If (Val(txtPODelay.Text)) >= 0 And (Val(txtPODelay.Text)) <= 3600 Then
                ComPorts.SendComandToTxQueue("t,2,p," & txtPODelay.Text)
            Else
                MessageBox.Show("Totalizer Power On Delay Value is out of range [0-3600]: " & txtPODelay.Text & vbCrLf & "Please correct settings and try again!")
            End If
        End If

        ' This box accepts '.', so for example "2.5" passes the inclusive 0 to 3600 range and is
        ' sent as "t,2,i,2.5".
        If Val(txtARDelay.Text) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).Total2ARDelay) Then
            If Val(txtARDelay.Text) >= 0 And Val(txtARDelay.Text) <= 3600 Then
                ComPorts.SendComandToTxQueue("t,2,i," & txtARDelay.Text)
            Else
                MessageBox.Show("Totalizer Auto Reset Delay Value is out of range [0-3600]: " & txtARDelay.Text & vbCrLf & "Please correct settings and try again!")
            End If
        End If

        ' The check box is compared with the cached auto reset mode as a Boolean. NewMode is
        ' reused here to carry "1" or "0" on the wire.
        If (chbARMode.Checked) <> (ComPorts.allGiDevices(MainForm.CurDevInd).Total2AutoResetMode) Then
            If chbARMode.Checked Then
                NewMode = "1"
            Else
                NewMode = "0"
            End If
            ComPorts.SendComandToTxQueue("t,2,a," & NewMode)
        End If

    End Sub

    ''' <summary>
    ''' Queues the same four reads as the load does.
    ''' </summary>
    Private Sub ResetValuesButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    ''' <summary>
    ''' Both comparisons always run; a difference in either box alone is enough to return True.
    ''' </summary>
    Private Function LimitsChanged() As Boolean
        Dim retCode As Boolean = False
        If Val(txtAlarmHFL.Text) <> ComPorts.allGiDevices(MainForm.CurDevInd).StartTotal2atFlow Then
            retCode = True
        End If
        If Val(txtAlarmLFL.Text) <> ComPorts.allGiDevices(MainForm.CurDevInd).Total2VolLimit Then
            retCode = True
        End If
        Return retCode
    End Function

    Private Function CheckLimits(ByVal HiLimit As String) As Boolean
        ' Only the upper bound is checked: "100.0" passes and "100.01" is refused.
        If Val(HiLimit) > 100 Then
            MessageBox.Show("Totalizer Start @ Flow Value more than 100 %FS: " & HiLimit & vbCrLf & "Please correct settings and try again!")
            Return False
        End If
        Return True
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Response As DialogResult
        ' The reset command is queued only on Yes; No leaves the totalizer untouched.
        Response = MessageBox.Show("Are you sure that you would like to Reset Totalizer?", "Totalizer Reset Requst", MessageBoxButtons.YesNo)
        If Response = DialogResult.Yes Then
            ComPorts.SendComandToTxQueue("t,2,z")
        End If
    End Sub

    Private Sub txtPODelay_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODelay.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Whole seconds only: '.' is refused here.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 Then KeyAscii = 0
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtARDelay_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtARDelay.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then KeyAscii = 0
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
