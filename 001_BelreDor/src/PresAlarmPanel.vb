' Lets the user read and change a device's OLED screen saver mode, brightness and time delay by
' queueing text commands with SendComandToTxQueue. Loading the panel or pressing the reset button
' queues three read commands. The execute button compares each form value with the value cached
' for the current device in ComPorts.allGiDevices(MainForm.CurDevInd), and queues a set command
' only when that value differs and passes its range check. GetInstance shares one panel object,
' and SetUpCompleted turns True only at the end of the load handler.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports BelreDor.ComPorts
Public Class PresAlarmPanel : Inherits TaskPanelBase
    Public Shared panelInstance As PresAlarmPanel
    Private searchResults As ReadOnlyCollection(Of String)
    Private directory As String
    Private recurse As Boolean
    Private wildCards() As String
    Friend SetUpCompleted As Boolean = False
    ''' <summary>
    ''' Creates the panel on the first call and returns that same object on every later call.
    ''' </summary>
    Public Shared Function GetInstance() As PresAlarmPanel
        If (panelInstance Is Nothing) Then
            panelInstance = New PresAlarmPanel()
        End If
        Return panelInstance
    End Function
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    Private Sub PresAlarmPanel_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "OLED Screen Saver Settings"
        Me.ExececuteMethodButton.Visible = True

        Call InitializeUserControls()

        Me.ResumeLayout()
        Me.Update()

        ' Runs after layout is resumed and before SetUpCompleted is set.
        Call UpdateParameters()

        SetUpCompleted = True

    End Sub
    Private Sub InitializeUserControls()
        Me.MethodNameLabel.Text = ""
        Me.MethodNameLabel.Visible = False
    End Sub
    Private Sub UpdateParameters()

        ' ExececuteMethodButton_Click sends these same prefixes with a value appended to change
        ' each setting.
        Call SendComandToTxQueue("l,p") ' screen saver mode
        Call SendComandToTxQueue("l,c") ' LCD Backlight brightness
        Call SendComandToTxQueue("l,o") ' screen saver time delay

    End Sub
    ''' <summary>
    ''' Cancels the key press by setting Handled unless the character is numeric, a backspace (8) or
    ''' a period (46).
    ''' </summary>
    Private Sub txtAlarmHPL_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim nKeyAsc As Integer = Asc(e.KeyChar) ' get the KeyChar as an Integer
        Dim nNewKeyAsc As Integer
        If Not IsNumeric(Chr(nKeyAsc)) And Not nKeyAsc = 8 And Not nKeyAsc = 46 Then
            nNewKeyAsc = 0
        Else
            nNewKeyAsc = nKeyAsc
        End If
        If nNewKeyAsc = 0 Then e.Handled = True
    End Sub
    ''' <summary>
    ''' Same key filter as txtAlarmHPL_KeyPress.
    ''' </summary>
    Private Sub txtAlarmLPL_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim nKeyAsc As Integer = Asc(e.KeyChar) ' get the KeyChar as an Integer
        Dim nNewKeyAsc As Integer
        If Not IsNumeric(Chr(nKeyAsc)) And Not nKeyAsc = 8 And Not nKeyAsc = 46 Then
            nNewKeyAsc = 0
        Else
            nNewKeyAsc = nKeyAsc
        End If
        If nNewKeyAsc = 0 Then e.Handled = True
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim OLED_SS_Mode As String
        Dim ScrSaverTime_Delay As Integer
        ' CheckLimits returns False both for an unchanged delay and for an out-of-range one, so in
        ' either case no delay command is queued.
        Dim NewVal As Boolean = CheckLimits(CInt(NumericUpDown1.Value), CInt(NumericUpDown2.Value))

        If NewVal = True Then
            ' For example, 2 minutes and 30 seconds gives 150, which is queued as "l,o,150".
            ScrSaverTime_Delay = (CInt(NumericUpDown1.Value) * 60) + CInt(NumericUpDown2.Value)
            Call SendComandToTxQueue("l,o," & ScrSaverTime_Delay) ' screen saver time delay
        End If
        ' The first three radio buttons map to "0", "1" and "2". Any other state, including none
        ' of them being checked, maps to "3".
        If RadioButton1.Checked = True Then
            OLED_SS_Mode = "0"
        ElseIf RadioButton2.Checked = True Then
            OLED_SS_Mode = "1"
        ElseIf RadioButton3.Checked = True Then
            OLED_SS_Mode = "2"
        Else
            OLED_SS_Mode = "3"
        End If
        If (ComPorts.allGiDevices(MainForm.CurDevInd).OLED_SS_Mode <> OLED_SS_Mode) Then
            Call SendComandToTxQueue("l,p," + OLED_SS_Mode) ' screen saver mode
        End If
        ' Val compares both sides as numbers. A value above 128 only shows a message and sends
        ' nothing.
        If (Val(NumLCD_BL.Value) <> Val(ComPorts.allGiDevices(MainForm.CurDevInd).OLED_SS_Brightness)) Then
            If (CInt(NumLCD_BL.Value) <= 128) Then
                Call SendComandToTxQueue("l,c," & (NumLCD_BL.Value)) ' LCD Backlight brightness
            Else
                MessageBox.Show("OLED Screen Saver Brightness level must be within the range of [1-128]!" + vbCrLf + "Please correct settings and try again!")
            End If
        End If

    End Sub
    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        Call UpdateParameters()
    End Sub
    ''' <summary>
    ''' Order matters here: the unchanged check runs first, so a delay equal to the cached one
    ''' returns False with no message, even if it is out of range.
    ''' </summary>
    Private Function CheckLimits(ByVal Minutes As Integer, ByVal Seconds As Integer) As Boolean
        Dim ValIsCorrect As Boolean = True
        Dim ScrSaverTime_Delay As Integer = ((Minutes * 60) + Seconds)
        If (ScrSaverTime_Delay = CInt(ComPorts.allGiDevices(MainForm.CurDevInd).OLED_SS_Time_Delay)) Then
            ValIsCorrect = False
            Return ValIsCorrect
        End If
        If ((ScrSaverTime_Delay >= 1) And (ScrSaverTime_Delay <= 36000)) Then
            Return ValIsCorrect
        End If
        ' A negative total matches none of these branches and returns the Boolean default, False,
        ' without a message.
        If (ScrSaverTime_Delay = 0) Then
            MessageBox.Show("OLED Screen Saver Time Delay must be at least one second!" + vbCrLf +
                            "Please correct settings and try again!")
            ValIsCorrect = False
            Return ValIsCorrect
        End If
        If (ScrSaverTime_Delay > 36000) Then
            MessageBox.Show("OLED Screen Saver Time Delay must be no more than 600 minutes!" + vbCrLf +
                            "Please correct settings and try again!")
            ValIsCorrect = False
            Return ValIsCorrect
        End If

    End Function

End Class
