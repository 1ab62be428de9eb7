' Shows and edits the settings of totalizer 1 on the device selected by MainForm.CurDevInd, and
' talks to the device only by queuing text commands through ComPorts.SendComandToTxQueue. On load
' and on reset it queues four read commands and sets MainForm's progress bar to a range of 1 to 4.
' The execute button compares each field with the values cached in ComPorts.allGiDevices and
' queues a change command only for fields that differ. Key-press handlers limit what can be typed
' into the text boxes.
Imports System.Windows.Forms

Partial Public Class Total1Panel
    ''' <summary>
    ''' Holds the shared instance that GetInstance creates on its first call and returns on every
    ''' later call.
    ''' </summary>
    Public Shared panelInstance As Total1Panel
    ''' <summary>
    ''' Set to True only at the end of Load, after the read commands have been queued.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False
    ''' <summary>
    ''' Timer1_Tick clears this flag, and nothing in this class sets it to True.
    ''' </summary>
    Public RestoreCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Shadows Function GetInstance() As Total1Panel
        If panelInstance Is Nothing Then
            panelInstance = New Total1Panel
        End If
        Return panelInstance
    End Function

    Private Sub Total1Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Layout stays suspended while the controls are changed, then is resumed and repainted
        ' before any command is queued.
        Me.SuspendLayout()
        Me.GroupBox2.Text = "Totalizer#1"
        Me.ExececuteMethodButton.Visible = True
        Me.Timer1.Enabled = False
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

    Private Sub UpdateParameters()
        ' The range of 1 to 4 with a step of 1 matches the four commands queued below, and the bar
        ' starts at 1.
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 4
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        ComPorts.SendComandToTxQueue("u")
        ComPorts.SendComandToTxQueue("t,1,r")
        ComPorts.SendComandToTxQueue("t,1,s")
        ComPorts.SendComandToTxQueue("t,1,l")
    End Sub

    Private Sub txtAlarmHFL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmHFL.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Lets through digits, backspace (8) and period (46), and marks every other key as handled
        ' so it never reaches the box.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then KeyAscii = 0
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtAlarmLFL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmLFL.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then KeyAscii = 0
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim NewMode As String
        ' Both limits go out in one command. If the high limit fails CheckLimits, Exit Sub skips
        ' every other update below.
        If LimitsChanged() Then
            ' Formats the high limit with the invariant culture, so "5" becomes "5.0" and "7.25"
            ' stays "7.25". The low limit is sent exactly as typed.
            Dim HiLimit = Val(txtAlarmHFL.Text).ToString("#0.0#", System.Globalization.CultureInfo.InvariantCulture)
            Dim LoLimit = txtAlarmLFL.Text
            If CheckLimits(HiLimit) Then
                ComPorts.SendComandToTxQueue("t,1,c," & HiLimit & "," & LoLimit)
            Else
                Exit Sub
            End If
        End If

        If RadioButton1.Checked Then ' enabled
            NewMode = "E"
        Else
            NewMode = "D"
        End If
        ' The mode letter is sent only when it differs from the cached Total1Mode.
        If ComPorts.allGiDevices(MainForm.CurDevInd).Total1Mode <> NewMode Then
            ComPorts.SendComandToTxQueue("t,1," & NewMode)
        End If

        If (Val(txtPODelay.Text)) <> (Val(ComPorts.allGiDevices(MainForm.CurDevInd).Total1PODelay)) Then
            ' The range 0 to 3600 is inclusive. An out-of-range value only shows a message, and
            ' the remaining settings are still checked and sent.
            If (Val(txtPODelay.Text)) >= 0 And (Val(txtPODelay.Text)) <= 3600 Then
                ComPorts.SendComandToTxQueue("t,1,p," & txtPODelay.Text)
            Else
                MessageBox.Show("Totalizer Pover On Delay Value is out of range [0-3600]: " & txtPODelay.Text & vbCrLf & "Please correct settings and try again!")
            End If
        End If

        If Val(txtARDelay.Text) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).Total1ARDelay) Then
            If Val(txtARDelay.Text) >= 0 And Val(txtARDelay.Text) <= 3600 Then
                ComPorts.SendComandToTxQueue("t,1,i," & txtARDelay.Text)
            Else
                MessageBox.Show("Totalizer Auto Reset Delay Value is out of range [0-3600]: " & txtARDelay.Text & vbCrLf & "Please correct settings and try again!")
            End If
        End If

        ' The check box state is compared with the cached auto-reset flag and sent as "1" or "0".
        If (chbARMode.Checked) <> (ComPorts.allGiDevices(MainForm.CurDevInd).Total1AutoResetMode) Then
            If chbARMode.Checked Then
                NewMode = "1"
            Else
                NewMode = "0"
            End If
            ComPorts.SendComandToTxQueue("t,1,a," & NewMode)
        End If

    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        ' Resetting discards the edits by queuing the same read commands used on load.
        UpdateParameters()
    End Sub

    ''' <summary>
    ''' Returns True if either limit box differs from its cached device value.
    ''' </summary>
    Private Function LimitsChanged() As Boolean
        Dim retCode As Boolean = False
        Dim TempVal = Val(txtAlarmHFL.Text)
        If TempVal <> ComPorts.allGiDevices(MainForm.CurDevInd).StartTotal1atFlow Then
            retCode = True
        End If
        If Val(txtAlarmLFL.Text) <> ComPorts.allGiDevices(MainForm.CurDevInd).Total1VolLimit Then
            retCode = True
        End If
        Return retCode
    End Function

    Private Function CheckLimits(ByVal HiLimit As String) As Boolean
        Dim retCode As Boolean = True
        Dim tempVal = Val(HiLimit)
        ' Only the upper bound is checked: "100.5" is rejected and "100.0" passes.
        If tempVal > 100 Then
            MessageBox.Show("Totalizer Start @ Flow Value more than 100 %FS: " & HiLimit & vbCrLf & "Please correct settings and try again!")
            retCode = False
            Return retCode
        End If
        Return retCode
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Message As String
        Dim Title As String
        Dim Style As MessageBoxButtons
        Message = "Are you sure that you would like to Reset Totalizer?"
        Title = "Totalizer Reset Requst"
        Style = MessageBoxButtons.YesNo

        Dim Response As DialogResult ' Dialog box variable.
        Response = MessageBox.Show(Message, Title, Style)
        ' The reset command is queued only when the user answers Yes.
        If Response = DialogResult.Yes Then
            ComPorts.SendComandToTxQueue("t,1,z")
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopping the timer first makes each start produce one tick: it queues a single read and
        ' clears RestoreCompleted.
        Timer1.Stop()
        Timer1.Enabled = False
        ComPorts.SendComandToTxQueue("t,1,r")
        RestoreCompleted = False
    End Sub

    Private Sub txtPODelay_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPODelay.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Unlike the other boxes, this one does not accept a period, so only whole numbers can be
        ' typed.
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
