''' <summary>
''' Reads and writes the ModBus serial settings of the currently selected device by placing short
''' text commands on the ComPorts transmit queue. Loading the panel fills the baud-rate list and
''' then queues read requests for baud, parity, stop bits, address and diagnostics. The execute
''' button compares each control's choice with the value cached in ComPorts.allGiDevices at
''' MainForm.CurDevInd, and queues a write command only for the settings that differ. Other buttons
''' queue a diagnostics request or, after confirmation, a restart. GetInstance keeps one shared
''' panel that is created on first request.
''' </summary>
Public Class Oil_Panel

    ''' <summary>
    ''' Holds the eight selectable baud rates. It is bound as the combo box data source, so array
    ''' order is the display order.
    ''' </summary>
    Private bitRates(7) As Integer
    ''' <summary>
    ''' Becomes True only at the end of Load, after the initial read requests have been queued.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    Public Shared panelInstance As Oil_Panel
    ''' <summary>
    ''' Returns the stored instance, creating it on the first call only. A panel built directly with
    ''' New is not stored here.
    ''' </summary>
    Public Shared Function GetInstance() As Oil_Panel
        If panelInstance Is Nothing Then
            panelInstance = New Oil_Panel
        End If
        Return panelInstance
    End Function

    Private Sub Oil_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Layout is suspended while the controls are configured so each change does not trigger
        ' its own layout pass.
        Me.SuspendLayout()

        Me.GroupBox2.Text = "ModBus Interface Parameters"

        Call InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()

        ' Runs after ResumeLayout and Update, so the panel is already drawn when the read requests
        ' are queued.
        Call UpdateParameters()

        SetUpCompleted = True

    End Sub

    Private Sub InitializeUserControls()
        Me.MethodNameLabel.Text = ""
        Me.MethodNameLabel.Visible = False

        bitRates(0) = 1200
        bitRates(1) = 2400
        bitRates(2) = 4800
        bitRates(3) = 9600
        bitRates(4) = 19200
        bitRates(5) = 38400
        bitRates(6) = 57600
        bitRates(7) = 115200
        cmbBitRate.DataSource = bitRates
        ' DropDownList restricts the choice to the bound rates. Index 0 shows 1200 until it is
        ' changed.
        cmbBitRate.DropDownStyle = ComboBoxStyle.DropDownList
        cmbBitRate.SelectedIndex = 0 'Set first baud rate to default

    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click

        Call UpdateParameters()


    End Sub

    ''' <summary>
    ''' Resets the main form's progress bar and queues five read commands. This method neither waits
    ''' for nor reads any reply.
    ''' </summary>
    Private Sub UpdateParameters()

        With MainForm.ProgressBar1
            .Visible = True
            .Minimum = 1
            .Maximum = 4
            .Value = 1
            .Step = 1
        End With

        ' Update Bit Rate Value
        Call ComPorts.SendComandToTxQueue("mb,b")

        ' Update Parity Value
        Call ComPorts.SendComandToTxQueue("mb,p")

        ' Update Stop Bits Value
        Call ComPorts.SendComandToTxQueue("mb,s")

        ' Update Device Address Value
        Call ComPorts.SendComandToTxQueue("mb,a")

        'Update Diagnostic data
        Call ComPorts.SendComandToTxQueue("mb,d")

    End Sub

    ''' <summary>
    ''' Settings are checked in the order parity, stop bits, baud, address. Pressing the button with
    ''' nothing changed queues no command.
    ''' </summary>
    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click

        Dim devErr As Integer
        Dim newVal As String

        devErr = 0

        ' Update Parity Value
        If (RadioButton1.Checked) Then
            newVal = "0"
        Else
            If (RadioButton2.Checked) Then
                newVal = "1"
            Else
                newVal = "2"
            End If
        End If

        If (CInt(newVal) <> CInt(ComPorts.allGiDevices(MainForm.CurDevInd).ModBusParity)) Then
            Call ComPorts.SendComandToTxQueue("mb,p," & newVal)
            devErr = devErr + 1
        End If

        ' Update Stop Bits Value
        If (RadioButton5.Checked) Then
            newVal = "1"
        Else
            newVal = "2"
        End If

        If (CInt(newVal) <> CInt(ComPorts.allGiDevices(MainForm.CurDevInd).ModBusStopBits)) Then
            Call ComPorts.SendComandToTxQueue("mb,s," & newVal)
            devErr = devErr + 1
        End If

        'Check if any of the values have been changed and send command to change parameters
        If (CInt(cmbBitRate.SelectedItem) <> CInt(ComPorts.allGiDevices(MainForm.CurDevInd).ModBusBaudRate)) Then
            newVal = CInt(cmbBitRate.SelectedItem)
            Call ComPorts.SendComandToTxQueue("mb,b," & newVal)
            devErr = devErr + 1
        End If

        ' Update DeviceAddress Value
        If (CInt(NumericUpDown1.Value) <> CInt(ComPorts.allGiDevices(MainForm.CurDevInd).ModBusSlaveAddress)) Then
            newVal = CInt(NumericUpDown1.Value)
            Call ComPorts.SendComandToTxQueue("mb,a," & newVal)
            devErr = devErr + 1
        End If

    End Sub

    Private Function API_Values_Changed(ByVal Density As Double, ByVal K0 As Double, ByVal K1 As Double) As Boolean

        Dim cond As Boolean = False

        Return cond

    End Function

    ''' <summary>
    ''' Checks density, then K0, then K1. The first value out of range shows a message and returns
    ''' False, so later values are not checked. Bounds are inclusive: a K1 of 99.9 passes, while 100
    ''' fails.
    ''' </summary>
    Private Function CheckLimits(ByVal Density As Double, ByVal K0 As Double, ByVal K1 As Double) As Boolean

        Dim result As Boolean = True

        If (Density < 0 Or Density > 99999) Then
            MessageBox.Show("Oil Density Value is out of the range [0-99999] kg/m^3: " & Density.ToString & ControlChars.NewLine & "Please correct settings and try again!")
            result = False
            Return result
        End If

        If (K0 < 0 Or K0 > 9999.9) Then
            MessageBox.Show("Coefficient K0 Value is out of the range [0.0-9999.9]: " & K0.ToString & ControlChars.NewLine & "Please correct settings and try again!")
            result = False
            Return result
        End If

        If (K1 < 0 Or K1 > 99.9) Then
            MessageBox.Show("Coefficient K1 Value is out of the range [0.0-99.9]: " & K1.ToString & ControlChars.NewLine & "Please correct settings and try again!")
            result = False
            Return result
        End If

        Return result
    End Function
    ''' <summary>
    ''' Lets through characters IsNumeric accepts, backspace (8) and period (46). Any other key sets
    ''' c to 0 and is marked handled, so the text box discards it.
    ''' </summary>
    Private Sub TextBox1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim c As Integer
        c = Asc(e.KeyChar)

        If Not IsNumeric(Chr(c)) And c <> 8 And c <> 46 Then c = 0
        If c = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Applies the same key filter as TextBox1_KeyPress.
    ''' </summary>
    Private Sub TextBox2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim c As Integer
        c = Asc(e.KeyChar)

        If Not IsNumeric(Chr(c)) And c <> 8 And c <> 46 Then c = 0
        If c = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Applies the same key filter as TextBox1_KeyPress.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim c As Integer
        c = Asc(e.KeyChar)

        If Not IsNumeric(Chr(c)) And c <> 8 And c <> 46 Then c = 0
        If c = 0 Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Queues only the diagnostics request, without the progress bar reset that UpdateParameters
    ''' performs.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        'Request Diagnostic data
        Call ComPorts.SendComandToTxQueue("mb,d")
    End Sub

    ''' <summary>
    ''' The restart command is queued only when the user answers Yes; No queues nothing.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim trRes As System.Windows.Forms.DialogResult
        Dim message As String
        Dim caption As String
        Dim buttons As MessageBoxButtons

        message = "Are you sure that you would like to Restart ModBus interface?"
        caption = "ModBus Interface State Machine Reset Requst"
        buttons = MessageBoxButtons.YesNo

        trRes = MessageBox.Show(message, caption, buttons)

        If (trRes = DialogResult.Yes) Then
            'Restart ModBus
            Call ComPorts.SendComandToTxQueue("mb,r")
        End If

    End Sub

End Class
