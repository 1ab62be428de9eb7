''' <summary>
''' Live diagnostic table. While FormCompLoaded is set, Process_F_Message writes the "f" reply
''' into lblDescr(0) and Process_READ_Message writes the reply to "read,j" into lblDescr(j + 1)
''' (j = 0 to 11) and lblDescr(13) (j = 13), and shows the valve mode of "read,14" in the radio
''' buttons. Timer1 queues one of these commands per tick.
''' </summary>
Public Class Diagnostic
    Friend FormCompLoaded As Boolean = False
    Friend lblDescr(13) As Label
    Private labels(13) As Label
    ''' <summary>
    ''' The poll cycle; row k of the table shows the reply to Commands(k). "read,12" fills no row.
    ''' </summary>
    Private ReadOnly Commands() As String = {"f", "read,0", "read,1", "read,2", "read,3", "read,4", "read,5", "read,6", "read,7", "read,8", "read,9", "read,10", "read,11", "read,13", "read,14"}
    Private ReadOnly Descr() As String = {"Flow (mass, volume)", "read,0 ADC0 (channel, counts)", "read,1 Analog Input", "read,2", "read,3", "read,4", "read,5", "read,6 AP Sensor Counts", "read,7 Zero Reading", "read,8 GST Counts, Gas Temp. K", "read,9", "read,10", "read,11", "read,13 Component Temperature"}
    Private CmdInd As Integer

    Private Sub Diagnostic_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Rows are built once; the instance is kept between shows.
        If lblDescr(0) Is Nothing Then
            TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single
            For i As Integer = 0 To 13
                labels(i) = New Label() : labels(i).Size = New Size(190, 20) : labels(i).TextAlign = ContentAlignment.MiddleLeft
                labels(i).Text = Descr(i) : TableLayoutPanel1.Controls.Add(labels(i), 0, i)
                lblDescr(i) = New Label() : lblDescr(i).Size = New Size(210, 20) : lblDescr(i).TextAlign = ContentAlignment.MiddleLeft
                lblDescr(i).BackColor = Color.Beige : TableLayoutPanel1.Controls.Add(lblDescr(i), 1, i)
            Next
        End If
        For i As Integer = 0 To 13
            lblDescr(i).Text = ""
        Next
        CmdInd = 0
        FormCompLoaded = True
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' A full transmit queue refuses the command; it is tried again on the next tick.
        If ComPorts.SendComandToTxQueue(Commands(CmdInd)) Then
            CmdInd = (CmdInd + 1) Mod Commands.Length
        End If
    End Sub

    Private Sub Diagnostic_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Stop()
        FormCompLoaded = False
    End Sub
End Class
