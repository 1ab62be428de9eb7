Partial Public Class LCD_Panel
    Public Shared panelInstance As LCD_Panel
    Friend SetUpCompleted As Boolean = False

    ''' <summary>
    ''' One box per PI screen, bits 0 to 5 of the "l,s" mask. They are built once, in Load.
    ''' </summary>
    Friend chkMask(5) As CheckBox
    Friend FormCompLoaded As Boolean = False

    ' The screen mode ("l,m") and screen time ("l,t") are not kept in allGiDevices, so the panel
    ' keeps the values last read from or written to the device (the designer defaults until then).
    Private DeviceScreenMode As Integer = -1
    Private DeviceScreenTime As Decimal = 0

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' One shared panel is created on first use and returned on every later call.
    ''' </summary>
    Public Shared Function GetInstance() As LCD_Panel
        If panelInstance Is Nothing Then
            panelInstance = New LCD_Panel
        End If
        Return panelInstance
    End Function

    Private Sub LCD_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "OLED & PI Settings"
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

        ' The boxes are added only once; a second Load on the same instance would add a second set.
        If FormCompLoaded = False Then
            For i As Integer = 0 To 5
                chkMask(i) = New CheckBox
                chkMask(i).AutoSize = True
                chkMask(i).Location = New System.Drawing.Point(15, 20 + i * 20)
                chkMask(i).Text = "PI Screen #" & (i + 1)
                GroupBox4.Controls.Add(chkMask(i))
            Next
            FormCompLoaded = True
        End If
    End Sub

    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 7
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        ComPorts.SendComandToTxQueue("l,m") ' screen mode
        ComPorts.SendComandToTxQueue("l,t") ' screen time
        ComPorts.SendComandToTxQueue("l,b") ' brightness
        ComPorts.SendComandToTxQueue("l,s") ' PI screens mask
        ComPorts.SendComandToTxQueue("l,d") ' flow rate precision
        ComPorts.SendComandToTxQueue("l,a") ' flow running average
        ComPorts.SendComandToTxQueue("l,e") ' flow dead band
    End Sub

    ''' <summary>
    ''' True while the reply to the read "l,SubCmd" is being parsed, that is, while the
    ''' control is being filled from the device rather than by the user.
    ''' </summary>
    Private Function ReplyIsFilling(ByVal SubCmd As String) As Boolean
        Return ComPorts.myCommandInfo.Command = "l" AndAlso ComPorts.myCommandInfo.NumOfArg = 1 AndAlso ComPorts.myCommandInfo.Arguments(0) = SubCmd
    End Function

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        If ReplyIsFilling("m") Then DeviceScreenMode = ComboBox1.SelectedIndex
    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        If ReplyIsFilling("t") Then DeviceScreenTime = NumericUpDown1.Value
    End Sub

    Private Sub txtDeadBand_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDeadBand.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        ' Only digits, backspace (8) and '.' (46) get through.
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 46 Then KeyAscii = 0
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Sends only the settings that differ from the values last read from the device. An
    ''' out-of-range value shows a message and is not sent; the other settings still go out.
    ''' </summary>
    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim CountCharToSend As Integer = 0
        Dim strValue As String
        Dim iMask As Integer = 0

        If ComboBox1.SelectedIndex >= 0 And ComboBox1.SelectedIndex <> DeviceScreenMode Then
            If ComboBox1.SelectedIndex = 0 Then
                strValue = "S"
            Else
                strValue = "R"
            End If
            ComPorts.SendComandToTxQueue("l,m," & strValue)
            DeviceScreenMode = ComboBox1.SelectedIndex
            CountCharToSend += 1
        End If

        If NumericUpDown1.Value <> DeviceScreenTime Then
            If NumericUpDown1.Value >= 1 And NumericUpDown1.Value <= 3600 Then
                ComPorts.SendComandToTxQueue("l,t," & CInt(NumericUpDown1.Value))
                DeviceScreenTime = NumericUpDown1.Value
                CountCharToSend += 1
            Else
                MessageBox.Show("OLED Screen Time must be within the range of [1-3600] Sec.!" & vbCrLf & "Please correct settings and try again!")
            End If
        End If

        If Val(NumLCD_BL.Value) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).LCD_BackLight) Then
            ComPorts.SendComandToTxQueue("l,b," & CInt(NumLCD_BL.Value))
            CountCharToSend += 1
        End If

        ' Box i is bit i; the mask goes out as "0x" and four hex digits, e.g. 0x0015. The bits above
        ' the six boxes keep the device's value.
        iMask = CInt(Val("&H" & ComPorts.allGiDevices(MainForm.CurDevInd).LCD_Mask)) And Not &H3F
        For i As Integer = 0 To 5
            If chkMask(i) IsNot Nothing AndAlso chkMask(i).Checked Then iMask = iMask Or (1 << i)
        Next
        If iMask <> Val("&H" & ComPorts.allGiDevices(MainForm.CurDevInd).LCD_Mask) Then
            ComPorts.SendComandToTxQueue("l,s,0x" & Hex(iMask).PadLeft(4, "0"c))
            CountCharToSend += 1
        End If

        ' The device answers 0 for standard precision and anything else for extended.
        If RadioButton1.Checked <> (Val(ComPorts.allGiDevices(MainForm.CurDevInd).FlowRateDPprecision) = 0) Then
            If RadioButton1.Checked Then
                strValue = "0"
            Else
                strValue = "1"
            End If
            ComPorts.SendComandToTxQueue("l,d," & strValue)
            CountCharToSend += 1
        End If

        If Val(NumericUpDown2.Value) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).OLED_MF_RunningAverage) Then
            If NumericUpDown2.Value >= 1 And NumericUpDown2.Value <= 255 Then
                ComPorts.SendComandToTxQueue("l,a," & CInt(NumericUpDown2.Value))
                CountCharToSend += 1
            Else
                MessageBox.Show("Flow Running Average must be within the range of [1-255]!" & vbCrLf & "Please correct settings and try again!")
            End If
        End If

        If Val(txtDeadBand.Text) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).OLED_MF_DeadBand) Then
            If Val(txtDeadBand.Text) >= 0 And Val(txtDeadBand.Text) <= 100 Then
                ComPorts.SendComandToTxQueue("l,e," & Val(txtDeadBand.Text).ToString(System.Globalization.CultureInfo.InvariantCulture))
                CountCharToSend += 1
            Else
                MessageBox.Show("Flow Dead Band must be within the range of [0-100] %FS!" & vbCrLf & "Please correct settings and try again!")
            End If
        End If

        If (CountCharToSend > 0) Then
            MainForm.ProgressBar1.Visible = True
            MainForm.ProgressBar1.Minimum = 1
            MainForm.ProgressBar1.Maximum = CountCharToSend
            MainForm.ProgressBar1.Value = 1
            MainForm.ProgressBar1.Step = 1
        End If
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

End Class
