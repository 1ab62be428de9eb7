' Shows and edits a device's signal conditioner DSP settings by queuing short "sc,..." text
' commands. On load and on reset it queues seven read requests. On execute it compares each
' on-screen value with the stored copy in allGiDevices(MainForm.CurDevInd) and queues a write only
' for values that differ. MainForm.ProgressBar1 is sized to the number of commands queued each
' time, and GroupBox3 stays disabled until the user confirms a warning dialog.
Partial Public Class PWM_DSP_Panel

  Inherits TaskPanelBase

  Public Shared panelInstance As PWM_DSP_Panel

  ''' <summary>
  ''' Creates the panel on the first call and returns that same object on later calls. Because
  ''' panelInstance is a public field, whatever was last assigned to it is what comes back.
  ''' </summary>
  Public Shared Function GetInstance() As PWM_DSP_Panel
    If (panelInstance Is Nothing) Then
      panelInstance = New PWM_DSP_Panel
    End If

    Return panelInstance
  End Function


  ''' <summary>
  ''' Stays False through the load sequence and becomes True only as the last step of
  ''' PWM_DSP_Panel_Load, after the read requests are queued.
  ''' </summary>
  Friend SetUpCompleted As Boolean = False

  Public Sub New()
    InitializeComponent()
    ' Add any initialization after the InitializeComponent() call.
  End Sub


  Private Sub PWM_DSP_Panel_Load(sender As Object, e As EventArgs) Handles Me.Load
    ' Layout is suspended while the caption and controls are set, so they are laid out once on
    ' ResumeLayout. Update then repaints before the device queries are queued.
    Me.SuspendLayout()
    GroupBox2.Text = "Signal Conditioner DSP Parameters"
    InitializeUserControls()
    Me.ResumeLayout()
    Me.Update()
    UpdateParameters()
    SetUpCompleted = True
  End Sub

  Private Sub InitializeUserControls()
    ' Disabling GroupBox3 here means each load starts with the advanced group locked.
    MethodNameLabel.Text = ""
    MethodNameLabel.Visible = False
    GroupBox3.Enabled = False
  End Sub

  Private Sub ResetValuesButton_Click(sender As Object, e As EventArgs) Handles ResetValuesButton.Click
    ' Does not reset the edit fields directly; it queues the same seven read requests used at
    ' load.
    UpdateParameters()
  End Sub

  Private Sub ExececuteMethodButton_Click(sender As Object, e As EventArgs) Handles ExececuteMethodButton.Click

    ' Counts the write commands queued below, which afterwards sizes the progress bar.
    Dim CountCharToSend As Integer = 0
    Dim strValue, strValue2 As String

    ' Runs whether or not the advanced group is unlocked. The A pair is sent only as a pair and
    ' only if CheckLimits passes. The values go out as Val parsed them, not as the raw text
    ' typed.
    If NLES_ValuesA_Changed() Then
      If CheckLimits(Val(txtA0.Text), Val(txtA1.Text)) Then
        strValue = Val(txtA0.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
        strValue2 = Val(txtA1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
        CountCharToSend += 1
        SendComandToTxQueue("sc,a," & strValue & "," & strValue2)
      End If
    End If

    If NLES_ValuesD_Changed() Then
      If CheckLimits(Val(txtD0.Text), Val(txtD1.Text)) Then
        strValue = Val(txtD0.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
        strValue2 = Val(txtD1.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
        CountCharToSend += 1
        SendComandToTxQueue("sc,d," & strValue & "," & strValue2)
      End If
    End If

    ' Compared as numbers: the control value as Double against Val of the stored string. So a
    ' stored "2.0" and a control showing 2 count as equal, and nothing is sent.
    If CDbl(numFlowDamp.Value) <> Val(allGiDevices(MainForm.CurDevInd).AP_Damping) Then
      strValue = numFlowDamp.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)
      SendComandToTxQueue("sc,f," & strValue)
      CountCharToSend += 1
    End If

    If CDbl(NumericUpDown1.Value) <> Val(allGiDevices(MainForm.CurDevInd).PWM_FlowDamping) Then
      strValue = NumericUpDown1.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)
      SendComandToTxQueue("sc,r," & strValue)
      CountCharToSend += 1
    End If

    If CDbl(NumericUpDown2.Value) <> Val(allGiDevices(MainForm.CurDevInd).TempDamping) Then
      strValue = NumericUpDown2.Value.ToString(System.Globalization.CultureInfo.InvariantCulture)
      SendComandToTxQueue("sc,t," & strValue)
      CountCharToSend += 1
    End If

    ' The radio state maps to "E" or "D", and the command goes out only when this letter differs
    ' from the stored mode string.
    If (RadioButton7.Checked = True) Then
      strValue = "E"
    Else
      strValue = "D"
    End If

    If (allGiDevices(MainForm.CurDevInd).SenRawNLES_Mode <> strValue) Then
      SendComandToTxQueue("sc,p," & strValue)
      CountCharToSend += 1
    End If

    If (RadioButton5.Checked = True) Then
      strValue = "E"
    Else
      strValue = "D"
    End If

    If (allGiDevices(MainForm.CurDevInd).SC_NLES_Mode <> strValue) Then
      SendComandToTxQueue("sc,m," & strValue)
      CountCharToSend += 1
    End If

    ' With nothing changed, the bar is left as it was. Otherwise it spans 1 to the count; for
    ' example, two changed values give Maximum 2, starting at Value 1.
    If (CountCharToSend > 0) Then
      MainForm.ProgressBar1.Visible = True
      MainForm.ProgressBar1.Minimum = 1
      MainForm.ProgressBar1.Maximum = CountCharToSend
      MainForm.ProgressBar1.Value = 1
      MainForm.ProgressBar1.Step = 1
    End If
  End Sub

  Private Sub UpdateParameters()

    MainForm.ProgressBar1.Visible = True
    MainForm.ProgressBar1.Minimum = 1
    ' Maximum 7 matches the seven read requests queued below.
    MainForm.ProgressBar1.Maximum = 7
    MainForm.ProgressBar1.Value = 1
    MainForm.ProgressBar1.Step = 1

    SendComandToTxQueue("sc,m")
    SendComandToTxQueue("sc,f")
    SendComandToTxQueue("sc,p")
    SendComandToTxQueue("sc,r")
    SendComandToTxQueue("sc,a")
    SendComandToTxQueue("sc,d")
    SendComandToTxQueue("sc,t")

  End Sub

  Private Sub txtNRF_EL_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtA0.KeyPress
    Dim KeyAscii As Integer = Asc(e.KeyChar)
    ' Digits pass IsNumeric. Keys.Delete has the value 46, which is also the character code of
    ' '.', so a period passes this filter too. Any other key is swallowed by setting Handled.
    If (Not IsNumeric(Chr(KeyAscii))) And KeyAscii <> CInt(Keys.Back) And KeyAscii <> CInt(Keys.Delete) Then
      KeyAscii = 0
    End If
    If KeyAscii = 0 Then e.Handled = True
  End Sub

  Private Sub txtA1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtA1.KeyPress
    Dim KeyAscii As Integer = Asc(e.KeyChar)
    If (Not IsNumeric(Chr(KeyAscii))) And KeyAscii <> CInt(Keys.Back) And KeyAscii <> CInt(Keys.Delete) Then
      KeyAscii = 0
    End If
    If KeyAscii = 0 Then e.Handled = True
  End Sub

  Private Sub txtD0_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtD0.KeyPress
    Dim KeyAscii As Integer = Asc(e.KeyChar)
    If (Not IsNumeric(Chr(KeyAscii))) And KeyAscii <> CInt(Keys.Back) And KeyAscii <> CInt(Keys.Delete) Then
      KeyAscii = 0
    End If
    If KeyAscii = 0 Then e.Handled = True
  End Sub

  Private Sub txtD1_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtD1.KeyPress

    Dim KeyAscii As Integer = Asc(e.KeyChar)
    If (Not IsNumeric(Chr(KeyAscii))) And KeyAscii <> CInt(Keys.Back) And KeyAscii <> CInt(Keys.Delete) Then
      KeyAscii = 0
    End If
    If KeyAscii = 0 Then e.Handled = True
  End Sub

  ''' <summary>
  ''' Checks run in order and stop at the first failure, showing one message and returning False.
  ''' Bounds are inclusive, and equal values pass the last check: 0.3 and 0.3 are accepted, while
  ''' 0.5 and 0.2 fail only on the ordering test. An empty box parses to 0 and fails the first test.
  ''' </summary>
  Private Function CheckLimits(ValA0 As Double, ValA1 As Double) As Boolean
    CheckLimits = True
    If (ValA0 < 0.01 Or ValA0 > 0.99) Then
      MessageBox.Show("NLES A0 parameter Value out of the range [0.01-0.99]" & Chr(13) & Chr(10) & "Please correct settings and try again!")
      CheckLimits = False
      Exit Function
    End If

    If (ValA1 < 0.01 Or ValA1 > 0.99) Then
      MessageBox.Show("NLES A1 parameter Value out of the range [0.01-0.99]" & Chr(13) & Chr(10) & "Please correct settings and try again!")
      CheckLimits = False
      Exit Function
    End If

    If (ValA1 < ValA0) Then
      MessageBox.Show("NLES A1 parameter Value must be more than value of parameter A0" & Chr(13) & Chr(10) & "Please correct settings and try again!")
      CheckLimits = False
      Exit Function
    End If

  End Function


  ''' <summary>
  ''' Returns True if either A box differs from the stored value after both sides go through Val, so
  ''' "0.50" against a stored "0.5" counts as unchanged. The second box is checked only when the
  ''' first matches.
  ''' </summary>
  Private Function NLES_ValuesA_Changed() As Boolean
    NLES_ValuesA_Changed = False
    If Val(txtA0.Text) <> Val(allGiDevices(MainForm.CurDevInd).NLES_A_0) Then
      NLES_ValuesA_Changed = True
      Exit Function
    End If

    If Val(txtA1.Text) <> Val(allGiDevices(MainForm.CurDevInd).NLES_A_1) Then
      NLES_ValuesA_Changed = True
      Exit Function
    End If
  End Function

  Private Function NLES_ValuesD_Changed() As Boolean
    NLES_ValuesD_Changed = False
    If Val(txtD0.Text) <> Val(allGiDevices(MainForm.CurDevInd).NLES_D_0) Then
      NLES_ValuesD_Changed = True
      Exit Function
    End If

    If Val(txtD1.Text) <> Val(allGiDevices(MainForm.CurDevInd).NLES_D_1) Then
      NLES_ValuesD_Changed = True
      Exit Function
    End If
  End Function

  Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
    Dim ret As MsgBoxResult
    Dim Mesg, Tit As String
    Dim Style As MsgBoxStyle
    ' The warning appears only while the group is locked; once the group is enabled, further
    ' clicks do nothing. vbDefaultButton2 makes Cancel the default, so pressing Enter leaves the
    ' group disabled.
    If Not GroupBox3.Enabled Then
      Mesg = "WARNING: Proceeding with this may cause loosing of the device original factory preset parameters!" & Chr(13) & Chr(10)
      Mesg = Mesg & "Do not change Signal Conditioner Advanced parameters unless instructed by factory technical support representative!" & Chr(13) & Chr(10)
      Mesg = Mesg & "Do You want edit Signal Conditioner Advanced parameters?"
      Style = vbOKCancel Or vbInformation Or vbDefaultButton2
      Tit = "Click [OK] to Proceed, [Cancel] to Quit"
      ret = MsgBox(Mesg, Style, Tit)

      If ret = MsgBoxResult.Ok Then
        GroupBox3.Enabled = True
      End If

    End If
  End Sub

End Class
