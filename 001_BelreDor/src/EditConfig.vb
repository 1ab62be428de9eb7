''' <summary>
''' Edits the active user gas table header, in the way of EditPGT: txtBoxes2(0) and (1) hold the
''' meter serial and model numbers (addresses 1 and 2), txtBoxes(k) holds address 300 + k. Load
''' reads them with "mr", Save writes the editable ones back with "mw", one command per Timer1 tick.
''' </summary>
Public Class EditConfig

    Friend ReadyToReadEE As Boolean = False
    Friend txtBoxes(12) As TextBox
    Friend txtBoxes2(1) As TextBox
    ''' <summary>
    ''' Row k describes address 300 + k. Rows without a name are shown read-only and not written.
    ''' </summary>
    Private ReadOnly RowDescr() As String = {"Fluid Name", "Full Scale Range", "", "", "STD Density", "Calibration Fluid", "Rescaled By", "", "Calibration Date", "Calibration Due Date", "K-Factor", "SC Temperature", ""}
    Private Cmds As New List(Of String)
    Private CmdInd As Integer
    Private Saving As Boolean

    Private Sub EditConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim lbl As Label
        ' The rows are built only on the first load; Close keeps the instance.
        If txtBoxes(0) Is Nothing Then
            TableLayoutPanel2.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single
            TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single
            For k As Integer = 0 To 1
                lbl = New Label() : lbl.Size = New Size(30, 20) : lbl.Text = CStr(k + 1) : TableLayoutPanel2.Controls.Add(lbl, 0, k)
                lbl = New Label() : lbl.Size = New Size(150, 20) : lbl.Text = If(k = 0, "Meter Serial Number", "Meter Model Number") : TableLayoutPanel2.Controls.Add(lbl, 1, k)
                txtBoxes2(k) = New TextBox() : txtBoxes2(k).Size = New Size(210, 20) : txtBoxes2(k).MaxLength = 19 : TableLayoutPanel2.Controls.Add(txtBoxes2(k), 2, k)
            Next
            For k As Integer = 0 To 12
                lbl = New Label() : lbl.Size = New Size(30, 20) : lbl.Text = CStr(300 + k) : TableLayoutPanel1.Controls.Add(lbl, 0, k)
                lbl = New Label() : lbl.Size = New Size(150, 20) : lbl.Text = If(RowDescr(k) = "", "(Reserved)", RowDescr(k)) : TableLayoutPanel1.Controls.Add(lbl, 1, k)
                txtBoxes(k) = New TextBox() : txtBoxes(k).Size = New Size(210, 20) : txtBoxes(k).MaxLength = 19
                txtBoxes(k).ReadOnly = (RowDescr(k) = "")
                TableLayoutPanel1.Controls.Add(txtBoxes(k), 2, k)
            Next
        End If
        Me.Text = "Edit User Gas Table #" & allGiDevices(MainForm.CurDevInd).UserGasTableNumber & " Configuration Parameters"
        ' The flag is set before the reads are queued, on every load.
        ReadyToReadEE = True
        Cmds.Clear()
        Cmds.Add("mr,1")
        Cmds.Add("mr,2")
        For k As Integer = 0 To 12
            Cmds.Add("mr," & CStr(300 + k))
        Next
        RunCommands(False)
    End Sub

    Private Sub RunCommands(ByVal ForSave As Boolean)
        Saving = ForSave
        CmdInd = 0
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = Cmds.Count
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
        Button2.Enabled = False
        Timer1.Interval = 200
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        If CmdInd < Cmds.Count Then
            ' A full transmit queue refuses the command; it is tried again on the next tick.
            If ComPorts.SendComandToTxQueue(Cmds(CmdInd)) Then
                CmdInd += 1
                ProgressBar1.PerformStep()
            End If
            Timer1.Start()
        Else
            ProgressBar1.Visible = False
            Button2.Enabled = True
            If Saving Then
                ReadyToReadEE = False
                MessageBox.Show("User Gas Table Configuration Parameters have been Up Loaded to the EEPROM." & vbCrLf & "Click [OK] to continue.", "System Monitor")
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Save: serial and model number, then the EEPROM is opened and the named header addresses are
    ''' written, then it is closed again.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Cmds.Clear()
        Cmds.Add("mw,1," & txtBoxes2(0).Text)
        Cmds.Add("mw,2," & txtBoxes2(1).Text)
        Cmds.Add("write,9,19870707")
        For k As Integer = 0 To 12
            If Not txtBoxes(k).ReadOnly Then Cmds.Add("mw," & CStr(300 + k) & "," & txtBoxes(k).Text)
        Next
        Cmds.Add("write,9,0")
        Cmds.Add("di")
        RunCommands(True)
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Timer1.Stop()
        ' A save stopped part way leaves the EEPROM open; close it again.
        If Saving And CmdInd > 0 Then ComPorts.SendComandToTxQueue("write,9,0")
        ProgressBar1.Visible = False
        Button2.Enabled = True
        ReadyToReadEE = False
        Me.Close()
    End Sub
End Class
