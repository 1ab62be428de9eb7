''' <summary>
''' An analog input settings panel for the current device: a combo box picks the input range, a
''' numeric up-down sets damping and a text box takes a deadband, and each edit queues an "ai,..."
''' command. On load, and again on Reset, UpdateParameters queues the three queries "ai,m", "ai,d"
''' and "ai,b". Range and damping are sent only when they differ from the values stored for
''' allGiDevices at MainForm.CurDevInd. GetInstance hands out one shared panel, creating it on first
''' use.
''' </summary>
Public Class OptOutPanel
    Inherits TaskPanelBase

    Public Shared panelInstance As OptOutPanel
    Friend SetUpCompleted As Boolean = False

    Public Shared Function GetInstance() As OptOutPanel
        If panelInstance Is Nothing Then
            panelInstance = New OptOutPanel()
        End If
        Return panelInstance
    End Function

    Private Sub OptOutPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Text = "Analog Input Interface Selection"
        MyBase.ExececuteMethodButton.Visible = False

        InitializeUserControls()
        MyBase.ResumeLayout()
        MyBase.Update()
        UpdateParameters()
        SetUpCompleted = True

    End Sub

    Private Sub InitializeUserControls()

        MyBase.MethodNameLabel.Text = ""
        MyBase.MethodNameLabel.Visible = False

        ' The list is filled only while empty, so loading the panel again does not duplicate the
        ' four range entries.
        If Me.cmbOptOut2.Items.Count = 0 Then
            Me.cmbOptOut2.Items.AddRange({"0-5 Vdc", "0-10 Vdc", "1-5 Vdc", "4-20 mA"})
            Me.cmbOptOut2.SelectedItem = "0-5 Vdc"
        End If

    End Sub

    Private Sub cmbOptOut1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub cmbOptOut2_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As EventArgs) Handles cmbOptOut2.SelectionChangeCommitted
        ' "D" remains only when nothing is selected (index -1); each of indices 0 to 3 maps to its
        ' own digit, e.g. "4-20 mA" at index 3 queues "ai,m,3".
        Dim NewStrSetting As String = "D"
        Select Case cmbOptOut2.SelectedIndex
            Case 0
                NewStrSetting = "0"
            Case 1
                NewStrSetting = "1"
            Case 2
                NewStrSetting = "2"
            Case 3
                NewStrSetting = "3"
        End Select
        ' Picking the range the device already reports queues nothing.
        If allGiDevices(MainForm.CurDevInd).DigOptOut2 <> NewStrSetting Then
            SendComandToTxQueue("ai,m," & NewStrSetting)
        End If
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    Private Sub ExececuteMethodButton_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Leave
        ExececuteMethodButton.Visible = True
    End Sub

    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        ' Minimum, Maximum and Value are all 1, so the bar shows as full while the queries are
        ' queued.
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 1
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1

        SendComandToTxQueue("ai,m")
        SendComandToTxQueue("ai,d")
        SendComandToTxQueue("ai,b")

    End Sub

    Private Sub NumericUpDown1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown1.ValueChanged
        ' The stored damping is converted with CInt before comparing, so a stored "5" with the
        ' control at 5 sends nothing.
        If CInt(allGiDevices(MainForm.CurDevInd).AnalogInputDamping) <> NumericUpDown1.Value Then
            SendComandToTxQueue("ai,d," & NumericUpDown1.Value)
        End If
    End Sub

    Private Sub txtAI_DeadBand_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAI_DeadBand.KeyPress
        Dim iKeyCode As Integer = Asc(e.KeyChar)
        Dim strSend As String
        Dim dTemp As Double
        Dim SetPointCharacters = Chr(iKeyCode)
        ' Digits, backspace (8) and dot (46) reach the text box unchanged, Enter (13) submits, and
        ' any other key is set to 0 and swallowed below.
        If IsNumeric(SetPointCharacters) = False And iKeyCode <> 8 And iKeyCode <> 46 Then   'test for numeric, backspace and dot
            If iKeyCode = 13 Then
                ' Val reads the leading number, so "1.5" is sent as "ai,b,1.5"; a value outside 0
                ' to 2 is not sent.
                dTemp = Val(txtAI_DeadBand.Text)
                If dTemp >= 0 And dTemp <= 2.0 Then
                    strSend = dTemp.ToString(System.Globalization.CultureInfo.InvariantCulture)
                    ComPorts.SendComandToTxQueue("ai,b," & strSend)
                    Return
                End If
            Else                 'disable if not numeric
                iKeyCode = 0
            End If
        End If

        If iKeyCode = 0 Then
            e.Handled = True
        End If
    End Sub


End Class
