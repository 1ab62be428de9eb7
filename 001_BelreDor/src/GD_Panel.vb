''' <summary>
''' Pressure alarm settings panel for the current device, shared through one lazily created
''' instance. Loading the panel or pressing reset sets up a three-step progress bar on MainForm and
''' queues the "pa,s" and "pa,r" requests. The execute button compares each control with the values
''' cached in ComPorts.allGiDevices at MainForm.CurDevInd and queues a command only for a setting
''' that differs. Limits are checked first, and a failed check stops every other setting from being
''' sent. Key handlers keep the limit boxes to numeric input.
''' </summary>
Public Class GD_Panel
    Inherits TaskPanelBase

    ''' <summary>
    ''' Stays False until the Load handler has reset the controls and queued the parameter requests.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    Public Shared panelInstance As GD_Panel

    ''' <summary>
    ''' Creates the panel on the first call and returns that same object afterwards; New is public,
    ''' so other instances can still exist.
    ''' </summary>
    Public Shared Function GetInstance() As GD_Panel
        If panelInstance Is Nothing Then
            panelInstance = New GD_Panel()
        End If
        Return panelInstance
    End Function

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Layout is suspended while the controls are reset, and SetUpCompleted is set only after the
    ''' parameter requests are queued.
    ''' </summary>
    Private Sub GD_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "Pressure Alarm"

        InitializeUserControls()

        Me.ResumeLayout()
        Me.Update()

        'Populate parameters
        UpdateParameters()

        SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()
        Me.MethodNameLabel.Text = ""
        Me.MethodNameLabel.Visible = False

        Me.CheckBox3.Checked = False

    End Sub

    Private Sub ExececuteMethodButton_Click(sender As Object, e As EventArgs) Handles ExececuteMethodButton.Click
        Dim strMode As String, HiLimit As String, LowLimit As String

        'Check if Pressure alarm limits changed
        If LimitsChanged() Then
            'Check Limits values
            HiLimit = Val(txtAlarmHPL.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            LowLimit = Val(txtAlarmLPL.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            If CheckLimits(HiLimit, LowLimit) = True Then
                'Send Limits values 
                ComPorts.SendComandToTxQueue("pa,c," & HiLimit & "," & LowLimit)
            Else
                ' Returning here also drops any mode, delay or latch change.
                Return
            End If
        End If

        'Set Mode
        If Me.RadioButton1.Checked Then
            strMode = "E"
        Else
            strMode = "D"
        End If
        ' The mode is compared as the string "E" or "D" against the cached device mode.
        If (ComPorts.allGiDevices(MainForm.CurDevInd).PresAlarmMode <> strMode) Then
            ComPorts.SendComandToTxQueue("pa," & strMode)
        End If

        'Set Action Delay
        If (NumericUpDown1.Value <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).PresAlarmDelay)) Then
            ComPorts.SendComandToTxQueue("pa,a," & Me.NumericUpDown1.Value)
        End If

        'Set Power Up Delay
        If (NumericUpDown2.Value <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).PresAlarmPowerUpDelay)) Then
            ComPorts.SendComandToTxQueue("pa,p," & Me.NumericUpDown2.Value)
        End If

        'Set Pressure Alarm Latch
        If (Me.CheckBox3.Checked <> ComPorts.allGiDevices(MainForm.CurDevInd).PresAlarmLatch) Then
            If Me.CheckBox3.Checked Then
                strMode = "1"
            Else
                strMode = "0"
            End If
            ComPorts.SendComandToTxQueue("pa,l," & strMode)
        End If

    End Sub

    ''' <summary>
    ''' A high limit of 50 with a low of 10 passes. 50 with 50 fails the third check. 100 with 100
    ''' fails the first check because the low limit exceeds 99.99. Accepted ranges are high 0.1 to
    ''' 100 and low 0 to 99.99, and the low limit must be strictly below the high one.
    ''' </summary>
    Private Function CheckLimits(ByVal HiLimit As String, ByVal LowLimit As String) As Boolean

        Dim AlarmHiLimit As Double, AlarmlowLimit As Double
        Dim Flag As Boolean = True
        AlarmHiLimit = Val(HiLimit)
        AlarmlowLimit = Val(LowLimit)

        'Checking value  limits
        If (AlarmHiLimit > 100.0) Or (AlarmlowLimit > 99.99) Then
            MessageBox.Show("Pressure Alarm Limits Values more than 100.00 PSIA: " & HiLimit & "   " & LowLimit & vbCrLf & _
                            "Please correct settings and try again!")
            Flag = False
            Return Flag
        ElseIf (AlarmHiLimit < 0.1) Or (AlarmlowLimit < 0.0) Then
            MessageBox.Show("Pressure Alarm Limits Values less than 0.1 PSIA: " & HiLimit & "   " & LowLimit & vbCrLf & _
                            "Please correct settings and try again!")
            Flag = False
            Return Flag
        ElseIf (AlarmlowLimit >= AlarmHiLimit) Then
            MessageBox.Show("Value of the High Alarm Limit has to be more than Values of the Low Alarm Limit: " & HiLimit & "   " & LowLimit & vbCrLf & _
                            "Please correct settings and try again!")
            Flag = False
            Return Flag
        End If

        Return Flag

    End Function

    ''' <summary>
    ''' Returns True if either box differs numerically from its cached limit, so "10.0" against "10"
    ''' counts as unchanged.
    ''' </summary>
    Private Function LimitsChanged() As Boolean
        Dim Flag As Boolean = False
        Dim AlarmHiLimit As Double, AlarmlowLimit As Double

        AlarmHiLimit = Val(Me.txtAlarmHPL.Text)
        AlarmlowLimit = Val(Me.txtAlarmLPL.Text)

        If (AlarmHiLimit <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).HighPresAlarmLimit)) Then
            Flag = True
        End If
        If (AlarmlowLimit <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).LowPresAlarmLimit)) Then
            Flag = True
        End If
        Return Flag

    End Function

    Private Sub ResetValuesButton_Click(sender As Object, e As EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    'Populate parameters
    Private Sub UpdateParameters()
        ' The bar runs from 1 to 3 in steps of 1 and starts at 1.
        With MainForm.ProgressBar1
            .Visible = True
            .Minimum = 1
            .Maximum = 3
            .Value = 1
            .Step = 1
        End With
        ' The two requests are queued in this order, after the progress bar is ready.
        ComPorts.SendComandToTxQueue("pa,s")
        ComPorts.SendComandToTxQueue("pa,r")
    End Sub

    ''' <summary>
    ''' All arguments are ignored, and the result is always False.
    ''' </summary>
    Private Function GD_Values_Changed(ByVal MolWeight As Double, ByVal CtitT As Double, ByVal CtitP As Double, ByVal CtitZ As Double) As Boolean
        Dim flag As Boolean = False

        Return flag

    End Function

    ''' <summary>
    ''' Allows digits, backspace (8) and '.' (46); any other key is marked handled and is not
    ''' inserted. A second '.' still gets through, and Val then stops reading at it.
    ''' </summary>
    Private Sub txtAlarmHPL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmHPL.KeyPress
        Dim numChars As Integer
        numChars = Asc(e.KeyChar)
        If Not IsNumeric(Chr(numChars)) And (numChars <> 8) And numChars <> 46 Then
            numChars = 0
        End If
        If numChars = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Also allows '-' (45), so a negative low limit can be typed, but CheckLimits rejects it.
    ''' </summary>
    Private Sub txtAlarmLPL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmLPL.KeyPress
        Dim numChars As Integer
        numChars = Asc(e.KeyChar)
        If Not IsNumeric(Chr(numChars)) And (numChars <> 8) And numChars <> 45 And numChars <> 46 Then
            numChars = 0
        End If
        If numChars = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same filter as the high-limit box but has no Handles clause, so it runs only if
    ''' attached with AddHandler.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim numChars As Integer
        numChars = Asc(e.KeyChar)
        If Not IsNumeric(Chr(numChars)) And (numChars <> 8) And numChars <> 46 Then
            numChars = 0
        End If
        If numChars = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox4_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim numChars As Integer
        numChars = Asc(e.KeyChar)
        If Not IsNumeric(Chr(numChars)) And (numChars <> 8) And numChars <> 46 Then
            numChars = 0
        End If
        If numChars = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Blocks only character code 0, so every other key passes.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim numChars As Integer
        numChars = Asc(e.KeyChar)
        If numChars = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
