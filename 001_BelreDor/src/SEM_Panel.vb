''' <summary>
''' A Windows Forms panel that shows sixteen diagnostic event bits as a grid, and lets the user
''' read, reset, mask and latch them by queueing short text commands through SendComandToTxQueue.
''' GetInstance hands out one shared panel. On Load it builds the grid once, leaves polling off and
''' queues the three reads "de", "de,m" and "de,l". cmdSet packs the mask and latch checkboxes into
''' 16-bit values and sends only the registers whose packed value differs from the hex text stored
''' on the current entry of allGiDevices. CheckBox1 switches a timer that queues "de" on each tick,
''' and leaving the panel switches polling off again.
''' </summary>
Public Class SEM_Panel
    Inherits BelreDor.TaskPanelBase
    ''' <summary>
    ''' Set True only as the last step of Load, after the grid is built and the reads are queued;
    ''' nothing in this class reads it.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False
    ''' <summary>
    ''' Backing field for GetInstance; being Public and Shared, other code can also read it or
    ''' overwrite it directly.
    ''' </summary>
    Public Shared panelInstance As SEM_Panel

    ''' <summary>
    ''' Each of these arrays is declared with upper bound 16, so it has 17 slots; only indexes 0 to
    ''' 15 are filled, one per bit, and slot 16 stays Nothing.
    ''' </summary>
    Private labels(16) As Label
    Private lblDescr(16) As Label
    ''' <summary>
    ''' Column 2 status labels, each starting as "O"; Friend so other code in the assembly can reach
    ''' them by bit index.
    ''' </summary>
    Friend Ulabels(16) As Label
    ''' <summary>
    ''' chkMask(i) and chkLatch(i) stand for bit i of the mask and latch values that cmdSet builds.
    ''' </summary>
    Friend chkMask(16) As CheckBox
    Friend chkLatch(16) As CheckBox
    ''' <summary>
    ''' Makes InitializeUserControls add its controls only on the first call, so a repeated Load
    ''' does not add a second set to TableLayoutPanel1.
    ''' </summary>
    Friend FormCompLoaded As Boolean = False

    ''' <summary>
    ''' Creates the panel on the first call and returns that same object on every later call.
    ''' </summary>
    Public Shared Function GetInstance() As SEM_Panel
        If panelInstance Is Nothing Then
            panelInstance = New SEM_Panel
        End If
        Return panelInstance
    End Function

    ''' <summary>
    ''' Order matters: the grid must exist before UpdateParameters, and polling is forced off before
    ''' any read is queued.
    ''' </summary>
    Private Sub SEM_Panel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Layout is suspended while 80 controls are added, so the table lays them out once at
        ' ResumeLayout rather than after each Add.
        Me.SuspendLayout()
        GroupBox2.Text = "Diagnostic Events Registers"
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        Timer1.Stop()
        ' Clearing CheckBox1 raises CheckedChanged only if it was checked; Timer1 has already been
        ' stopped directly on the line before.
        CheckBox1.Checked = False
        UpdateParameters()
        SetUpCompleted = True
    End Sub

    ''' <summary>
    ''' Builds a 5-column by 16-row grid in which row i is bit i: hex digit, description, status,
    ''' mask checkbox and latch checkbox.
    ''' </summary>
    Private Sub InitializeUserControls()
        ' The method-name label is blanked and hidden for this panel.
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False

        If FormCompLoaded = False Then
            ' Column 0 shows the bit number as one hex digit, so row 10 shows "A" and row 15 shows
            ' "F".
            labels(0) = New Label
            labels(0).Size = New System.Drawing.Size(30, 15)
            labels(0).TextAlign = ContentAlignment.MiddleLeft
            labels(0).Text = "0"
            TableLayoutPanel1.Controls.Add(labels(0), 0, 0)

            labels(1) = New Label
            labels(1).Size = New System.Drawing.Size(30, 15)
            labels(1).TextAlign = ContentAlignment.MiddleLeft
            labels(1).Text = "1"
            TableLayoutPanel1.Controls.Add(labels(1), 0, 1)

            labels(2) = New Label
            labels(2).Size = New System.Drawing.Size(30, 15)
            labels(2).TextAlign = ContentAlignment.MiddleLeft
            labels(2).Text = "2"
            TableLayoutPanel1.Controls.Add(labels(2), 0, 2)

            labels(3) = New Label
            labels(3).Size = New System.Drawing.Size(30, 15)
            labels(3).TextAlign = ContentAlignment.MiddleLeft
            labels(3).Text = "3"
            TableLayoutPanel1.Controls.Add(labels(3), 0, 3)

            labels(4) = New Label
            labels(4).Size = New System.Drawing.Size(30, 15)
            labels(4).TextAlign = ContentAlignment.MiddleLeft
            labels(4).Text = "4"
            TableLayoutPanel1.Controls.Add(labels(4), 0, 4)

            labels(5) = New Label
            labels(5).Size = New System.Drawing.Size(30, 15)
            labels(5).TextAlign = ContentAlignment.MiddleLeft
            labels(5).Text = "5"
            TableLayoutPanel1.Controls.Add(labels(5), 0, 5)

            labels(6) = New Label
            labels(6).Size = New System.Drawing.Size(30, 15)
            labels(6).TextAlign = ContentAlignment.MiddleLeft
            labels(6).Text = "6"
            TableLayoutPanel1.Controls.Add(labels(6), 0, 6)

            labels(7) = New Label
            labels(7).Size = New System.Drawing.Size(30, 15)
            labels(7).TextAlign = ContentAlignment.MiddleLeft
            labels(7).Text = "7"
            TableLayoutPanel1.Controls.Add(labels(7), 0, 7)

            labels(8) = New Label
            labels(8).Size = New System.Drawing.Size(30, 15)
            labels(8).TextAlign = ContentAlignment.MiddleLeft
            labels(8).Text = "8"
            TableLayoutPanel1.Controls.Add(labels(8), 0, 8)

            labels(9) = New Label
            labels(9).Size = New System.Drawing.Size(30, 15)
            labels(9).TextAlign = ContentAlignment.MiddleLeft
            labels(9).Text = "9"
            TableLayoutPanel1.Controls.Add(labels(9), 0, 9)

            labels(10) = New Label
            labels(10).Size = New System.Drawing.Size(30, 15)
            labels(10).TextAlign = ContentAlignment.MiddleLeft
            labels(10).Text = "A"
            TableLayoutPanel1.Controls.Add(labels(10), 0, 10)

            ' Rows 11 to 15 of column 0 get no explicit Size, so they keep the Label default size.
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

            labels(14) = New Label
            labels(14).TextAlign = ContentAlignment.MiddleLeft
            labels(14).Text = "E"
            TableLayoutPanel1.Controls.Add(labels(14), 0, 14)

            labels(15) = New Label
            labels(15).TextAlign = ContentAlignment.MiddleLeft
            labels(15).Text = "F"
            TableLayoutPanel1.Controls.Add(labels(15), 0, 15)

            ' Column 1 holds the fixed text describing each bit. Widths vary by row (130 to 200)
            ' and are not derived from the text.
            lblDescr(0) = New Label
            lblDescr(0).Size = New System.Drawing.Size(140, 15)
            lblDescr(0).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(0).Text = "CPU Temp. High"
            TableLayoutPanel1.Controls.Add(lblDescr(0), 1, 0)

            lblDescr(1) = New Label
            lblDescr(1).Size = New System.Drawing.Size(200, 15)
            lblDescr(1).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(1).Text = "DP EE Init. Error"
            TableLayoutPanel1.Controls.Add(lblDescr(1), 1, 1)

            lblDescr(2) = New Label
            lblDescr(2).Size = New System.Drawing.Size(150, 15)
            lblDescr(2).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(2).Text = "AP EE Init. Error"
            TableLayoutPanel1.Controls.Add(lblDescr(2), 1, 2)

            lblDescr(3) = New Label
            lblDescr(3).Size = New System.Drawing.Size(150, 15)
            lblDescr(3).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(3).Text = "2.5V Reference Out of Range"
            TableLayoutPanel1.Controls.Add(lblDescr(3), 1, 3)

            lblDescr(4) = New Label
            lblDescr(4).Size = New System.Drawing.Size(150, 15)
            lblDescr(4).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(4).Text = "Flow Above Limit"
            TableLayoutPanel1.Controls.Add(lblDescr(4), 1, 4)

            lblDescr(5) = New Label
            lblDescr(5).Size = New System.Drawing.Size(140, 15)
            lblDescr(5).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(5).Text = "AP Out of Range"
            TableLayoutPanel1.Controls.Add(lblDescr(5), 1, 5)

            lblDescr(6) = New Label
            lblDescr(6).Size = New System.Drawing.Size(150, 15)
            lblDescr(6).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(6).Text = "Gas Temp. Out of Range"
            TableLayoutPanel1.Controls.Add(lblDescr(6), 1, 6)

            lblDescr(7) = New Label
            lblDescr(7).Size = New System.Drawing.Size(150, 15)
            lblDescr(7).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(7).Text = "Analog Output Alarm"
            TableLayoutPanel1.Controls.Add(lblDescr(7), 1, 7)

            lblDescr(8) = New Label
            lblDescr(8).Size = New System.Drawing.Size(150, 15)
            lblDescr(8).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(8).Text = "UART Communication Error"
            TableLayoutPanel1.Controls.Add(lblDescr(8), 1, 8)

            lblDescr(9) = New Label
            lblDescr(9).Size = New System.Drawing.Size(150, 15)
            lblDescr(9).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(9).Text = "ModBus Interface Error"
            TableLayoutPanel1.Controls.Add(lblDescr(9), 1, 9)

            lblDescr(10) = New Label
            lblDescr(10).Size = New System.Drawing.Size(140, 15)
            lblDescr(10).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(10).Text = "EEPROM Failure"
            TableLayoutPanel1.Controls.Add(lblDescr(10), 1, 10)

            lblDescr(11) = New Label
            lblDescr(11).Size = New System.Drawing.Size(150, 15)
            lblDescr(11).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(11).Text = "Flow Auto Zero Error"
            TableLayoutPanel1.Controls.Add(lblDescr(11), 1, 11)

            lblDescr(12) = New Label
            lblDescr(12).Size = New System.Drawing.Size(140, 15)
            lblDescr(12).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(12).Text = "AP Tare Failure"
            TableLayoutPanel1.Controls.Add(lblDescr(12), 1, 12)

            lblDescr(13) = New Label
            lblDescr(13).Size = New System.Drawing.Size(150, 15)
            lblDescr(13).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(13).Text = "DP Pressure Not Valid"
            TableLayoutPanel1.Controls.Add(lblDescr(13), 1, 13)

            lblDescr(14) = New Label
            lblDescr(14).Size = New System.Drawing.Size(150, 15)
            lblDescr(14).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(14).Text = "AP Pressure Not Valid"
            TableLayoutPanel1.Controls.Add(lblDescr(14), 1, 14)

            lblDescr(15) = New Label
            lblDescr(15).Size = New System.Drawing.Size(130, 15)
            lblDescr(15).TextAlign = ContentAlignment.MiddleLeft
            lblDescr(15).Text = "Fatal Error"
            TableLayoutPanel1.Controls.Add(lblDescr(15), 1, 15)

            ' Column 2 starts every status cell at "O"; some rows (4 to 8 and 11 to 15) keep the
            ' default Label size.
            Ulabels(0) = New Label
            Ulabels(0).Size = New System.Drawing.Size(30, 15)
            Ulabels(0).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(0).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(0), 2, 0)

            Ulabels(1) = New Label
            Ulabels(1).Size = New System.Drawing.Size(30, 15)
            Ulabels(1).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(1).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(1), 2, 1)

            Ulabels(2) = New Label
            Ulabels(2).Size = New System.Drawing.Size(30, 15)
            Ulabels(2).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(2).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(2), 2, 2)

            Ulabels(3) = New Label
            Ulabels(3).Size = New System.Drawing.Size(30, 15)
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
            Ulabels(9).Size = New System.Drawing.Size(30, 15)
            Ulabels(9).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(9).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(9), 2, 9)

            Ulabels(10) = New Label
            Ulabels(10).Size = New System.Drawing.Size(30, 15)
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

            Ulabels(14) = New Label
            Ulabels(14).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(14).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(14), 2, 14)

            Ulabels(15) = New Label
            Ulabels(15).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(15).Text = "O"
            TableLayoutPanel1.Controls.Add(Ulabels(15), 2, 15)

            ' Column 3 holds the mask checkboxes, all cleared; cmdSet later reads them back by the
            ' same index.
            For i = 0 To 15
                chkMask(i) = New CheckBox
                chkMask(i).Checked = False
                TableLayoutPanel1.Controls.Add(chkMask(i), 3, i)
            Next
            ' Column 4 holds the latch checkboxes, all cleared.
            For i = 0 To 15
                chkLatch(i) = New CheckBox
                chkLatch(i).Checked = False
                TableLayoutPanel1.Controls.Add(chkLatch(i), 4, i)
            Next
            ' Clearing CheckBox1 here keeps polling off even before Load reaches its own
            ' Timer1.Stop.
            CheckBox1.Checked = False
            FormCompLoaded = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the main form's progress bar with range 1 to 2 and value 1; nothing in this class
    ''' advances it.
    ''' </summary>
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 2
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        ' Queues the three reads in a fixed order: events, then mask ("m"), then latch ("l").
        SendComandToTxQueue("de")
        SendComandToTxQueue("de,m")
        SendComandToTxQueue("de,l")
    End Sub


    ''' <summary>
    ''' Queues the same three reads as UpdateParameters but leaves the progress bar untouched.
    ''' </summary>
    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        SendComandToTxQueue("de")
        SendComandToTxQueue("de,m")
        SendComandToTxQueue("de,l")
    End Sub

    ''' <summary>
    ''' Queues the single "de,r" command; the grid is not refreshed here, so a later read is needed
    ''' to see the result.
    ''' </summary>
    Private Sub cmdReset_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdReset.Click
        SendComandToTxQueue("de,r")
    End Sub

    ''' <summary>
    ''' Writes the mask, then the latch, each only if its packed value differs from what is stored
    ''' for the current device.
    ''' </summary>
    Private Sub cmdSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSet.Click
        Dim iBit As Integer
        Dim s As String
        Dim temp As Integer
        Dim hx As String
        Dim iMask As Integer = 0

        ' OR each checked box's bit into iMask, so ticking rows 0 and 10 gives 1 + 1024 = 1025
        ' (hex 401).
        For temp = 0 To 15
            If chkMask(temp).Checked = True Then
                iBit = 1 << temp
            Else
                iBit = 0
            End If
            iMask = iBit Or iMask
        Next
        ' The stored register text is parsed as hex by prefixing "&H": stored "0401" becomes 1025,
        ' matching the example above, so no command is sent.
        If iMask <> CInt("&H" & allGiDevices(MainForm.CurDevInd).DiagEventsMaskRegister) Then
            ' Pads the Hex text to four digits after "0x": Hex(1025) = "401" becomes "0x0401", and
            ' Hex(0) = "0" takes the one-digit branch and becomes "0x0000".
            hx = Hex(iMask)
            If Len(hx) = 0 Then
                s = "0x0000"
            ElseIf Len(hx) = 1 Then
                s = "0x000" & hx
            ElseIf Len(hx) = 2 Then
                s = "0x00" & hx
            ElseIf Len(hx) = 3 Then
                s = "0x0" & hx
            Else
                s = "0x" & hx
            End If

            ' The new mask is sent as "de,m," followed by the padded value, for example
            ' "de,m,0x0401".
            SendComandToTxQueue("de,m," & s)
        End If

        ' iMask must be reset here; otherwise the mask bits would be carried into the latch value.
        iMask = 0
        For temp = 0 To 15
            If chkLatch(temp).Checked = True Then
                iBit = 1 << temp
            Else
                iBit = 0
            End If
            iMask = iBit Or iMask
        Next
        ' Same comparison against the stored latch register; an unchanged latch sends nothing.
        If iMask <> CInt("&H" & allGiDevices(MainForm.CurDevInd).DiagEventsLatchRegister) Then
            hx = Hex(iMask)
            If Len(hx) = 0 Then
                s = "0x0000"
            ElseIf Len(hx) = 1 Then
                s = "0x000" & hx
            ElseIf Len(hx) = 2 Then
                s = "0x00" & hx
            ElseIf Len(hx) = 3 Then
                s = "0x0" & hx
            Else
                s = "0x" & hx
            End If
            ' The new latch is sent as "de,l," plus the four-digit hex value, in the same form as
            ' the mask command.
            SendComandToTxQueue("de,l," & s)
        End If

    End Sub

    ''' <summary>
    ''' Checking CheckBox1 starts periodic polling through Timer1; unchecking it stops polling.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        If CheckBox1.Checked = True Then
            Timer1.Start()
        Else
            Timer1.Stop()
        End If
    End Sub

    ''' <summary>
    ''' Only the event read "de" is polled; mask and latch are read only by Load and cmdUpdate.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopping before queueing and starting afterwards restarts the countdown, so the next
        ' tick is a full interval after this one.
        Timer1.Stop()
        SendComandToTxQueue("de")
        Timer1.Start()
    End Sub
    ''' <summary>
    ''' Leaving the panel stops polling. Clearing CheckBox1 also raises CheckedChanged, which stops
    ''' Timer1 again.
    ''' </summary>
    Private Sub SEM_Panel_Leave(sender As Object, e As System.EventArgs) Handles Me.Leave
        Timer1.Stop()
        CheckBox1.Checked = False
    End Sub
    ''' <summary>
    ''' Also handles Me.Leave, so it runs together with SEM_Panel_Leave and has the same effect;
    ''' running both leaves polling off either way.
    ''' </summary>
    Private Sub FindDirectories_Leave(sender As Object, e As System.EventArgs) Handles Me.Leave
        Timer1.Stop()
        CheckBox1.Checked = False
    End Sub
End Class
