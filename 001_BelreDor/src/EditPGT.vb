''' <summary>
''' Dialog for editing a table of EEPROM parameters: it queues commands that fetch each shown
''' address over ComPorts, lets the user edit the values in generated label and text-box rows, and
''' sends them back with one command per Timer1 tick. Load builds the rows into two
''' TableLayoutPanels once, then UpdateParameters slows MainForm.tmrTxQueue to 200 ms and queues an
''' "mr" command for each shown address. Save starts Timer1, and each Tick advances StateCounter
''' through 13 steps, building one "mw" command from one box and the shared EEAddress. When that
''' sequence ends, or when Cancel is clicked, the form restores the 150 ms queue interval, queues
''' the same two closing commands, clears ReadyToReadEE and closes.
''' </summary>
Public Class EditPGT

    ''' <summary>
    ''' ReadyToReadEE is set True on every Load and cleared on both exit paths, and it is Friend so
    ''' code outside this form can test it. FormCompLoaded stays True for the life of the instance
    ''' once the rows have been built.
    ''' </summary>
    Friend ReadyToReadEE, FormCompLoaded As Boolean
    ''' <summary>
    ''' Load fills indices 0 to 8 of labels and lblDescr, one per row of TableLayoutPanel1; the
    ''' higher slots stay Nothing.
    ''' </summary>
    Private labels(19), lblDescr(19) As Label
    ''' <summary>
    ''' Index-to-address map used by Timer1_Tick: 0→20, 1→21, 2→22, 3→25, 4→26, 5→28, 6→29, 7→30,
    ''' 8→31. Indices 7 and 8 are the calibration date boxes filled by the date buttons.
    ''' </summary>
    Friend txtBoxes(19) As TextBox
    Private Ulabels(19) As Label
    ''' <summary>
    ''' Step index of the save sequence. Button2 resets it to 0, each Tick with a value below 13
    ''' sends one write and increments it, and the Tick that sees 13 finishes the save.
    ''' </summary>
    Friend StateCounter As Integer = 0
    Private labels2(4), lblDescr2(4) As Label
    ''' <summary>
    ''' Index-to-address map for TableLayoutPanel2: 0→1, 1→2, 2→8, 3→16. Only indices 0 to 3 are
    ''' created.
    ''' </summary>
    Friend txtBoxes2(4) As TextBox
    ''' <summary>
    ''' Running address carried from one Tick to the next. Step 3 sets it to 20 and step 8 sets it
    ''' to 28, and the range steps increment it after each send, so it is only valid inside the save
    ''' sequence.
    ''' </summary>
    Private EEAddress As Integer

#Region "                           Initialization Section"
    '*************************************                   Form Initialization                    *********************************************************
    Private Sub EditPGT_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        '   This SUB fires up When this FORM Is loaded
        '********************

        ProgressBar1.Visible = False
        ' The rows are built only on the first load. Close keeps the instance, so building them
        ' again would add a second set of controls to the panels.
        If FormCompLoaded = False Then
            ' TableLayoutPanel2 gets one row per parameter: address label in column 0, description
            ' in column 1, entry box in column 2.
            TableLayoutPanel2.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single

            labels2(0) = New Label() : labels2(0).Size = New Size(30, 20) : labels2(0).TextAlign = ContentAlignment.MiddleLeft
            labels2(0).Text = "1" : Me.TableLayoutPanel2.Controls.Add(labels2(0), 0, 0)

            labels2(1) = New Label() : labels2(1).Size = New Size(30, 20) : labels2(1).TextAlign = ContentAlignment.MiddleLeft
            labels2(1).Text = "2" : Me.TableLayoutPanel2.Controls.Add(labels2(1), 0, 1)

            labels2(2) = New Label() : labels2(2).Size = New Size(30, 20) : labels2(2).TextAlign = ContentAlignment.MiddleLeft
            labels2(2).Text = "8" : Me.TableLayoutPanel2.Controls.Add(labels2(2), 0, 2)
            labels2(3) = New Label() : labels2(3).Size = New Size(30, 20) : labels2(3).TextAlign = ContentAlignment.MiddleLeft
            labels2(3).Text = "16" : Me.TableLayoutPanel2.Controls.Add(labels2(3), 0, 3)

            lblDescr2(0) = New Label() : lblDescr2(0).AutoSize = False : lblDescr2(0).Size = New Size(150, 20) : lblDescr2(0).TextAlign = ContentAlignment.MiddleLeft : lblDescr2(0).Text = "Meter Serial Number" : Me.TableLayoutPanel2.Controls.Add(lblDescr2(0), 1, 0)
            lblDescr2(1) = New Label() : lblDescr2(1).AutoSize = False : lblDescr2(1).Size = New Size(150, 20) : lblDescr2(1).TextAlign = ContentAlignment.MiddleLeft : lblDescr2(1).Text = "Meter Model Number" : Me.TableLayoutPanel2.Controls.Add(lblDescr2(1), 1, 1)
            lblDescr2(2) = New Label() : lblDescr2(2).AutoSize = False : lblDescr2(2).Size = New Size(150, 20) : lblDescr2(2).TextAlign = ContentAlignment.MiddleLeft : lblDescr2(2).Text = "Manuf. Specific Info" : Me.TableLayoutPanel2.Controls.Add(lblDescr2(2), 1, 2)
            lblDescr2(3) = New Label() : lblDescr2(3).AutoSize = False : lblDescr2(3).Size = New Size(150, 20) : lblDescr2(3).TextAlign = ContentAlignment.MiddleLeft : lblDescr2(3).Text = "SCT Damping Filter" : Me.TableLayoutPanel2.Controls.Add(lblDescr2(3), 1, 3)

            ' MaxLength caps what can be typed into a box, and so the text later placed into its
            ' "mw" command; the boxes for addresses 1 and 2 accept 19 characters and the box for
            ' address 8 accepts 11.
            txtBoxes2(0) = New TextBox() : txtBoxes2(0).BackColor = Color.White : txtBoxes2(0).Size = New Size(130, 20) : txtBoxes2(0).Text = "" : txtBoxes2(0).MaxLength = 19 : Me.TableLayoutPanel2.Controls.Add(txtBoxes2(0), 2, 0)
            txtBoxes2(1) = New TextBox() : txtBoxes2(1).BackColor = Color.White : txtBoxes2(1).Size = New Size(210, 20) : txtBoxes2(1).Text = "" : txtBoxes2(1).MaxLength = 19 : Me.TableLayoutPanel2.Controls.Add(txtBoxes2(1), 2, 1)
            txtBoxes2(2) = New TextBox() : txtBoxes2(2).BackColor = Color.White : txtBoxes2(2).Size = New Size(210, 20) : txtBoxes2(2).Text = "" : txtBoxes2(2).MaxLength = 11 : Me.TableLayoutPanel2.Controls.Add(txtBoxes2(2), 2, 2)
            ' The box for address 16 takes the digits-only filter, so no decimal point can be
            ' typed there.
            txtBoxes2(3) = New TextBox() : txtBoxes2(3).BackColor = Color.White : txtBoxes2(3).Size = New Size(75, 20) : txtBoxes2(3).Text = "" : txtBoxes2(3).MaxLength = 6
            AddHandler txtBoxes2(3).KeyPress, AddressOf TextBox5_KeyPress
            Me.TableLayoutPanel2.Controls.Add(txtBoxes2(3), 2, 3)

            ' TableLayoutPanel1 adds a fourth column for unit labels, but otherwise uses the same
            ' column layout as TableLayoutPanel2.
            TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single

            labels(0) = New Label() : labels(0).Size = New Size(30, 20) : labels(0).TextAlign = ContentAlignment.MiddleLeft
            labels(0).Text = "20" : Me.TableLayoutPanel1.Controls.Add(labels(0), 0, 0)

            labels(1) = New Label() : labels(1).Size = New Size(30, 20) : labels(1).TextAlign = ContentAlignment.MiddleLeft
            labels(1).Text = "21" : Me.TableLayoutPanel1.Controls.Add(labels(1), 0, 1)

            labels(2) = New Label() : labels(2).Size = New Size(30, 20) : labels(2).TextAlign = ContentAlignment.MiddleLeft
            labels(2).Text = "22" : Me.TableLayoutPanel1.Controls.Add(labels(2), 0, 2)
            labels(3) = New Label() : labels(3).Size = New Size(30, 20) : labels(3).TextAlign = ContentAlignment.MiddleLeft
            labels(3).Text = "25" : Me.TableLayoutPanel1.Controls.Add(labels(3), 0, 3)

            labels(4) = New Label() : labels(4).TextAlign = ContentAlignment.MiddleLeft
            labels(4).Text = "26" : Me.TableLayoutPanel1.Controls.Add(labels(4), 0, 4)
            labels(5) = New Label() : labels(5).TextAlign = ContentAlignment.MiddleLeft
            labels(5).Text = "28" : Me.TableLayoutPanel1.Controls.Add(labels(5), 0, 5)
            labels(6) = New Label() : labels(6).TextAlign = ContentAlignment.MiddleLeft
            labels(6).Text = "29" : Me.TableLayoutPanel1.Controls.Add(labels(6), 0, 6)
            labels(7) = New Label() : labels(7).TextAlign = ContentAlignment.MiddleLeft
            labels(7).Text = "30" : Me.TableLayoutPanel1.Controls.Add(labels(7), 0, 7)
            labels(8) = New Label() : labels(8).Size = New Size(30, 20) : labels(8).TextAlign = ContentAlignment.MiddleLeft
            labels(8).Text = "31" : Me.TableLayoutPanel1.Controls.Add(labels(8), 0, 8)


            lblDescr(0) = New Label() : lblDescr(0).Size = New Size(150, 20) : lblDescr(0).TextAlign = ContentAlignment.MiddleLeft : lblDescr(0).Text = "Meter N2 Full Scale Range" : Me.TableLayoutPanel1.Controls.Add(lblDescr(0), 1, 0)
            lblDescr(1) = New Label() : lblDescr(1).Size = New Size(90, 20) : lblDescr(1).TextAlign = ContentAlignment.MiddleLeft : lblDescr(1).Text = "Meter RFE Style" : Me.TableLayoutPanel1.Controls.Add(lblDescr(1), 1, 1)
            lblDescr(2) = New Label() : lblDescr(2).AutoSize = False : lblDescr(2).Size = New Size(120, 20) : lblDescr(2).TextAlign = ContentAlignment.MiddleLeft : lblDescr(2).Text = "RFE Configuration" : Me.TableLayoutPanel1.Controls.Add(lblDescr(2), 1, 2)
            lblDescr(3) = New Label() : lblDescr(3).Size = New Size(160, 20) : lblDescr(3).TextAlign = ContentAlignment.MiddleLeft : lblDescr(3).Text = "Cal. LAB ambient Temperature" : Me.TableLayoutPanel1.Controls.Add(lblDescr(3), 1, 3)
            lblDescr(4) = New Label() : lblDescr(4).Size = New Size(160, 20) : lblDescr(4).TextAlign = ContentAlignment.MiddleLeft : lblDescr(4).Text = "SC Aver. Temp. during Cal." : Me.TableLayoutPanel1.Controls.Add(lblDescr(4), 1, 4)
            lblDescr(5) = New Label() : lblDescr(5).Size = New Size(130, 20) : lblDescr(5).TextAlign = ContentAlignment.MiddleLeft : lblDescr(5).Text = "Calibrated By" : Me.TableLayoutPanel1.Controls.Add(lblDescr(5), 1, 5)
            lblDescr(6) = New Label() : lblDescr(6).Size = New Size(130, 20) : lblDescr(6).TextAlign = ContentAlignment.MiddleLeft : lblDescr(6).Text = "Calibrated At" : Me.TableLayoutPanel1.Controls.Add(lblDescr(6), 1, 6)
            lblDescr(7) = New Label() : lblDescr(7).Size = New Size(160, 20) : lblDescr(7).TextAlign = ContentAlignment.MiddleLeft : lblDescr(7).Text = "Calibration Date" : Me.TableLayoutPanel1.Controls.Add(lblDescr(7), 1, 7)
            lblDescr(8) = New Label() : lblDescr(8).Size = New Size(130, 20) : lblDescr(8).TextAlign = ContentAlignment.MiddleLeft : lblDescr(8).Text = "Calibration Due Date" : Me.TableLayoutPanel1.Controls.Add(lblDescr(8), 1, 8)



            ' Boxes 0, 3 and 4 use TextBox3_KeyPress, which also accepts a period, while boxes 1
            ' and 2 use the digits-only TextBox5_KeyPress. Boxes 5 to 8 have no key filter and
            ' rely on MaxLength alone.
            txtBoxes(0) = New TextBox() : txtBoxes(0).BackColor = Color.White : txtBoxes(0).Size = New Size(75, 20) : txtBoxes(0).Text = "" : AddHandler txtBoxes(0).KeyPress, AddressOf TextBox3_KeyPress : Me.TableLayoutPanel1.Controls.Add(txtBoxes(0), 2, 0)
            txtBoxes(1) = New TextBox() : txtBoxes(1).BackColor = Color.White : txtBoxes(1).Size = New Size(75, 20) : txtBoxes(1).Text = "" : AddHandler txtBoxes(1).KeyPress, AddressOf TextBox5_KeyPress : Me.TableLayoutPanel1.Controls.Add(txtBoxes(1), 2, 1)
            txtBoxes(2) = New TextBox() : txtBoxes(2).BackColor = Color.White : txtBoxes(2).Size = New Size(75, 20) : txtBoxes(2).Text = "" : AddHandler txtBoxes(2).KeyPress, AddressOf TextBox5_KeyPress : Me.TableLayoutPanel1.Controls.Add(txtBoxes(2), 2, 2)
            txtBoxes(3) = New TextBox() : txtBoxes(3).BackColor = Color.White : txtBoxes(3).Size = New Size(75, 20) : txtBoxes(3).Text = "" : AddHandler txtBoxes(3).KeyPress, AddressOf TextBox3_KeyPress : Me.TableLayoutPanel1.Controls.Add(txtBoxes(3), 2, 3)
            txtBoxes(4) = New TextBox() : txtBoxes(4).BackColor = Color.White : txtBoxes(4).Size = New Size(75, 20) : txtBoxes(4).Text = "" : AddHandler txtBoxes(4).KeyPress, AddressOf TextBox3_KeyPress : Me.TableLayoutPanel1.Controls.Add(txtBoxes(4), 2, 4)
            txtBoxes(5) = New TextBox() : txtBoxes(5).BackColor = Color.White : txtBoxes(5).Size = New Size(130, 20) : txtBoxes(5).Text = "" : txtBoxes(5).MaxLength = 19 : Me.TableLayoutPanel1.Controls.Add(txtBoxes(5), 2, 5)
            txtBoxes(6) = New TextBox() : txtBoxes(6).BackColor = Color.White : txtBoxes(6).Size = New Size(130, 20) : txtBoxes(6).Text = "" : txtBoxes(6).MaxLength = 19 : Me.TableLayoutPanel1.Controls.Add(txtBoxes(6), 2, 6)
            ' MaxLength 11 leaves room for the 9-character "dd-MMM-yy" text that Button3, Button4
            ' and Button5 write into boxes 7 and 8.
            txtBoxes(7) = New TextBox() : txtBoxes(7).BackColor = Color.White : txtBoxes(7).Size = New Size(130, 20) : txtBoxes(7).Text = "" : txtBoxes(7).MaxLength = 11 : Me.TableLayoutPanel1.Controls.Add(txtBoxes(7), 2, 7)
            txtBoxes(8) = New TextBox() : txtBoxes(8).BackColor = Color.White : txtBoxes(8).Size = New Size(130, 20) : txtBoxes(8).Text = "" : txtBoxes(8).MaxLength = 11 : Me.TableLayoutPanel1.Controls.Add(txtBoxes(8), 2, 8)

            ' Column 3 holds units. Several rows get an empty label so every row still has four
            ' cells.
            Ulabels(0) = New Label() : Ulabels(0).Size = New Size(50, 20) : Ulabels(0).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(0).Text = "s.litr/min" : Me.TableLayoutPanel1.Controls.Add(Ulabels(0), 3, 0)
            Ulabels(1) = New Label() : Ulabels(1).Size = New Size(30, 20) : Ulabels(1).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(1).Text = "" : Me.TableLayoutPanel1.Controls.Add(Ulabels(1), 3, 1)
            Ulabels(2) = New Label() : Ulabels(2).Size = New Size(30, 20) : Ulabels(2).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(2).Text = "" : Me.TableLayoutPanel1.Controls.Add(Ulabels(2), 3, 2)
            Ulabels(3) = New Label() : Ulabels(3).Size = New Size(40, 20) : Ulabels(3).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(3).Text = "deg. C" : Me.TableLayoutPanel1.Controls.Add(Ulabels(3), 3, 3)
            Ulabels(4) = New Label() : Ulabels(4).Size = New Size(40, 20) : Ulabels(4).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(4).Text = "deg. C" : Me.TableLayoutPanel1.Controls.Add(Ulabels(4), 3, 4)
            Ulabels(5) = New Label() : Ulabels(5).Size = New Size(30, 20) : Ulabels(5).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(5).Text = "" : Me.TableLayoutPanel1.Controls.Add(Ulabels(5), 3, 5)
            Ulabels(6) = New Label() : Ulabels(6).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(6).Text = "" : Me.TableLayoutPanel1.Controls.Add(Ulabels(6), 3, 6)
            Ulabels(7) = New Label() : Ulabels(7).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(7).Text = "" : Me.TableLayoutPanel1.Controls.Add(Ulabels(7), 3, 7)
            Ulabels(8) = New Label() : Ulabels(8).TextAlign = ContentAlignment.MiddleLeft
            Ulabels(8).Text = "" : Me.TableLayoutPanel1.Controls.Add(Ulabels(8), 3, 8)


            ' The flag is set only after every control exists, so a later Load skips straight to
            ' the reads below.
            FormCompLoaded = True
        End If
        ' These two lines run on every Load, including later shows of the same instance, so the
        ' boxes are asked for fresh values each time the form opens.
        ReadyToReadEE = True
        UpdateParameters()

    End Sub
    '***************************************                Update Configuration Parameter Values               *********************************************

    Private Sub UpdateParameters()
        Dim n, i As Integer
        ' n is the base address for the first read loop; it is reassigned to 28 before the second
        ' loop.
        n = 20 : i = 0
        '**************
        '   Reading of Primary Gas Table

        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 14
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1

        '   Reading Tx Buffer send interval is increased to 200ms.
        '   !!!!!!!!   It has to be put back to 150ms when leaving this form  !!!!!!!!!!

        MainForm.tmrTxQueue.Interval = 200

        '   Read Independent parameters first 

        ComPorts.SendComandToTxQueue("mr,1")
        ' Together with "mr,1", these four commands request the addresses shown in
        ' TableLayoutPanel2, in row order.
        ComPorts.SendComandToTxQueue("mr,2")
        ComPorts.SendComandToTxQueue("mr,8")
        ComPorts.SendComandToTxQueue("mr,16")

        ' This "write,9" command is queued between the TableLayoutPanel2 reads and the
        ' TableLayoutPanel1 reads. The save sequence sends "write,9" with another value at the
        ' same boundary, and both exit paths send "write,9,0".
        ComPorts.SendComandToTxQueue("write,9,10962")

        For i = 0 To 2
            ' & binds more loosely than +, so n + i is added first: with n = 20 and i = 1 the text
            ' is "mr,21", not "mr,201".
            ComPorts.SendComandToTxQueue("mr," & n + i)
        Next
        ' Addresses 23 and 24 are skipped, matching the rows in TableLayoutPanel1 that jump from
        ' 22 to 25.
        ComPorts.SendComandToTxQueue("mr,25")
        ComPorts.SendComandToTxQueue("mr,26")

        n = 28

        ' Reads 28 to 31, which brings the total queued "mr" commands to 13 (4 + 3 + 2 + 4).
        For i = 0 To 3
            ComPorts.SendComandToTxQueue("mr," & n + i)
        Next

    End Sub
#End Region

#Region "                           Keypress Validation Section"


    '*******************************************         KeyPress event KeyCode validation Section       *********************************************************

    '**************************************
    '   TextBox3_KeyPress Event validation
    '**************************************
    Friend Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keychar As Integer

        ' Asc gives the character code and Chr turns it back into a one-character string for
        ' IsNumeric, so the test accepts single digit characters.
        keychar = Asc(e.KeyChar)
        ' 8 is Backspace and 46 is the period, which lets decimal values such as 21.5 be typed.
        ' Because of the nested test, a character passes if IsNumeric accepts it or it is 8, 46 or
        ' 13 (Enter).
        If Not IsNumeric(Chr(keychar)) And keychar <> 8 And keychar <> 46 Then
            If keychar <> 13 Then
                keychar = 0     '   if keychar<>numeric, diferent from  <Ter> and delete then keycode is disabled
            End If
        End If

        ' Setting Handled stops the TextBox from inserting the rejected character; an accepted
        ' character leaves keychar non-zero and goes through unchanged.
        If keychar = 0 Then e.Handled = True

    End Sub
    '**************************************
    '   TextBox5_KeyPress Event validation
    '***************************************
    Friend Sub TextBox5_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keychar As Integer

        keychar = Asc(e.KeyChar)
        ' Same filter as TextBox3_KeyPress but without 46, so only digits, Backspace and Enter get
        ' through and a period or minus sign is dropped.
        If Not IsNumeric(Chr(keychar)) And keychar <> 8 Then
            If keychar <> 13 Then
                keychar = 0     '   if keychar<>numeric, diferent from  <Ter> and delete then keycode is disabled
            End If
        End If

        If keychar = 0 Then e.Handled = True


    End Sub

#End Region

#Region "                           [Cancel] Button Section"

    '****************************************          [CANCEL] BUTTON Section     **********************************************************
    '   Just Close the form
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' This closing path matches the end of the save sequence: the queue interval goes back to
        ' 150 ms and the same "write,9,0" and "mr,20" pair is queued, but no "mw" commands are
        ' sent.
        MainForm.tmrTxQueue.Interval = 150
        ReadyToReadEE = False
        ComPorts.SendComandToTxQueue("write,9,0")    ' 0 in EE address, Terminator char -> send to Cpu
        ComPorts.SendComandToTxQueue("mr,20")
        ' Close keeps the instance, so FormCompLoaded stays True and the next Load reuses the
        ' built rows.
        Me.Close()

    End Sub
#End Region

#Region "                   [SAVE] Button CLick, Timer1.Tick, [RETURN] Button click Section"

    '*************************************               [Save] BUTTON CLICK Section     *******************************************
    ' This button click gets text value from each text box in Table one by one generates and "mw" command line out of it
    ' where "mw" command address for EEPROM gets incremented by one when comand from previous text box is sent out.
    ' Number of "mw" comands send out is the same as number of text boxes.

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' Resetting StateCounter makes a second click restart the sequence at step 0 instead of
        ' continuing from where it stopped.
        StateCounter = 0
        ProgressBar1.Visible = True

        ' With Value 1, Maximum 14 and Step 1, the 13 PerformStep calls in Timer1_Tick move the
        ' bar from 1 to exactly 14.
        ProgressBar1.Minimum = 1        '   Setup ProgressBar1
        ProgressBar1.Maximum = 14
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        Timer1.Interval = 200           ' Set Tick interval to 0,2sec
        Timer1.Enabled = True
        ' The writes are paced by Timer1 ticks rather than queued in one loop; each Tick sends its
        ' commands and then restarts the timer.
        Timer1.Start()


    End Sub
    '*************************************               TIMER1 TICK Section             *******************************************
    '   Timer1.enabled and tick interval is set in [save] button click event.
    '   Each timer tick sends the next parameter and restarts the timer.
    '
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Stopping first means no second tick can arrive while this one is still building commands
        ' or showing the closing message box.
        Timer1.Stop()
        Dim UpdateProgress As Integer
        If StateCounter < 13 Then
            UpdateProgress = (StateCounter / ProgressBar1.Maximum) * 100
            Select Case StateCounter
                Case 0 To 1
                    'Write SerNo and ModelNo
                    EEAddress = 1
                    ' EEAddress + StateCounter gives "mw,1," at step 0 and "mw,2," at step 1. Box
                    ' text is appended as typed, so an empty box yields a command ending in the
                    ' comma.
                    ComPorts.SendComandToTxQueue("mw," & EEAddress + StateCounter & "," & txtBoxes2(StateCounter).Text)
                Case 2
                    'Write Manuf. Info
                    ComPorts.SendComandToTxQueue("mw,8," & txtBoxes2(StateCounter).Text)
                ' Step 3 queues two commands, and the 400 ms interval set here is used by the
                ' Start call at the end of this Tick, so the gap before step 4 is longer. Step 4
                ' sets it back to 200 ms.
                Case 3
                    '***************************************************************************************
                    Timer1.Interval = 400
                    '***************************************************************************************
                    'Write SCT Damping Filter
                    ComPorts.SendComandToTxQueue("mw,16," & txtBoxes2(StateCounter).Text)
                    ComPorts.SendComandToTxQueue("write,9,19870707")
                    ' Sets up the 20, 21, 22 run for steps 4 to 6. After step 6, EEAddress is 23,
                    ' but it is not used because steps 7 and 8 use fixed addresses.
                    EEAddress = 20
                Case 4 To 6
                    '***************************************************************************************
                    Timer1.Interval = 200
                    '***************************************************************************************
                    ComPorts.SendComandToTxQueue("mw," & EEAddress & "," & txtBoxes(StateCounter - 4).Text)
                    EEAddress = EEAddress + 1
                Case 7
                    'Write Cal. LAB ambient Temperature
                    ComPorts.SendComandToTxQueue("mw,25," & txtBoxes(StateCounter - 4).Text)
                Case 8
                    'Write SC Aver. Temp. during Cal.
                    ComPorts.SendComandToTxQueue("mw,26," & txtBoxes(StateCounter - 4).Text)
                    ' Prepares the second run so that steps 9 to 12 reach addresses 28 to 31.
                    EEAddress = 28
                Case 9 To 12
                    ' Step 9 sends box 5 to address 28, and step 12 sends box 8, the calibration
                    ' due date, to address 31.
                    ComPorts.SendComandToTxQueue("mw," & EEAddress & "," & txtBoxes(StateCounter - 4).Text)
                    EEAddress = EEAddress + 1

            End Select
            ProgressBar1.PerformStep()
            StateCounter += 1
            ' The restart happens only on this branch, so the final Tick does not schedule another
            ' one.
            Timer1.Start()

        Else
            ' Reached on the 14th tick, when StateCounter is 13 after all 13 writes have been
            ' queued.
            Timer1.Enabled = False
            ProgressBar1.Visible = False

            ' The 200 ms queue interval set in UpdateParameters stays in force through the whole
            ' save and is restored only here or in Cancel.
            MainForm.tmrTxQueue.Interval = 150
            ComPorts.SendComandToTxQueue("write,9,0")   ' 0 in EE address, Terminator char -> send to Cpu
            ComPorts.SendComandToTxQueue("mr,20")
            ' MessageBox.Show is modal, so ReadyToReadEE is cleared and the form closed only after
            ' the user clicks OK.
            MessageBox.Show("Primary Gas Table Configuration Parameters have been Up Loaded to the EEPROM." & vbCrLf & "Click [OK] to continue.", "System Monitor")
            ReadyToReadEE = False
            ' Closing the dialog keeps the instance and its built controls for the next time it is
            ' shown.
            Me.Close()
            Exit Sub

        End If
    End Sub

#End Region

#Region "                           Quick Calibration date set Section"
    '***********************************                 Quick Calibration date set Section       *********************************************************

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        ' Button3, Button4 and Button5 differ only in the number of months assigned to Start: 6,
        ' 12 or 24.
        Dim Start As Double
        Dim Dateformat As String
        Dim MyCurrentDate As Date
        Dim FormattedDate As String
        Dim NewCalDueDate As Date
        Dim FormattedCalDueDate As String
        '
        '   Set the Cal Date field to the current Date
        '
        Start = 6               '   Assign calibration period in Month(s)
        ' "MMM" gives the month abbreviation of the current culture, so the text written to the
        ' boxes depends on the machine's regional settings.
        Dateformat = "dd-MMM-yy"
        MyCurrentDate = Date.Now
        FormattedDate = Format(MyCurrentDate, Dateformat)
        ' DateAdd by months keeps the day of the month but clamps it to the last day of the target
        ' month: a 31st plus 6 months that lands in a 30-day month becomes the 30th.
        NewCalDueDate = DateAdd(DateInterval.Month, Start, MyCurrentDate)
        FormattedCalDueDate = Format(NewCalDueDate, Dateformat)
        ' Only the boxes are filled; nothing reaches the device until Save sends boxes 7 and 8 to
        ' addresses 30 and 31.
        txtBoxes(7).Text = FormattedDate          '   Set Cal date
        txtBoxes(8).Text() = FormattedCalDueDate  '   Set Cal Due date

    End Sub

    ''' <summary>
    ''' Same as Button3_Click, with a 12-month period.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim Start As Double
        Dim Dateformat As String
        Dim MyCurrentDate As Date
        Dim FormattedDate As String
        Dim NewCalDueDate As Date
        Dim FormattedCalDueDate As String
        '
        '   Set the Cal Date field to the current Date
        '
        Start = 12              '   Assign calibration period in Month(s)
        Dateformat = "dd-MMM-yy"
        MyCurrentDate = Date.Now
        FormattedDate = Format(MyCurrentDate, Dateformat)
        NewCalDueDate = DateAdd(DateInterval.Month, Start, MyCurrentDate)
        FormattedCalDueDate = Format(NewCalDueDate, Dateformat)
        txtBoxes(7).Text = FormattedDate          '   Set Cal date
        txtBoxes(8).Text() = FormattedCalDueDate  '   Set Cal Due date
    End Sub

    ''' <summary>
    ''' Same as Button3_Click, with a 24-month period.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        Dim Start As Double
        Dim Dateformat As String
        Dim MyCurrentDate As Date
        Dim FormattedDate As String
        Dim NewCalDueDate As Date
        Dim FormattedCalDueDate As String
        '
        '   Set the Cal Date field to the current Date
        '
        Start = 24                                                          '   Assign calibration period in Month(s)
        Dateformat = "dd-MMM-yy"
        MyCurrentDate = Date.Now
        FormattedDate = Format(MyCurrentDate, Dateformat)
        ' With Start = 24, the due date falls two years after today, on the same day of the month
        ' unless the clamping described above applies.
        NewCalDueDate = DateAdd(DateInterval.Month, Start, MyCurrentDate)
        FormattedCalDueDate = Format(NewCalDueDate, Dateformat)
        txtBoxes(7).Text = FormattedDate          '   Set Cal date
        txtBoxes(8).Text() = FormattedCalDueDate  '   Set Cal Due date
    End Sub

#End Region

End Class
