' Lets the user choose a relay mode and an analog output mode for the current device, and queues
' the matching device commands. One shared panel is created on first request through GetInstance.
' Loading fills both pick-lists and then queues read commands through UpdateParameters. A
' committed pick-list choice is turned into a short mode code and sent only when it differs from
' the value stored for the device at MainForm.CurDevInd.
Imports System.Windows.Forms

Public Class OptOutPanel
    Inherits TaskPanelBase

    ''' <summary>
    ''' Holds the single panel returned by GetInstance; a panel built directly with New is not
    ''' stored here.
    ''' </summary>
    Public Shared panelInstance As OptOutPanel
    ''' <summary>
    ''' Becomes True only at the end of the Load handler, after the lists are filled and the first
    ''' reads are queued.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As OptOutPanel
        If panelInstance Is Nothing Then
            panelInstance = New OptOutPanel()
        End If
        Return panelInstance
    End Function

    Private Sub OptOutPanel_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        ' Layout is suspended while labels and lists change, and resumed before the read commands
        ' are queued.
        Me.SuspendLayout()

        GroupBox2.Text = "Analog Output mode and SSR Assignment"
        ExececuteMethodButton.Visible = False

        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()

        SetUpCompleted = True

    End Sub

    Private Sub InitializeUserControls()
        ' Setup pick-lists and labels for user controls

        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False

        ' The count check fills each list only once. The item order must match the Select Case
        ' indices in the SelectionChangeCommitted handlers.
        If cmbOptOut1.Items.Count = 0 Then
            cmbOptOut1.Items.AddRange(New Object() {"Disabled", "Low Flow Alarm", "High Flow Alarm", "Range Between H & L Flow", _
                                                    "Low Pressure Alarm", "High Pressure Alarm", "Range Between H & L Pres.", _
                                                    "Low Temperature Alarm", "High Temperature Alarm", "Range Between H & L Temp.", _
                                                    "Totalizer#1 reading > limit", "Totalizer#2 reading > limit", "Pulse Output", _
                                                    "Alarm Events", "Diagnostic Events", "Manual On"})
            cmbOptOut1.SelectedItem = "Disabled"
        End If

        If cmbOptOut2.Items.Count = 0 Then
            cmbOptOut2.Items.AddRange(New Object() {"0-5 Vdc", "0-10 Vdc", "4-20 mA"})
            cmbOptOut2.SelectedItem = "0-5 Vdc"
        End If

    End Sub

    Private Sub cmbOptOut1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cmbOptOut1.SelectedIndexChanged

    End Sub

    Private Sub cmbOptOut1_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOptOut1.SelectionChangeCommitted
        ' Index 12 ("Pulse Output") gives "PO" and the command "r,PO". With no item selected
        ' (index -1), the code stays "D".
        Dim curDevInd As Integer = MainForm.CurDevInd
        Dim curRelayMode As String = "D"

        Select Case cmbOptOut1.SelectedIndex
            Case 0 : curRelayMode = "D"     '"Disabled"
            Case 1 : curRelayMode = "FL"    '"Low Flow Alarm"
            Case 2 : curRelayMode = "FH"    '"High Flow Alarm"
            Case 3 : curRelayMode = "FR"    '"Range Between H & L Flow"
            Case 4 : curRelayMode = "PL"    '"Low Pressure Alarm"
            Case 5 : curRelayMode = "PH"    '"High Pressure Alarm"
            Case 6 : curRelayMode = "PR"    '"Range Between H & L Pres."
            Case 7 : curRelayMode = "TL"    '"Low Temperature Alarm"
            Case 8 : curRelayMode = "TH"    '"High Temperature Alarm"
            Case 9 : curRelayMode = "TR"    '"Range Between H & L Temp."
            Case 10 : curRelayMode = "T1"   '"Totalizer#1 reading > limit"
            Case 11 : curRelayMode = "T2"   '"Totalizer#2 reading > limit"
            Case 12 : curRelayMode = "PO"   '"Pulse Output"
            Case 13 : curRelayMode = "AE"   '"Alarm Events"
            Case 14 : curRelayMode = "DE"   '"Diagnostic Events"
            Case 15 : curRelayMode = "M"    '"Manual On"
        End Select

        ' Compares against the device's stored DigOptOut1, so reselecting the current mode queues
        ' nothing.
        If allGiDevices(curDevInd).DigOptOut1 <> curRelayMode Then
            SendComandToTxQueue("r," & curRelayMode)
        End If

    End Sub

    Private Sub cmbOptOut2_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbOptOut2.SelectionChangeCommitted
        Dim curDevInd As Integer = MainForm.CurDevInd
        Dim aOutModelValue As String = "D"

        Select Case cmbOptOut2.SelectedIndex
            ' Index 2 ("4-20 mA") produces "ao,m,2". An index of -1 leaves "D", which is then
            ' compared with DigOptOut2.
            Case 0 : aOutModelValue = "0"   '"0-5Vdc"
            Case 1 : aOutModelValue = "1"   '"0-10Vdc"
            Case 2 : aOutModelValue = "2"   '"4-20mA"
        End Select

        If allGiDevices(curDevInd).DigOptOut2 <> aOutModelValue Then
            SendComandToTxQueue("ao,m," & aOutModelValue)
        End If

    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        ' Reset does not restore local copies; it queues the same reads again so the values come
        ' from the device.
        UpdateParameters()
    End Sub

    Private Sub ExececuteMethodButton_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Leave
        ' The button is hidden on load and becomes visible only after focus leaves it.
        ExececuteMethodButton.Visible = True
    End Sub

    Private Sub UpdateParameters()
        ' Set progress bar
        With MainForm.ProgressBar1
            .Visible = True
            .Minimum = 1
            .Maximum = 2
            .Value = 1
            .Step = 1
        End With

        ' Three requests are queued in this order and take no arguments.
        SendComandToTxQueue("r,s")
        SendComandToTxQueue("ao,m")
        SendComandToTxQueue("ao,s")

    End Sub

End Class
