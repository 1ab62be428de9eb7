' Drives a timed run of flow readings from a device and shows the results in a table and chart on
' this dialog. Load resets the run state and rebuilds the table's header and data rows. The
' Run/Stop button picks auto or manual mode and calls RunStopDRC, which clears the previous
' results and starts Timer1. Each Timer1 tick queues device commands through SendComandToTxQueue:
' a flow request during a run, or a read plus a flow request otherwise. A tick ends the run
' through RunStopDRC once Find reaches its limit, and Cancel stops both timers, queues closing
' commands and closes the dialog.
Imports System.Math

Partial Public Class DRC_Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbMinOver As System.Windows.Forms.Label
    Friend WithEvents lbMaxOver As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents lbNumberOverLimitPrev As System.Windows.Forms.Label
    Friend WithEvents txtG0 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtK0 As System.Windows.Forms.TextBox
    Friend WithEvents Button2F As System.Windows.Forms.Button
    Friend WithEvents Button1F As System.Windows.Forms.Button
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents txtG0F As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtK0F As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Button4F As System.Windows.Forms.Button
    Friend WithEvents Button3F As System.Windows.Forms.Button
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtG1F As System.Windows.Forms.TextBox
    Friend WithEvents txtK1F As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txtG2F As System.Windows.Forms.TextBox
    Friend WithEvents txtK2F As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Button6F As System.Windows.Forms.Button
    Friend WithEvents Button5F As System.Windows.Forms.Button
    Friend WithEvents lblFlowRatePFS As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label

    ''' <summary>
    ''' Resets the run state and autotune flags, sets the spin-box defaults and rebuilds the result
    ''' table from scratch.
    ''' </summary>
    Private Sub DRC_Form_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        RadioButton3.Checked = True
        GroupBox7.Enabled = True
        txtTarget.Enabled = True
        DifMax = 0.0
        DifMin = 1000
        ProgressBar1.Visible = False
        lblTimeMin.Text = ""
        lblTimeMax.Text = ""
        btnPrint.Enabled = True
        btnPrintForm.Enabled = True

        DRC_AT_Run_Counter = 0
        GrpBoxAT.Enabled = False
        blAT_Success = False
        AT_RunNumFailedPoints = 0

        NumericUpDown2.Value = 20
        numZFC.Value = 20
        numZLimit.Value = 90
        numZFC.Enabled = True
        numZLimit.Enabled = True

        '----table ---------------------------

        For i = TableLayoutPanel1.Controls.Count - 1 To 0 Step -1
            TableLayoutPanel1.Controls(i).Dispose()
        Next
        TableLayoutPanel1.Controls.Clear()

        '--------------------------
        TableLayoutPanel1.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single

        ' Row 0 holds seven fixed header labels in columns 0 to 6, and their widths match the data
        ' labels in row 1 so the columns line up.
        labels(0) = New Label
        labels(0).Size = New Size(58, 13)
        labels(0).TextAlign = ContentAlignment.MiddleLeft
        labels(0).Margin = New Padding(0, 4, 0, 0)
        labels(0).Text = "Time (sec)"
        Me.TableLayoutPanel1.Controls.Add(labels(0), 0, 0)

        '---------------------------
        labels(1) = New Label
        labels(1).Size = New Size(75, 13)
        labels(1).TextAlign = ContentAlignment.MiddleLeft
        labels(1).Margin = New Padding(0, 4, 0, 0)
        labels(1).Text = "Reading %FS"
        Me.TableLayoutPanel1.Controls.Add(labels(1), 1, 0)
        '----------        
        labels(2) = New Label
        labels(2).Size = New Size(58, 13)
        labels(2).TextAlign = ContentAlignment.MiddleLeft
        labels(2).Margin = New Padding(0, 4, 0, 0)
        labels(2).Text = "Dev (%FS)"
        Me.TableLayoutPanel1.Controls.Add(labels(2), 2, 0)
        ' '-----------------------------
        labels(3) = New Label
        labels(3).Size = New Size(50, 13)
        labels(3).TextAlign = ContentAlignment.MiddleLeft
        labels(3).Margin = New Padding(0, 4, 0, 0)
        labels(3).Text = "Minimum"

        Me.TableLayoutPanel1.Controls.Add(labels(3), 3, 0)
        ' '-----------------------------
        labels(4) = New Label
        labels(4).Size = New Size(52, 13)
        labels(4).TextAlign = ContentAlignment.MiddleLeft
        labels(4).Margin = New Padding(0, 4, 0, 0)
        labels(4).Text = "Maximum"
        Me.TableLayoutPanel1.Controls.Add(labels(4), 4, 0)
        '------------------------------
        labels(5) = New Label
        labels(5).Size = New Size(58, 13)
        labels(5).TextAlign = ContentAlignment.MiddleLeft
        labels(5).Margin = New Padding(0, 4, 0, 0)
        labels(5).Text = "Dif (%FS)"
        Me.TableLayoutPanel1.Controls.Add(labels(5), 5, 0)
        '-------------------------------
        labels(6) = New Label
        labels(6).Size = New Size(66, 13)
        labels(6).TextAlign = ContentAlignment.MiddleLeft
        labels(6).Margin = New Padding(0, 4, 0, 0)
        labels(6).Text = "Target/Final"
        Me.TableLayoutPanel1.Controls.Add(labels(6), 6, 0)
        '--------------------------Labels--------------------------

        lblData(0) = New Label
        lblData(0).Size = New Size(58, 20)
        lblData(0).TextAlign = ContentAlignment.MiddleLeft
        lblData(0).BackColor = Color.White
        lblData(0).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        lblData(0).Margin = New Padding(2, 2, 0, 0)
        lblData(0).Text = ""
        Me.TableLayoutPanel1.Controls.Add(lblData(0), 0, 1)
        '---------------------------
        lblData(1) = New Label
        lblData(1).Size = New Size(75, 20)
        lblData(1).TextAlign = ContentAlignment.MiddleLeft
        lblData(1).BackColor = Color.White
        lblData(1).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        lblData(1).Margin = New Padding(2, 2, 0, 0)
        lblData(1).Text = ""
        Me.TableLayoutPanel1.Controls.Add(lblData(1), 1, 1)
        '----------        
        lblData(2) = New Label
        lblData(2).Size = New Size(58, 20)
        lblData(2).TextAlign = ContentAlignment.MiddleLeft
        lblData(2).BackColor = Color.White
        lblData(2).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        lblData(2).Margin = New Padding(2, 2, 0, 0)
        lblData(2).Text = ""
        Me.TableLayoutPanel1.Controls.Add(lblData(2), 2, 1)
        ' '-----------------------------
        lblData(3) = New Label
        lblData(3).Size = New Size(50, 20)
        lblData(3).TextAlign = ContentAlignment.MiddleLeft
        lblData(3).BackColor = Color.White
        lblData(3).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        lblData(3).Margin = New Padding(2, 2, 0, 0)
        lblData(3).Text = ""
        Me.TableLayoutPanel1.Controls.Add(lblData(3), 3, 1)
        ' '-----------------------------
        lblData(4) = New Label
        lblData(4).Size = New Size(52, 20)
        lblData(4).TextAlign = ContentAlignment.MiddleLeft
        lblData(4).BackColor = Color.White
        lblData(4).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        lblData(4).Margin = New Padding(2, 2, 0, 0)
        lblData(4).Text = ""
        Me.TableLayoutPanel1.Controls.Add(lblData(4), 4, 1)
        '------------------------------
        lblData(5) = New Label
        lblData(5).Size = New Size(58, 20)
        lblData(5).TextAlign = ContentAlignment.MiddleLeft
        lblData(5).BackColor = Color.White
        lblData(5).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        lblData(5).Margin = New Padding(2, 2, 0, 0)
        lblData(5).Text = ""
        Me.TableLayoutPanel1.Controls.Add(lblData(5), 5, 1)
        '-------------------------------
        lblData(6) = New Label
        lblData(6).Size = New Size(66, 20)
        lblData(6).TextAlign = ContentAlignment.MiddleLeft
        lblData(6).BackColor = Color.White
        lblData(6).BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        lblData(6).Margin = New Padding(2, 2, 0, 0)
        lblData(6).Text = txtTarget.Text
        Me.TableLayoutPanel1.Controls.Add(lblData(6), 6, 1)
        '--------------------------
        Find = 0
        FormCompLoaded = True
        ReadyToReadEE = True
    End Sub

    ''' <summary>
    ''' Drops the ready and running flags, re-enables the settings a run locks, queues "r,D" and
    ''' stops both timers before closing.
    ''' </summary>
    Private Sub cmdCancel_Click(sender As System.Object, e As System.EventArgs) Handles cmdCancel.Click

        ReadyToReadEE = False
        FormCompLoaded = False
        blDRC_Running = False
        GroupBox7.Enabled = True
        txtTarget.Enabled = True
        SendComandToTxQueue("r,D")


        Timer1.Stop()
        Timer2.Stop()
        ' A units command is sent only when the saved units in MainForm.EU_Hold differ from the
        ' current device's VolFlowUnits and are not empty.
        If MainForm.EU_Hold <> allGiDevices(MainForm.CurDevInd).VolFlowUnits Then
            If Len(MainForm.EU_Hold) > 0 Then
                Dim HoldStr As String = MainForm.EU_Hold
                Dim i As Integer
                ' Removes every space one at a time, so "a b c" becomes "abc" before it is sent as
                ' "u,abc".
                Do
                    i = InStr(HoldStr, " ")
                    If i <> 0 Then
                        HoldStr = Strings.Left(HoldStr, i - 1) & Mid(HoldStr, i + 1)
                    End If
                Loop While (i <> 0)
                SendComandToTxQueue("u," & HoldStr)
            End If
        End If
        ' Closing the dialog keeps the form instance and its fields for the next show.
        Me.Close()
    End Sub
    ''' <summary>
    ''' Stops Timer1 for the length of the handler and restarts it at the end, so the next tick is
    ''' counted from when this one finishes.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        'send command for live flow rate
        Timer1.Stop()
        ' On the first tick while blDRConHold is false, copies all twelve K and G boxes, plain and
        ' F, into the hold values; later ticks skip this until the flag is cleared again.
        If blDRConHold = False Then
            K0_Hold = txtK0.Text
            K1_Hold = txtK1.Text
            G0_Hold = txtG0.Text
            G1_Hold = txtG1.Text
            K2_Hold = txtK2.Text
            G2_Hold = txtG2.Text
            '------------
            K0F_Hold = txtK0F.Text
            K1F_Hold = txtK1F.Text
            G0F_Hold = txtG0F.Text
            G1F_Hold = txtG1F.Text
            K2F_Hold = txtK2F.Text
            G2F_Hold = txtG2F.Text
            '----------------
            blDRConHold = True
        End If
        ' Outside a run each tick queues "read,7" followed by "f"; during a run it queues only
        ' "f".
        If blDRC_Running = False Then
            SendComandToTxQueue("read,7")
            'send comand to read reading and flowrate
            SendComandToTxQueue("f")
        Else
            ' The run ends at Find = MaxSpan*2 - 1. With MaxSpan 60, "f" is sent while Find is
            ' below 119, and at 119 RunStopDRC is called; because blDRC_Running is true, it takes
            ' its stop branch.
            If Find < ((MaxSpan * 2) - 1) Then
                SendComandToTxQueue("f")
            Else
                RunStopDRC()
            End If
        End If
        Timer1.Start()
    End Sub


    ''' <summary>
    ''' RadioButton1 selects a manual run. Any other choice makes the run auto and resets the
    ''' autotune counter, status label, parameter text and last over-limit values. In auto mode this
    ''' reset happens on every click, including a click that stops a run.
    ''' </summary>
    Private Sub cmdRunStopDRC_Click(sender As System.Object, e As System.EventArgs) Handles cmdRunStopDRC.Click
        If RadioButton1.Checked = True Then
            blDRC_AUTO = False
        Else
            blDRC_AUTO = True
            DRC_AT_Run_Counter = 0
            blAT_Success = False
            lbAutoTuneStatus.BackColor = Color.White
            lbAutoTuneStatus.ForeColor = Color.Black
            rtbATParameters.Text = ""
            numZFC.Enabled = True
            numZLimit.Enabled = True

            ' Seeds the last K0 and G0 from the K1 and G1 boxes; Val gives 0 for text that does
            ' not start with a number.
            K0_Last = Val(txtK1.Text)   '1% K1
            G0_Last = Val(txtG1.Text)
            MaxOverLimitPFS_Last = 0
            MinOverLimitPFS_Last = 0
            MaxOverLimitTime_Last = 0
            MinOverLimitTime_Last = 0
        End If


        RunStopDRC()
    End Sub

    ''' <summary>
    ''' Starts a run of MaxSpan seconds (RadioButton3/4/5: 60/120/180) from a clean table, chart and
    ''' log, or stops the run in progress. Timer1 keeps polling either way.
    ''' </summary>
    Friend Sub RunStopDRC()
        ' In the start branch, RadioButton3 is also the fallback, so MaxSpan is 60 whenever
        ' neither RadioButton4 nor RadioButton5 is checked.
        If blDRC_Running = False Then
            If RadioButton5.Checked Then
                MaxSpan = 180
            ElseIf RadioButton4.Checked Then
                MaxSpan = 120
            Else
                MaxSpan = 60
            End If
            ' Clears every counter and result of the previous run; DifMax and DifMin get the same
            ' 0 and 1000 start values that Load uses.
            Find = 0
            DifMax = 0.0
            DifMin = 1000
            Array.Clear(Flow, 0, Flow.Length)
            AT_RunNumFailedPoints = 0
            MaxOverLimitPFS_Current = 0
            MinOverLimitPFS_Current = 0
            MaxOverLimitTime_Current = 0
            MinOverLimitTime_Current = 0
            blDRC_GotToTheEnd = False
            For i As Integer = 0 To 5
                lblData(i).Text = ""
            Next
            lblData(6).Text = txtTarget.Text
            lblTimeMin.Text = ""
            lblTimeMax.Text = ""
            lbMaxOver.Text = ""
            lbMinOver.Text = ""
            lbNumberOverLimit.Text = ""
            txtPI_Data.Text = ""
            Chart1.Series(0).Points.Clear()
            Chart1.Series(1).Points.Clear()
            Chart1.Series(2).Points.Clear()
            ' Locks GroupBox7, the target box and both print buttons for the length of the run;
            ' the stop branch unlocks them.
            GroupBox7.Enabled = False
            txtTarget.Enabled = False
            btnPrint.Enabled = False
            btnPrintForm.Enabled = False
            cmdRunStopDRC.Text = "Stop DRC"
            ' blDRC_Running is set before Timer1 starts, so the first tick already takes the
            ' in-run branch.
            blDRC_Running = True
            Timer1.Start()
        Else
            ' Stopping leaves the table, chart and counters as they are and enables the print
            ' buttons again; they are cleared only on the next start.
            blDRC_Running = False
            GroupBox7.Enabled = True
            txtTarget.Enabled = True
            btnPrint.Enabled = True
            btnPrintForm.Enabled = True
            cmdRunStopDRC.Text = "Run DRC"
        End If
    End Sub
End Class
