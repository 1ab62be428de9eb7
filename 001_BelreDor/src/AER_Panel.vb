''' <summary>
''' Shows a 14-row table of alarm event register bits, where row i stands for bit i (labelled 0–9
''' then A–D). Each row has a description, a status label preset to "O", and two check boxes: one
''' for the mask register and one for the latch register. Reads are requested by queueing "ae",
''' "ae,m" and "ae,l" through SendComandToTxQueue. This happens on load, on Reset and on Update, and
''' polling repeats "ae" on Timer1 while CheckBox1 is checked. Button1 rebuilds each register from
''' its check boxes and queues a write only when the value differs from the hex string stored on
''' allGiDevices(MainForm.CurDevInd). One shared instance is handed out by GetInstance, and the
''' Friend arrays are reachable from the rest of the assembly.
''' </summary>
Public Class AER_Panel
    Inherits TaskPanelBase

    ''' <summary>
    ''' Created on the first GetInstance call and returned on every later one; the public
    ''' constructor still allows separate instances that this field does not track.
    ''' </summary>
    Public Shared panelInstance As AER_Panel
    ''' <summary>
    ''' Becomes True only at the end of Load, after the controls are built and the three read
    ''' commands are queued.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False
    ''' <summary>
    ''' Declared with upper bound 16, so each array has 17 slots, but only indexes 0 to 13 are
    ''' filled; slots 14 to 16 stay Nothing and must not be touched by loops.
    ''' </summary>
    Dim labels(16) As Label
    Dim lblDescr(16) As Label
    Friend Ulabels(16) As Label
    Friend chkMask(16) As CheckBox
    Friend chkLatch(16) As CheckBox
    ''' <summary>
    ''' Guards InitializeUserControls so the table is filled only once, even if Load runs again on
    ''' the shared instance.
    ''' </summary>
    Friend FormCompLoaded As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Lazy creation: the first call builds the panel, and later calls return that same object.
    ''' </summary>
    Public Shared Function GetInstance() As AER_Panel
        If panelInstance Is Nothing Then
            panelInstance = New AER_Panel
        End If
        Return panelInstance
    End Function

    ''' <summary>
    ''' Layout is suspended while controls are added, then resumed and painted before the reads are
    ''' queued. This lets the table appear before any device traffic starts.
    ''' </summary>
    Private Sub AER_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        GroupBox2.Text = "Alarm Events Registers"
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        UpdateParameters()
        SetUpCompleted = True
    End Sub
    
    ''' <summary>
    ''' Leaving the panel ends polling. Unchecking CheckBox1 also raises CheckedChanged, which stops
    ''' Timer1 again; that second stop has no further effect.
    ''' </summary>
    Private Sub FindDirectories_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        Timer1.Stop()
        CheckBox1.Checked = False
    End Sub

    ''' <summary>
    ''' The timer is stopped before queueing and restarted afterwards, so each interval is counted
    ''' from after the "ae" command was queued and a slow queue call cannot stack ticks.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        SendComandToTxQueue("ae")
        Timer1.Start()
    End Sub

    ''' <summary>
    ''' Fills TableLayoutPanel1 by column: 0 is the bit index, 1 the description, 2 the status, 3
    ''' the mask check box and 4 the latch check box. The row number equals the bit number used by
    ''' Button1.
    ''' </summary>
    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
        '
        If FormCompLoaded = False Then
            TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single
            ' Index labels show the bit number as a hex digit, so row 10 reads "A" and row 13
            ' reads "D".
            labels(0) = New Label
            labels(0).Size = New System.Drawing.Size(30, 18)
            labels(0).TextAlign = ContentAlignment.MiddleLeft
            labels(0).Text = "0"
            TableLayoutPanel1.Controls.Add(labels(0), 0, 0)

            labels(1) = New Label
            labels(1).Size = New System.Drawing.Size(30, 18)
            labels(1).TextAlign = ContentAlignment.MiddleLeft
            labels(1).Text = "1"
            TableLayoutPanel1.Controls.Add(labels(1), 0, 1)

            labels(2) = New Label
            labels(2).Size = New System.Drawing.Size(30, 18)
            labels(2).TextAlign = ContentAlignment.MiddleLeft
            labels(2).Text = "2"
            TableLayoutPanel1.Controls.Add(labels(2), 0, 2)

            labels(3) = New Label
            labels(3).Size = New System.Drawing.Size(30, 18)
            labels(3).TextAlign = ContentAlignment.MiddleLeft
            labels(3).Text = "3"
            TableLayoutPanel1.Controls.Add(labels(3), 0, 3)

            ' Labels without an explicit Size keep the default Label size; the table cell controls
            ' where they sit.
            labels(4) = New Label
            labels(4).TextAlign = ContentAlignment.MiddleLeft
            labels(4).Text = "4"
            TableLayoutPanel1.Controls.Add(labels(4), 0, 4)

            labels(5) = New Label
            labels(5).TextAlign = ContentAlignment.MiddleLeft
            labels(5).Text = "5"
            TableLayoutPanel1.Controls.Add(labels(5), 0, 5)

            labels(6) = New Label
            labels(6).TextAlign = ContentAlignment.MiddleLeft
            labels(6).Text = "6"
            TableLayoutPanel1.Controls.Add(labels(6), 0, 6)

            labels(7) = New Label
            labels(7).TextAlign = ContentAlignment.MiddleLeft
            labels(7).Text = "7"
            TableLayoutPanel1.Controls.Add(labels(7), 0, 7)

            labels(8) = New Label
            labels(8).TextAlign = ContentAlignment.MiddleLeft
            labels(8).Text = "8"
            TableLayoutPanel1.Controls.Add(labels(8), 0, 8)

            labels(9) = New Label
            labels(9).Size = New System.Drawing.Size(30, 18)
            labels(9).TextAlign = ContentAlignment.MiddleLeft
            labels(9).Text = "9"
            TableLayoutPanel1.Controls.Add(labels(9), 0, 9)

            labels(10) = New Label
            labels(10).Size = New System.Drawing.Size(30, 18)
            labels(10).TextAlign = ContentAlignment.MiddleLeft
            labels(10).Text = "A"
            TableLayoutPanel1.Controls.Add(labels(10), 0, 10)

            labels(11) = New Label
            labels(11).TextAlign = ContentAlignment.MiddleLeft
            labels(11).Text = "B"
            TableLayoutPanel1.Controls.Add(labels(11), 0, 11)

            labels(12) = New Label
            labels(12).TextAlign = ContentAlignment.MiddleLeft
            labels(12).Text = "C"
            TableLayoutPanel1.Controls.Add(labels(12), 0, 12)

            labels(13) = New Label
            labels(13).TextAlign = ContentAlignment.MiddleLeft
            labels(13).Text = "D"
            TableLayoutPanel1.Controls.Add(labels(13), 0, 13)


            ' Description text for each bit; the three "between H and L Limits" rows get width 150
            ' instead of 140 to fit their longer text.
            lblDescr(0) = New Label
            lblDescr(0).Size = New System.Drawing.Size(140, 18)
            lblDescr(0).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(0).Text = "High Flow Alarm"
            TableLayoutPanel1.Controls.Add(lblDescr(0), 1, 0)

            lblDescr(1) = New Label
            lblDescr(1).Size = New System.Drawing.Size(140, 18)
            lblDescr(1).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(1).Text = "Low Flow Alarm"
            TableLayoutPanel1.Controls.Add(lblDescr(1), 1, 1)

            lblDescr(2) = New Label
            lblDescr(2).Size = New System.Drawing.Size(150, 18)
            lblDescr(2).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(2).Text = "Flow between H and L Limits"
            TableLayoutPanel1.Controls.Add(lblDescr(2), 1, 2)

            lblDescr(3) = New Label
            lblDescr(3).Size = New System.Drawing.Size(140, 18)
            lblDescr(3).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(3).Text = "Totalizer#1 > Limith"
            TableLayoutPanel1.Controls.Add(lblDescr(3), 1, 3)

            lblDescr(4) = New Label
            lblDescr(4).Size = New System.Drawing.Size(140, 18)
            lblDescr(4).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(4).Text = "Totalizer#2 > Limith"
            TableLayoutPanel1.Controls.Add(lblDescr(4), 1, 4)

            lblDescr(5) = New Label
            lblDescr(5).Size = New System.Drawing.Size(140, 18)
            lblDescr(5).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(5).Text = "High Pres. Alarm"
            TableLayoutPanel1.Controls.Add(lblDescr(5), 1, 5)

            lblDescr(6) = New Label
            lblDescr(6).Size = New System.Drawing.Size(140, 18)
            lblDescr(6).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(6).Text = "Low Pres. Alarm"
            TableLayoutPanel1.Controls.Add(lblDescr(6), 1, 6)

            lblDescr(7) = New Label
            lblDescr(7).Size = New System.Drawing.Size(150, 18)
            lblDescr(7).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(7).Text = "Pres. between H and L Limits"
            TableLayoutPanel1.Controls.Add(lblDescr(7), 1, 7)

            lblDescr(8) = New Label
            lblDescr(8).Size = New System.Drawing.Size(140, 18)
            lblDescr(8).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(8).Text = "High Temp. Alarm"
            TableLayoutPanel1.Controls.Add(lblDescr(8), 1, 8)

            lblDescr(9) = New Label
            lblDescr(9).Size = New System.Drawing.Size(140, 18)
            lblDescr(9).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(9).Text = "Low Temp. Alarm"
            TableLayoutPanel1.Controls.Add(lblDescr(9), 1, 9)

            lblDescr(10) = New Label
            lblDescr(10).Size = New System.Drawing.Size(150, 18)
            lblDescr(10).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(10).Text = "Temp. between H and L Limits"
            TableLayoutPanel1.Controls.Add(lblDescr(10), 1, 10)

            lblDescr(11) = New Label
            lblDescr(11).Size = New System.Drawing.Size(140, 18)
            lblDescr(11).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(11).Text = "Pulse Output Queue > Limit"
            TableLayoutPanel1.Controls.Add(lblDescr(11), 1, 11)

            lblDescr(12) = New Label
            lblDescr(12).Size = New System.Drawing.Size(140, 18)
            lblDescr(12).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(12).Text = "Password Event"
            TableLayoutPanel1.Controls.Add(lblDescr(12), 1, 12)

            lblDescr(13) = New Label
            lblDescr(13).Size = New System.Drawing.Size(140, 18)
            lblDescr(13).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(13).Text = "Power On Event"
            TableLayoutPanel1.Controls.Add(lblDescr(13), 1, 13)


            ' Status labels start as "O"; this file never changes them after creation, and they
            ' are Friend so code elsewhere in the assembly can reach them.
            Ulabels(0) = New Label
            Ulabels(0).Size = New System.Drawing.Size(30, 18)
            Ulabels(0).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(0).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(0), 2, 0)

            Ulabels(1) = New Label
            Ulabels(1).Size = New System.Drawing.Size(30, 18)
            Ulabels(1).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(1).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(1), 2, 1)

            Ulabels(2) = New Label
            Ulabels(2).Size = New System.Drawing.Size(30, 18)
            Ulabels(2).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(2).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(2), 2, 2)

            Ulabels(3) = New Label
            Ulabels(3).Size = New System.Drawing.Size(30, 18)
            Ulabels(3).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(3).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(3), 2, 3)

            Ulabels(4) = New Label
            Ulabels(4).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(4).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(4), 2, 4)

            Ulabels(5) = New Label
            Ulabels(5).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(5).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(5), 2, 5)

            Ulabels(6) = New Label
            Ulabels(6).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(6).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(6), 2, 6)

            Ulabels(7) = New Label
            Ulabels(7).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(7).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(7), 2, 7)

            Ulabels(8) = New Label
            Ulabels(8).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(8).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(8), 2, 8)

            Ulabels(9) = New Label
            Ulabels(9).Size = New System.Drawing.Size(30, 18)
            Ulabels(9).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(9).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(9), 2, 9)

            Ulabels(10) = New Label
            Ulabels(10).Size = New System.Drawing.Size(30, 18)
            Ulabels(10).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(10).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(10), 2, 10)

            Ulabels(11) = New Label
            Ulabels(11).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(11).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(11), 2, 11)

            Ulabels(12) = New Label
            Ulabels(12).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(12).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(12), 2, 12)

            Ulabels(13) = New Label
            Ulabels(13).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(13).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(13), 2, 13)

            ' The Byte loop variable serves as both the array index and the table row, so the
            ' range 0 to 13 must match the 14 rows built above.
            For i As Byte = 0 To 13
                chkMask(i) = New CheckBox
                ' Starts unchecked; nothing in this file loads the device's current mask or latch
                ' state into these boxes.
                chkMask(i).Checked = False
                TableLayoutPanel1.Controls.Add(chkMask(i), 3, i)
            Next i

            For i As Byte = 0 To 13
                chkLatch(i) = New CheckBox
                chkLatch(i).Checked = False
                TableLayoutPanel1.Controls.Add(chkLatch(i), 4, i)
            Next i
            ' Polling is off when the panel first appears; setting False on an already unchecked
            ' box raises no CheckedChanged.
            CheckBox1.Checked = False
            '----------Define Labes and ... in the TableLayoutPanel-------------------- 
            FormCompLoaded = True
        End If
    End Sub
   
    ''' <summary>
    ''' Reset re-reads the device, so on-screen edits are replaced by whatever the queued "ae",
    ''' "ae,m" and "ae,l" replies produce.
    ''' </summary>
    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click

        UpdateParameters()
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click

    End Sub

    ''' <summary>
    ''' The progress bar is set to range 1 to 3 with step 1 and starts at 1, alongside three queued
    ''' commands; nothing here advances it.
    ''' </summary>
    Private Sub UpdateParameters()
        ' Resets all parameters on AER_Panel to values read from ComPorts.allGiDevices(MainForm.CurDevInd)
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 3
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        ' Commands are queued in the order status, mask, latch.
        SendComandToTxQueue("ae")
        SendComandToTxQueue("ae,m")
        SendComandToTxQueue("ae,l") ' Any command to Gino must be pass via TxQueue
    End Sub

    ''' <summary>
    ''' Queues the same three reads as UpdateParameters but leaves the progress bar untouched.
    ''' </summary>
    Private Sub cmdUpdate_Click(sender As Object, e As System.EventArgs) Handles cmdUpdate.Click
        SendComandToTxQueue("ae")
        SendComandToTxQueue("ae,m")
        SendComandToTxQueue("ae,l") ' Any command to Gino must be pass via TxQueue
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Queues "ae,r" on its own, with no read-back afterwards.
        SendComandToTxQueue("ae,r")
    End Sub

    ''' <summary>
    ''' Builds the mask and then the latch value as 14-bit integers from the check boxes, and queues
    ''' a write for each register whose value changed.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim BitValu As Integer
        Dim SHvalu As String
        Dim i As Integer
        Dim Ssring As String
        Dim VWind As Integer = 0

        i = 0
        ' Each checked box i sets bit i. For example, boxes 0, 3 and 10 checked give 1 + 8 + 1024
        ' = 1033, which is &H409.
        For i = 0 To 13
            If chkMask(i).Checked = True Then
                BitValu = 1 << i
            Else
                BitValu = 0
            End If
            VWind = BitValu Or VWind
        Next
        ' The stored register is a hex string; prefixing "&H" lets CInt parse it as hex. A write
        ' is queued only when the new value differs.
        If VWind <> CInt("&H" + allGiDevices(MainForm.CurDevInd).AlarmEventsMaskRegister) Then
            ' Hex returns uppercase digits without leading zeros, so the branches pad to four
            ' digits. 1033 gives "409", which becomes "0x0409"; 0 gives "0", which becomes
            ' "0x0000". With only bits 0 to 13, the largest value is &H3FFF, so the final branch
            ' covers four digits.
            Ssring = Hex(VWind)
            If Len(Ssring) = 0 Then
                SHvalu = "0x0000"
            ElseIf Len(Ssring) = 1 Then
                SHvalu = "0x000" + Ssring
            ElseIf Len(Ssring) = 2 Then
                SHvalu = "0x00" + Ssring
            ElseIf Len(Ssring) = 3 Then
                SHvalu = "0x0" + Ssring
            Else
                SHvalu = "0x" + Ssring
            End If
            ' Write command format is "ae,m," followed by the 0x-prefixed four-digit hex value.
            SendComandToTxQueue("ae,m," + SHvalu)
        End If

        ' Must be cleared before the latch pass; otherwise mask bits would be ORed into the latch
        ' value.
        VWind = 0
        For i = 0 To 13
            If chkLatch(i).Checked = True Then
                BitValu = 1 << i
            Else
                BitValu = 0
            End If
            VWind = BitValu Or VWind
        Next
        ' Same comparison as for the mask, made against the stored latch register string.
        If VWind <> CInt("&H" + allGiDevices(MainForm.CurDevInd).AlarmEventsLatchRegister) Then
            Ssring = Hex(VWind)
            If Len(Ssring) = 0 Then
                SHvalu = "0x0000"
            ElseIf Len(Ssring) = 1 Then
                SHvalu = "0x000" + Ssring
            ElseIf Len(Ssring) = 2 Then
                SHvalu = "0x00" + Ssring
            ElseIf Len(Ssring) = 3 Then
                SHvalu = "0x0" + Ssring
            Else
                SHvalu = "0x" + Ssring
            End If
            ' Latch write uses the same "0xHHHH" form as the mask write.
            SendComandToTxQueue("ae,l," + SHvalu)
        End If
    End Sub

    ''' <summary>
    ''' CheckBox1 alone turns polling on and off; Timer1_Tick keeps it running by restarting itself
    ''' after each tick.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then Timer1.Start() Else Timer1.Stop()
    End Sub
End Class
