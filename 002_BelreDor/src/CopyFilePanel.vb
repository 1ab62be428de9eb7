Imports System.ComponentModel
Public Class CopyFilePanel : Inherits TaskPanelBase

    Public Shared panelInstance As CopyFilePanel        'Used to implement singleton design pattern
    Private Sub New()                                   ' to ensure only one instance of this form is creted

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    'This method is used to ensure only one instance of this panel is created (singleton design pattern)
    Public Shared Function GetInstance() As CopyFilePanel

        ' The panel is created on the first call only, so later calls get the same controls and
        ' their last shown values.
        If panelInstance Is Nothing Then
            panelInstance = New CopyFilePanel
        End If
        Return panelInstance
    End Function

    Private Sub CopyFilePanel_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitializeUserControls()
        ExececuteMethodButton.Visible = False

        GroupBox2.Text = "General Information"

    End Sub

    Private Sub InitializeUserControls()
        ' CurDevInd must be a valid index into myDeviceName; UpdateParameters uses the same index
        ' for allGiDevices.
        MethodNameLabel.Text = "Device: " & MainForm.myDeviceName(MainForm.CurDevInd)
        UpdateParameters()
    End Sub

    Private Sub ResetValuesButton_Click(sender As Object, e As EventArgs) Handles ResetValuesButton.Click
        InitializeUserControls()
        UpdateParameters()
    End Sub

    Private Sub ExececuteMethodButton_Leave(sender As Object, e As EventArgs) Handles ExececuteMethodButton.Leave
        ExececuteMethodButton.Visible = True
    End Sub


    Private Sub UpdateParameters()
        'put all message parts together and place in the Tx queue
        With MainForm
            .ProgressBar1.Visible = True
            ' With a range of 1 to 6, a step of 1 and a start at 1, the bar needs five steps to
            ' reach full.
            .ProgressBar1.Minimum = 1
            .ProgressBar1.Maximum = 6
            .ProgressBar1.Value = 1
            .ProgressBar1.Step = 1
        End With

        ' These calls only queue the requests; the labels below are filled right away from values
        ' already held for the device, without waiting for any reply.
        ComPorts.SendComandToTxQueue("mr,1")    'code to request Universal Meter Reading 1
        ComPorts.SendComandToTxQueue("mr,2")    'code to request Universal Meter Reading 2
        ComPorts.SendComandToTxQueue("vp")      'code to request Valve Position
        ComPorts.SendComandToTxQueue("ap")      'code to request Actuator Pressure
        ComPorts.SendComandToTxQueue("s")       'code to request Device Status
        ComPorts.SendComandToTxQueue("cm")      'code to request Control Mode
        ComPorts.SendComandToTxQueue("ai,m")       'code to request Analog Input source and value

        lblSerialNumber.Text = ComPorts.allGiDevices(MainForm.CurDevInd).SerialNumber
        lblModelNumber.Text = ComPorts.allGiDevices(MainForm.CurDevInd).ModelNumber
        lblDeviceFunction.Text = ComPorts.allGiDevices(MainForm.CurDevInd).VolFlowUnits
        lblFlowingFluid.Text = MainForm.myDeviceName(MainForm.CurDevInd)
        lblTPOption.Text = ComPorts.allGiDevices(MainForm.CurDevInd).PressureUnits

    End Sub

End Class
