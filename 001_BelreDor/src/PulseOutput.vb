Partial Public Class PulseOutput
    ''' <summary>
    ''' Shared by all callers; once GetInstance has stored a panel here, no second panel is made, so
    ''' every caller reads and fills the same controls.
    ''' </summary>
    Public Shared panelInstance As PulseOutput
    ''' <summary>
    ''' Becomes True only at the end of PulseOutput_Load, after the first read requests are queued;
    ''' it stays False until the form has loaded once.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' One shared panel is created on first use and returned on every later call.
    ''' </summary>
    Public Shared Function GetInstance() As PulseOutput
        If panelInstance Is Nothing Then
            panelInstance = New PulseOutput
        End If
        Return panelInstance
    End Function

    Private Sub PulseOutput_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Layout is held while the caption and button change, then resumed, and Update repaints
        ' the panel before the device reads are queued.
        Me.SuspendLayout()
        Me.GroupBox2.Text = "Pulse Output"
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
    ''' "u" goes first because the unit label filled by the "p,s" reply uses MassFlowUnits.
    ''' </summary>
    Private Sub UpdateParameters()
        ' The range of 1 to 3 gives one step for each of the three commands queued below.
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 3
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        ComPorts.SendComandToTxQueue("u")
        ComPorts.SendComandToTxQueue("p,s")
        ComPorts.SendComandToTxQueue("p,q")
    End Sub

    ''' <summary>
    ''' The "p,s" reply only clears RadioButton1 for a disabled output, so the partner is checked
    ''' here to keep one of the two selected.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged
        If Not RadioButton1.Checked Then RadioButton2.Checked = True
    End Sub

    Private Sub txtStartFlow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStartFlow.KeyPress, txtAlarmHFL.KeyPress, txtAlarmLFL.KeyPress
        ' IsNumeric on the single character accepts only the ten digits. Unlike the NG_Panel
        ' filter, '-' is refused, so a negative value cannot be typed here.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Only digits, backspace (8) and '.' (46) get through.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then KeyAscii = 0
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Sends only the settings that differ from the cached pulse output values. An out-of-range
    ''' value shows a message and is not sent; the other settings still go out.
    ''' </summary>
    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        ' Counts the commands queued in this click; the count becomes the progress bar maximum at
        ' the end.
        Dim CountCharToSend As Integer = 0
        Dim NewMode As String

        ' When RadioButton1 is clear, RadioButton1_CheckedChanged has already checked
        ' RadioButton2, so "D" matches the shown choice.
        If RadioButton1.Checked Then ' enabled
            NewMode = "E"
        Else
            NewMode = "D"
        End If
        ' Plain string compare with the cached mode: a cached "E" with RadioButton1 checked queues
        ' nothing.
        If ComPorts.allGiDevices(MainForm.CurDevInd).POMode <> NewMode Then
            ComPorts.SendComandToTxQueue("p," & NewMode)
            CountCharToSend += 1
        End If

        ' Val compares numbers, not text: "12.5" against a cached "12.50" counts as equal and
        ' nothing is sent. Empty text gives 0.
        If Val(txtStartFlow.Text) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).POStartFlow) Then
            ' Both ends are inclusive, so 0 and 100 pass. 100.5 shows the message, and the later
            ' settings are still checked.
            If Val(txtStartFlow.Text) >= 0 And Val(txtStartFlow.Text) <= 100 Then
                ' The invariant culture keeps '.' as the decimal mark whatever the Windows locale
                ' is. Typed "50." becomes Val 50 and goes out as "p,f,50".
                ComPorts.SendComandToTxQueue("p,f," & Val(txtStartFlow.Text).ToString(System.Globalization.CultureInfo.InvariantCulture))
                CountCharToSend += 1
            Else
                MessageBox.Show("Pulse Output Start @ Flow Value is out of range [0-100 %FS]: " & txtStartFlow.Text & vbCrLf & "Please correct settings and try again!")
            End If
        End If

        If Val(txtAlarmHFL.Text) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).POUnitPerPulse) Then
            ' Must be strictly above 0, so "0" or an empty box (Val 0) only shows the message.
            If Val(txtAlarmHFL.Text) > 0 Then
                ComPorts.SendComandToTxQueue("p,u," & Val(txtAlarmHFL.Text).ToString(System.Globalization.CultureInfo.InvariantCulture))
                CountCharToSend += 1
            Else
                MessageBox.Show("Pulse Output Unit per Pulse Value must be more than 0: " & txtAlarmHFL.Text & vbCrLf & "Please correct settings and try again!")
            End If
        End If

        If Val(txtAlarmLFL.Text) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).POActiveTime) Then
            ' Inclusive range of 1 to 10000 ms: "0.5" is rejected and "10000" is sent.
            If Val(txtAlarmLFL.Text) >= 1 And Val(txtAlarmLFL.Text) <= 10000 Then
                ComPorts.SendComandToTxQueue("p,t," & Val(txtAlarmLFL.Text).ToString(System.Globalization.CultureInfo.InvariantCulture))
                CountCharToSend += 1
            Else
                MessageBox.Show("Pulse Output Active Time Value is out of range [1-10000 mSec]: " & txtAlarmLFL.Text & vbCrLf & "Please correct settings and try again!")
            End If
        End If

        ' Unlike NG_Panel, no read-back timer starts here. The bar is set only when something was
        ' queued; two changed settings give a range of 1 to 2.
        If (CountCharToSend > 0) Then
            MainForm.ProgressBar1.Visible = True
            MainForm.ProgressBar1.Minimum = 1
            MainForm.ProgressBar1.Maximum = CountCharToSend
            MainForm.ProgressBar1.Value = 1
            MainForm.ProgressBar1.Step = 1
        End If
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        ' Queues the same three reads as the load does.
        UpdateParameters()
    End Sub

End Class
