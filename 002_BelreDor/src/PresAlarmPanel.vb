Imports System.ComponentModel

Public Class PresAlarmPanel
    Inherits TaskPanelBase

    Public Shared panelInstance As PresAlarmPanel

#Region "Private Data"
    Private searchResults As ObjectModel.ReadOnlyCollection(Of String)
    Private directory As String
    Private recurse As Boolean
    Private wildCards() As String

#End Region

#Region "Constructor"

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Returns the shared panel, creating it on the first call and reusing it afterwards.
    ''' </summary>
    Public Shared Function GetInstance() As PresAlarmPanel
        If (panelInstance Is Nothing) Then
            panelInstance = New PresAlarmPanel()
        End If

        Return panelInstance
    End Function
#End Region

#Region "GUI Code"

    'variable to ensure that set up completes before any events get fired.
    Friend SetUpCompleted As Boolean = False

    Private Sub PresAlarmPanel_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Me.SuspendLayout()

        GroupBox2.Text = "Valve Control Mode"
        ExececuteMethodButton.Visible = True
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()
        ' Set last, so anything checking this flag ignores events raised while the panel loads.
        SetUpCompleted = True
    End Sub
    'Here we set our default values for the other user controls
    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False

    End Sub

    'Load/Reload the parameters from the MVI
    Private Sub UpdateParameters()
        ' Sent without a value to read back the control mode and power-up close settings.
        SendComandToTxQueue("cm")
        SendComandToTxQueue("pc")
    End Sub

    'validate numeric textbox inputs.
    Private Sub txtAlarmHPL_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' Only digits, backspace (8) and the decimal point (46) get through; every other key is
        ' marked handled.
        If Not (IsNumeric(Chr(KeyAscii))) And Not KeyAscii = 8 And Not KeyAscii = 46 Then KeyAscii = 0

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtAlarmLPL_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If Not (IsNumeric(Chr(KeyAscii))) And Not KeyAscii = 8 And Not KeyAscii = 46 Then KeyAscii = 0

        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub


    Private Sub ExececuteMethodButton_Click(sender As Object, e As EventArgs) Handles ExececuteMethodButton.Click
        Dim value As String
        If (RadioButton1.Checked = True) Then
            value = "0"
        ElseIf (RadioButton2.Checked = True) Then
            value = "1"
        ElseIf (RadioButton3.Checked = True) Then
            value = "2"
        Else
            ' Pulse/direction is the fallback when none of the first three buttons is checked.
            value = "3"
        End If

        ' The mode is written only when it differs from the device's stored value, but the
        ' power-up close setting is sent every time.
        If (allGiDevices(MainForm.CurDevInd).ControlMode <> value) Then
            'queue write
            SendComandToTxQueue("cm," + value)
        End If

        If (CheckBox1.Checked = True) Then
            value = "1"
        Else
            value = "0"
        End If

        SendComandToTxQueue("pc," + value)
    End Sub

    Private Sub ResetValuesButton_Click(sender As Object, e As EventArgs) Handles ResetValuesButton.Click
        'reset the values back to the current values in the MVI
        UpdateParameters()
    End Sub

    Private Function CheckLimits(ByVal Minutes As Integer, ByVal Seconds As Integer) As Boolean
        Dim Allow As Boolean = True
        ' For example, 2 minutes 30 seconds gives 150 seconds; the allowed range of 1 to 36000
        ' seconds is up to 600 minutes.
        Dim totalseconds As Integer = Minutes * 60 + Seconds

        If totalseconds = CInt(allGiDevices(MainForm.CurDevInd).OLED_SS_Time_Delay) Then
            'Do not allow user to set mins and secs to the same value of the SS Delay times if 
            ' it would be a duplicate of the current MVI setting.
            Allow = False
            ' A match with the current delay is refused without a message.
            Return Allow

        ElseIf totalseconds >= 1 And totalseconds <= 36000 Then
            'We're OK.
            Return Allow

        ElseIf totalseconds = 0 Then
            ' Error condition... but, since theMVI will NAK for time = 0, perhaps
            ' there is no need to throw a message here....?
            MessageBox.Show("OLED Screen Saver Time Delay must be at least one second!" + vbCrLf + "Please correct settings and try again!")
            Allow = False
            Return Allow

        ElseIf (totalseconds > 36000) Then
            'Too much time to burn in the front panel... avoid potential problems.
            MessageBox.Show("OLED Screen Saver Time Delay must be no more than 600 minutes!" + vbCrLf + "Please correct settings and try again!")
            Allow = False
            Return Allow

        End If
    End Function

#End Region

End Class
