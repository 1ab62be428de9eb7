Partial Public Class NG_Panel
    Public Shared panelInstance As NG_Panel
    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' One shared panel is created on first use and returned on every later call.
    ''' </summary>
    Public Shared Function GetInstance() As NG_Panel
        If panelInstance Is Nothing Then
            panelInstance = New NG_Panel
        End If
        Return panelInstance
    End Function

    Private Sub NG_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "STP and NTP Conditions"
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
        ' Keeps the conditions locked until the warning in Button1_Click is confirmed. The settings
        ' dialog locks them again whenever another node is selected.
        GroupBox4.Enabled = False
    End Sub

    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 2
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        ComPorts.SendComandToTxQueue("c,s") ' standard (STP) temperature and pressure
        ComPorts.SendComandToTxQueue("c,n") ' normal (NTP) temperature and pressure
    End Sub

    ''' <summary>
    ''' Each pair is sent only when one of its two values differs from the cached one, and only
    ''' when both values pass CheckConditions. After a write, Timer1 reads both pairs back.
    ''' </summary>
    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim CountCharToSend As Integer = 0

        If Val(txtSTD_Temp.Text) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).STD_T) Or
           Val(txtSTD_Pres.Text) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).STD_P) Then
            If CheckConditions("Standard (STP)", txtSTD_Temp.Text, txtSTD_Pres.Text) Then
                ComPorts.SendComandToTxQueue("c,s," & txtSTD_Temp.Text & "," & txtSTD_Pres.Text)
                CountCharToSend += 1
            End If
        End If

        If Val(txtNormTemp.Text) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).NORM_T) Or
           Val(txtNormPressure.Text) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).NORM_P) Then
            If CheckConditions("Normal (NTP)", txtNormTemp.Text, txtNormPressure.Text) Then
                ComPorts.SendComandToTxQueue("c,n," & txtNormTemp.Text & "," & txtNormPressure.Text)
                CountCharToSend += 1
            End If
        End If

        If (CountCharToSend > 0) Then
            MainForm.ProgressBar1.Visible = True
            MainForm.ProgressBar1.Minimum = 1
            MainForm.ProgressBar1.Maximum = CountCharToSend
            MainForm.ProgressBar1.Value = 1
            MainForm.ProgressBar1.Step = 1
            Timer1.Interval = 1000
            Timer1.Start()
        End If
    End Sub

    ''' <summary>
    ''' Both values must be numbers; the temperature may not be below absolute zero (-273.15) and
    ''' the pressure must be more than 0.
    ''' </summary>
    Private Function CheckConditions(ByVal Name As String, ByVal Temperature As String, ByVal Pressure As String) As Boolean
        If Not IsNumeric(Temperature) Or Not IsNumeric(Pressure) Then
            MessageBox.Show(Name & " Temperature and Pressure must be numbers: " & Temperature & "   " & Pressure & vbCrLf & "Please correct settings and try again!")
            Return False
        End If
        If Val(Temperature) < -273.15 Then
            MessageBox.Show(Name & " Temperature is below absolute zero: " & Temperature & vbCrLf & "Please correct settings and try again!")
            Return False
        End If
        If Val(Pressure) <= 0 Then
            MessageBox.Show(Name & " Pressure must be more than 0: " & Pressure & vbCrLf & "Please correct settings and try again!")
            Return False
        End If
        Return True
    End Function

    Private Sub ResetValuesButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    ''' <summary>
    ''' One-shot read-back of both pairs after a write. The settings dialog stops it when another
    ''' node is selected.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        ComPorts.SendComandToTxQueue("c,s")
        ComPorts.SendComandToTxQueue("c,n")
    End Sub

    ''' <summary>
    ''' Only digits, backspace (8), '-' (45) and '.' (46) get through.
    ''' </summary>
    Private Sub txtSTD_Temp_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSTD_Temp.KeyPress, txtSTD_Pres.KeyPress, txtNormTemp.KeyPress, txtNormPressure.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(KeyAscii)) And KeyAscii <> 8 And KeyAscii <> 45 And KeyAscii <> 46 Then KeyAscii = 0
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ret As MsgBoxResult
        Dim Mesg As String
        If Not GroupBox4.Enabled Then
            Mesg = "WARNING: The STP and NTP conditions set the reference to which the device converts its flow!" & vbCrLf
            Mesg = Mesg & "Do not change them unless instructed by factory technical support representative!" & vbCrLf
            Mesg = Mesg & "Do You want edit the STP and NTP conditions?"
            ' Cancel is the default button, so pressing Enter keeps the fields locked.
            ret = MsgBox(Mesg, vbOKCancel Or vbInformation Or vbDefaultButton2, "Click [OK] to Proceed, [Cancel] to Quit")
            If ret = MsgBoxResult.Ok Then
                GroupBox4.Enabled = True
            End If
        End If
    End Sub

End Class
