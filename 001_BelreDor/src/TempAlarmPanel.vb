Imports System.Collections.ObjectModel
Imports System.IO

Public Class TempAlarmPanel
    Inherits TaskPanelBase

    ''' <summary>
    ''' Shared single panel handed out by GetInstance. It is created on the first call and the same
    ''' object is returned on every later call.
    ''' </summary>
    Public Shared panelInstance As TempAlarmPanel
    Private searchResults As ReadOnlyCollection(Of String)
    Private directory As String
    Private recurse As Boolean
    Private wildCards As String()
    ''' <summary>
    ''' Set to True only as the last step of the Load handler, after the status and parameter
    ''' requests have been queued.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    Public Shared Function GetInstance() As TempAlarmPanel

        If panelInstance Is Nothing Then
            panelInstance = New TempAlarmPanel
        End If

        Return panelInstance
    End Function
    Public Sub New()

        ' This call is required by the designer.
        Me.InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub
    ''' <summary>
    ''' On load the panel sets its group box title, shows the execute button, clears the method
    ''' label and the latch checkbox, and then asks the device for its current alarm state.
    ''' </summary>
    Private Sub TempAlarmPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        GroupBox2.Text = "Temperature Alarm"
        ExececuteMethodButton.Visible = True
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        ' The layout is resumed and the panel repainted before the two read commands are queued.
        UpdateParameters()

        SetUpCompleted = True

    End Sub

    Private Sub InitializeUserControls()

        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
        CheckBox3.Checked = False

    End Sub
    ''' <summary>
    ''' Resets the main form's progress bar to 1 on a 1 to 3 scale with step 1. It then queues the
    ''' status request "ta,s" followed by the parameter read "ta,r".
    ''' </summary>
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 3
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("ta,s") ' Get Temp Alarm Status from GI
        SendComandToTxQueue("ta,r") ' Read Temp Alarm Params from GI

    End Sub

    Private Sub txtAlarmHTL_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 _
            And KeyAscii <> Asc(".") Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Digits, backspace (code 8), the minus sign and the decimal point pass through. Any other key
    ''' is marked handled so the box ignores it; for example "a" sets KeyAscii to 0 and is dropped.
    ''' </summary>
    Private Sub txtAlarmLTL_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmLTL.KeyPress

        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 _
            And KeyAscii <> Asc("-") And KeyAscii <> Asc(".") Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub txtDPtoADC_AdjRatio_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 _
            And KeyAscii <> Asc(".") Then
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Only settings that differ from the cached values in allGiDevices for the current device are
    ''' sent. They are sent in this order: limits, mode, alarm delay, power-up delay, latch.
    ''' </summary>
    Private Sub ExececuteMethodButton_Click(sender As Object, e As System.EventArgs) Handles ExececuteMethodButton.Click

        Dim OnOff As String
        If LimitsChanged() Then
            ' Val reads the leading number, and the invariant culture keeps a decimal point in the
            ' command. For example, "300.5" and "260" give "ta,c,300.5,260".
            Dim highLimit = Val(Me.txtAlarmHTL.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            Dim lowLimit = Val(Me.txtAlarmLTL.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            If CheckLimits(highLimit, lowLimit) Then
                SendComandToTxQueue("ta,c," & highLimit & "," & lowLimit)
            Else
                ' A rejected limit pair ends the method here, so no mode, delay or latch change is
                ' sent either.
                Exit Sub
            End If
        End If
        ' The mode is "E" when RadioButton1 is checked and "D" otherwise.
        If RadioButton1.Checked = True Then OnOff = "E" Else OnOff = "D"
        If allGiDevices(MainForm.CurDevInd).TempAlarmMode <> OnOff Then
            SendComandToTxQueue("ta," & OnOff)
        End If
        ' Example: a control value of 5 against a cached "3" queues "ta,a,5".
        If NumericUpDown1.Value <> Val(allGiDevices(MainForm.CurDevInd).TempAlarmDelay) Then
            SendComandToTxQueue("ta,a," & NumericUpDown1.Value)
        End If
        If NumericUpDown2.Value <> Val(allGiDevices(MainForm.CurDevInd).TempAlarmPowerUpDelay) Then
            SendComandToTxQueue("ta,p," & NumericUpDown2.Value)
        End If
        If CheckBox3.Checked <> allGiDevices(MainForm.CurDevInd).TempAlarmLatch Then
            If CheckBox3.Checked Then
                OnOff = "1"
            Else
                OnOff = "0"
            End If
            SendComandToTxQueue("ta,l," & OnOff)
        End If
    End Sub
    ''' <summary>
    ''' Compares the numeric value of each text box with the cached limit strings and returns True
    ''' if either one differs. An empty box reads as 0.
    ''' </summary>
    Private Function LimitsChanged() As Boolean
        Dim highLimit As Double
        Dim lowLimit As Double
        LimitsChanged = False
        highLimit = Val(txtAlarmHTL.Text)
        lowLimit = Val(txtAlarmLTL.Text)
        If highLimit <> Val(allGiDevices(MainForm.CurDevInd).HighTempAlarmLimit) Then LimitsChanged = True
        If lowLimit <> Val(allGiDevices(MainForm.CurDevInd).LowTempAlarmLimit) Then LimitsChanged = True
    End Function
    ''' <summary>
    ''' Re-runs the same two read commands as the Load handler.
    ''' </summary>
    Private Sub ResetValuesButton_Click(sender As Object, e As System.EventArgs) Handles ResetValuesButton.Click

        UpdateParameters()
    End Sub

    ''' <summary>
    ''' Accepts a high limit from 253.16 to 343.15 and a low limit from 253.15 to 343.14, with the
    ''' low limit strictly below the high one. The messages give the units as deg K. The checks run
    ''' in order, so only the first failure is reported before returning False. For example, 300 and
    ''' 300 pass both range checks but fail the ordering check.
    ''' </summary>
    Private Function CheckLimits(ByVal HiLimit As String, ByVal LowLimit As String) As Boolean
        Dim HibLimit As Double
        Dim LobLimit As Double
        CheckLimits = True
        HibLimit = Val(HiLimit)
        LobLimit = Val(LowLimit)
        If HibLimit > 343.15 Or LobLimit > 343.14 Then
            MessageBox.Show("Temperature Alarm Limits Values more than 343.15 deg K: " _
                            & HiLimit & "   " & LowLimit & vbCrLf & _
                            "Please correct settings and try again!")
            CheckLimits = False
            Exit Function
        End If
        If HibLimit < 253.16 Or LobLimit < 253.15 Then
            MessageBox.Show("Temperature Alarm Limits Values less than -253.15 deg K: " _
                            & HiLimit & "   " & LowLimit & vbCrLf & _
                            "Please correct settings and try again!")
            CheckLimits = False
            Exit Function
        End If
        If LobLimit >= HibLimit Then
            MessageBox.Show("Value of the High Alarm Limit has to be more than Values of the Low Alarm Limit: " _
                            & HiLimit & "   " & LowLimit & vbCrLf & _
                            "Please correct settings and try again!")
            CheckLimits = False
            Exit Function
        End If

    End Function

    ''' <summary>
    ''' Same filter as the low-limit box but without the minus sign, so a minus cannot be typed into
    ''' the high limit.
    ''' </summary>
    Private Sub txtAlarmHTL_KeyPress_1(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmHTL.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 _
            And KeyAscii <> Asc(".") Then
            KeyAscii = 0
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
