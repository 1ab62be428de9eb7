' Runs an as-found calibration session on a flow device's primary gas table. It queues commands to
' the device, reads table memory in two timed passes, then polls live readings that the operator
' can capture into one of sixteen table rows. Load switches units to %FS and starts Timer2, whose
' single tick calls GetLinTable; that arms Timer1, whose first tick reads the second memory block
' and whose later ticks poll flow and color the capture button by deviation. RadioButton_Click
' sets ActiveTBIndex, which the key handlers, the capture button and the poll all share. Rows can
' be printed or saved as a tab-separated log, and closing sends cleanup commands and restores the
' previous units.
Imports System.IO
Public Class PGTCalibrationAsFound
    Inherits System.Windows.Forms.Form
    '   New Arrays: Labels for Table data for Linear Gas Table
    Friend LTFormCompLoaded As Boolean = False
    ''' <summary>
    ''' Each row array declared with (17) has slots 0 to 17, but every loop in this class touches
    ''' only rows 0 to 15.
    ''' </summary>
    Friend labels(17) As Label
    Friend lblDescr(17) As Label
    Friend chkMask(17) As CheckBox
    Friend rdButton(17) As RadioButton
    Friend txtPFS(17) As TextBox
    Friend txtRefFlowEU(17) As TextBox

    ''' <summary>
    ''' EELoaded is False until Timer1 has queued the second block of memory reads; it chooses which
    ''' branch Timer1_Tick takes.
    ''' </summary>
    Friend EELoaded As Boolean = False
    Friend EEMemInd As Integer
    Friend EELoadActive As Boolean = False
    Friend PFS(17) As String
    Friend FValue(17) As String

    Friend lblSResistence(17) As Label
    Friend lblSCTemperature(17) As Label

    Friend lblFlowFS(17) As String
    Friend lblFlowUnits(17) As String
    Friend lblDUTFlowEU(17) As Label
    Friend lblDUTFlowPFS(17) As Label
    Friend lblFlowSensorCounts(17) As Label
    Friend lblLinearCounts(17) As Label
    ''' <summary>
    ''' Row selected by the radio buttons; it starts at 0 and is read by both key handlers,
    ''' Timer1_Tick and btnAutoAdjust_Click.
    ''' </summary>
    Friend ActiveTBIndex As Integer
    Dim toolTip1 As New ToolTip()
    ''' <summary>
    ''' Absolute gap between the target %F.S. and the DUT reading, written by both Timer1_Tick and
    ''' btnAutoAdjust_Click against the same 7.5 limit.
    ''' </summary>
    Dim dblDifPFS As Double = 0.0

    ''' <summary>
    ''' Closing the dialog keeps the instance, so its row arrays and entered values remain for the next
    ''' Show.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Timer1.Stop()
        Timer1.Enabled = False
        Me.Close()
    End Sub

    Friend Sub RadioButton_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim arrRdBtnWarMsg(4) As String
        ' Walks all sixteen rows on every click, so only the checked row stays editable and
        ' highlighted and every other row is reset.
        For J As Byte = 0 To 15
            If rdButton(J).Checked Then
                ' Rows 0 and 15 keep their %F.S. box disabled, so their target values cannot be
                ' changed, while their reference flow box is still enabled.
                If J <> 0 And J <> 15 Then
                    txtPFS(J).Enabled = True
                End If
                txtPFS(J).BackColor = Color.Yellow
                txtRefFlowEU(J).Enabled = True
                txtRefFlowEU(J).BackColor = Color.Yellow
                lblSResistence(J).BackColor = Color.Yellow
                lblSCTemperature(J).BackColor = Color.Yellow
                ActiveTBIndex = J
            Else
                txtPFS(J).Enabled = False
                txtPFS(J).BackColor = Color.White
                txtRefFlowEU(J).Enabled = False
                txtRefFlowEU(J).BackColor = Color.White
                lblSResistence(J).BackColor = Color.White
                lblSCTemperature(J).BackColor = Color.White
                ' A row that already has a captured DUT reading but no reference flow raises a
                ' message and turns MistyRose. This runs for each such row on every click, so
                ' several rows can raise several messages in a row.
                If Len(lblDUTFlowEU(J).Text) > 0 Then
                    If Len(txtRefFlowEU(J).Text) = 0 Then
                        arrRdBtnWarMsg(0) = "Reference Flow Rate for "
                        arrRdBtnWarMsg(1) = txtPFS(J).Text
                        arrRdBtnWarMsg(2) = " %F.S. is not entered!"
                        arrRdBtnWarMsg(3) = ""
                        arrRdBtnWarMsg(4) = vbCrLf & "Please Eneter Flow Rate reading from Reference Standard!"
                        MessageBox.Show(String.Concat(arrRdBtnWarMsg))
                        txtRefFlowEU(J).BackColor = Color.MistyRose
                    Else
                        txtRefFlowEU(J).BackColor = Color.White
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sent when the form closes, Cancel included.
    ''' </summary>
    Private Sub PGTCalibrationAsFound_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Ind As Integer
        Dim TmpStr As String
        Timer1.Stop()
        Timer1.Enabled = False
        ' Cleared so that other code checking EELoadActive sees that the table load has ended.
        EELoadActive = False
        SendComandToTxQueue("write,9,0")
        SendComandToTxQueue("write,11,0")
        SendComandToTxQueue("mr,20")
        ' EU_Hold holds the units to restore. Spaces are removed one at a time before sending, so
        ' "L / min" goes out as "u,L/min".
        If MainForm.EU_Hold <> allGiDevices(MainForm.CurDevInd).VolFlowUnits Then
            If Len(MainForm.EU_Hold) > 0 Then
                TmpStr = MainForm.EU_Hold
                Do
                    Ind = InStr(TmpStr, " ")
                    If Ind <> 0 Then TmpStr = Microsoft.VisualBasic.Left(TmpStr, Ind - 1) & Mid(TmpStr, Ind + 1)
                Loop While Ind <> 0
                SendComandToTxQueue("u," & TmpStr)
            End If
        End If
    End Sub

    Friend Sub PFSTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim iValue As Integer
        ' Digits, backspace (8) and the period (46) pass through unchanged. Enter (13) only checks
        ' the range, and the key is still passed on. Any other key sets iValue to 0, so it is
        ' swallowed.
        iValue = Asc(e.KeyChar)
        If Not IsNumeric(Chr(iValue)) And iValue <> 8 And iValue <> 46 Then
            If iValue = 13 Then
                ' The check uses Val, so text like "12.5.3" is read as 12.5 and text with no
                ' leading number is read as 0, which is in range.
                If Val(txtPFS(ActiveTBIndex).Text) >= 0 And Val(txtPFS(ActiveTBIndex).Text) <= 100 Then
                Else
                    MessageBox.Show("PFS Value is out of the range [0-100.0] %F.S.: " & _
                                    txtPFS(ActiveTBIndex).Text & vbCrLf & "Please correct settings and try again!")
                End If
            Else
                iValue = 0
            End If
        End If
        If iValue = 0 Then e.Handled = True
    End Sub

    Friend Sub txtRefFlowEU_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim iValue As Integer
        Dim J As Integer
        iValue = Asc(e.KeyChar)
        ' Same key filter as PFSTextBox_KeyPress, but Enter checks the reference flow of the
        ' active row against -100 to 999000.
        If Not IsNumeric(Chr(iValue)) And iValue <> 8 And iValue <> 46 Then
            If iValue = 13 Then
                If Val(txtRefFlowEU(ActiveTBIndex).Text) >= -100 And Val(txtRefFlowEU(ActiveTBIndex).Text) <= 999000 Then
                    J = 69 - ActiveTBIndex * 2
                    If J >= 39 And J <= 69 Then
                    End If
                Else
                    MessageBox.Show("Adjusted Lin. Counts Value is out of the range [-100-60000] counts: " & _
                                    "[" & txtRefFlowEU(ActiveTBIndex).Text & "] " & vbCrLf & "Please correct settings and try again!")
                End If
            Else
                iValue = 0
            End If
        End If
        If iValue = 0 Then e.Handled = True
    End Sub

    Private Sub PGTCalibrationAsFound_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        EELoaded = False
        ' Stays True while the table is loading and is cleared again in FormClosing.
        EELoadActive = True
        cmdStartStop.Text = "Stop Update"
        ' Start/Stop and Print stay disabled until Timer1 has queued the second memory pass and
        ' started polling.
        cmdStartStop.Enabled = False
        Button2.Enabled = False
        Me.Text = "Primary Gas Table Calibration [N2]"
        btnAutoAdjust.Enabled = True
        ' Create ToolTip
        toolTip1.AutomaticDelay = 500
        ' Set up the ToolTip text for the Object
        toolTip1.SetToolTip(Me.cmdStartStop, "Start/Stop Flow and Sensor reading update")
        toolTip1.SetToolTip(Me.btnAutoAdjust, "Save Data Point in to the Calibration Log")
        toolTip1.SetToolTip(Me.TextBox1, "ZFM Measured Flow Rate")
        toolTip1.SetToolTip(Me.lblSensorCounts, "Sensor Compensated Average Reading")

        lblSenCounts.Visible = True
        lblSCTemp.Visible = True

        Label7.Visible = True
        Label8.Visible = True
        Timer2.Enabled = True
        ' Switches the device to %FS units; FormClosing later sends EU_Hold back if it differs
        ' from the device's VolFlowUnits.
        SendComandToTxQueue("u,%FS")
        ' One second after load, Timer2 fires once and starts the table read.
        Timer2.Interval = 1000
        Timer2.Start()
        ' Items are added only when the list is empty, so showing the form again does not add them
        ' twice.
        If cmbVolUnits.Items.Count = 0 Then
            cmbVolUnits.Items.AddRange(New Object() _
                                       {"%", "ml/sec", "ml/min", "ml/hr", "L/sec", "L/min", "L/hr"})
        End If
        cmbVolUnits.SelectedItem = "ml/min"
        lblEngUnits.Text = "ml/min"
    End Sub

    Friend Function GetLinTable() As Integer
        Dim TmpReadValue As Integer = 0
        Dim MemInd As Integer
        Dim I As Byte
        ' Queues sixteen memory reads at 70, 68, ... 40 (&H46 stepping down by 2). Timer1 then
        ' reads the interleaved addresses 69 down to 39 starting at &H45.
        MemInd = &H46
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = 31
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        Me.Text = "Primary Gas Table Cal. As Found [N2] FS: " & allGiDevices(MainForm.CurDevInd).PrimaryGasTableN2_FS & " L/min"
        For I = 0 To 15
            SendComandToTxQueue("mr," & MemInd.ToString)
            MemInd = MemInd - 2
        Next
        EEMemInd = &H45
        Timer1.Interval = 3000
        Timer1.Start()
        ' Always returns 0; the table values arrive through the command queue, not through this
        ' return value.
        Return TmpReadValue
    End Function

    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Stopped before GetLinTable runs, so the table read is started only once per load.
        Timer2.Stop()
        Timer2.Enabled = False
        GetLinTable()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim dblPFS As Double
        Dim dblDutFlow As Double
        Dim I As Byte

        ' First pass: queues reads at 69, 67, ... 39 and enables Start/Stop. Later passes poll the
        ' live readings.
        If Not EELoaded Then
            Timer1.Stop()
            For I = 0 To 15
                SendComandToTxQueue("mr," & EEMemInd.ToString)
                EEMemInd = EEMemInd - 2
            Next
            EELoaded = True
            ' The interval set here does not last, because both branches fall through to the
            ' restart at 1000 ms below.
            Timer1.Interval = 3000
            Timer1.Start()
            cmdStartStop.Enabled = True
        Else
            Timer1.Stop()
            Button2.Enabled = True

            SendComandToTxQueue("f")
            SendComandToTxQueue("read,7")
            ' Copies the VolFlow value already held for the device; the "f" and "read,7" queued
            ' just above are not awaited here.
            TextBox1.Text = allPiDevices(MainForm.CurDevInd).VolFlow

            SendComandToTxQueue("read,0")
            SendComandToTxQueue("read,6")

            dblPFS = Val(txtPFS(ActiveTBIndex).Text)
            dblDutFlow = Val(TextBox1.Text)
            dblDifPFS = Math.Abs(dblPFS - dblDutFlow)
            ' Example: a target of 50 with a DUT reading of 43 gives 7, which is within 7.5, so
            ' the button turns yellow; a reading of 42 gives 8, so it turns red.
            If dblDifPFS <= 7.5 Then
                btnAutoAdjust.BackColor = Color.Yellow
            Else
                btnAutoAdjust.BackColor = Color.Red
            End If
        End If
        Timer1.Interval = 1000
        Timer1.Start()
    End Sub

    Private Sub cmbVolUnits_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbVolUnits.SelectedIndexChanged
        If cmbVolUnits.SelectedIndex >= 0 Then
            lblEngUnits.Text = cmbVolUnits.SelectedItem.ToString
        End If
    End Sub

    Private Sub btnAutoAdjust_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAutoAdjust.Click
        Dim tmpStr As String
        Dim Ind As Integer
        Dim tpStr As String
        Dim MsgText As String
        Dim MsgResult As MsgBoxResult
        Dim MsgStyle As MsgBoxStyle
        Dim Title As String

        Dim dblDutFlow As Double
        Dim dblPFS As Double

        MsgText = "WARNING: Difference between target flow: [" & txtPFS(ActiveTBIndex).Text & _
                "] and DUT actual reading: [" & TextBox1.Text & "] is more than 7.5 %F.S." & vbCrLf & _
                "Do You Want take this reading any way?"
        ' OK/Cancel with Cancel as the default button, so pressing Enter does not accept an
        ' out-of-tolerance reading.
        MsgStyle = MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2
        Title = "Click [OK] to Accept, [Cancel] to exit without Saving"

        dblPFS = Val(txtPFS(ActiveTBIndex).Text)
        dblDutFlow = Val(TextBox1.Text)
        dblDifPFS = Math.Abs(dblPFS - dblDutFlow)
        ' Only a gap over 7.5 %F.S. asks for confirmation; choosing Cancel leaves the row
        ' unchanged.
        If dblDifPFS > 7.5 Then
            MsgResult = MsgBox(MsgText, MsgStyle, Title)
            If MsgResult = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If
        ' "#####" rounds to a whole number and prints no digits for zero, so a reading of 1234.6
        ' is stored as "1235" and a reading of 0 as an empty string.
        If Len(lblSensorCounts.Text) > 0 Then lblFlowSensorCounts(ActiveTBIndex).Text = Format(Val(lblSensorCounts.Text), "#####")
        If Len(lblFlowEU.Text) > 0 Then lblDUTFlowEU(ActiveTBIndex).Text = lblFlowEU.Text
        If Len(TextBox1.Text) > 0 Then lblDUTFlowPFS(ActiveTBIndex).Text = TextBox1.Text
        ' Resistance is the text before the first comma, so "1234.5,27.3" stores "1234.5". Text
        ' with no comma, or with a leading comma, leaves the row's value as it was.
        If Len(lblSenCounts.Text) > 0 Then
            tmpStr = lblSenCounts.Text
            Ind = InStr((tmpStr), ",")
            If Ind > 0 Then
                tpStr = Microsoft.VisualBasic.Left(tmpStr, Ind - 1)
                If Len(tpStr) > 0 Then
                    lblSResistence(ActiveTBIndex).Text = tpStr
                End If
            End If
        End If
        If Len(lblSCTemp.Text) > 0 Then
            tmpStr = lblSCTemp.Text
            ' Temperature is the text before the first "C", so "25.4 C" stores "25.4 " with its
            ' trailing space kept.
            Ind = InStr((tmpStr), "C")
            If Ind > 0 Then
                tpStr = Microsoft.VisualBasic.Left(tmpStr, Ind - 1)
                If Len(tpStr) > 0 Then
                    lblSCTemperature(ActiveTBIndex).Text = tpStr
                End If
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GroupBox1.Text = "PGT Linearizer Table Device S/N: " & _
                          allGiDevices(MainForm.CurDevInd).SerialNumber & _
                         "  GT:" & Format(CInt(Val(allGiDevices(MainForm.CurDevInd).GasTableNumber)) + 1, "##") & " " & _
                         allGiDevices(MainForm.CurDevInd).FlowingFluid
        PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.ClientAreaOnly)
    End Sub

    Private Sub btnSaveCal_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSaveCal.Click
        Dim fSaveInfo As New SaveFileDialog
        Dim Download As Boolean = True
        Dim TmpStr As String
        Dim Ind As Integer
        Dim FileName As String
        Dim OutFName As String
        Dim NewFile As Boolean = False
        Dim DateStr As String
        Dim MsgText As String
        Dim MsgResult As MsgBoxResult
        Dim MsgStyle As MsgBoxStyle
        Dim Title As String

        MsgText = "WARNING: Some data fields are Empty!" & vbCrLf & _
                "Do You Want Save Primary Gas Table Calibration As Found Parameters any way?"
        MsgStyle = MsgBoxStyle.Information + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2
        Title = "Click [OK] to Save, [Cancel] to exit without Saving"

        ' Download turns False if any of the sixteen rows lacks a resistance or a temperature. The
        ' user can still go on and save.
        For I As Integer = 0 To 15
            If Len(lblSResistence(I).Text) = 0 Then
                Download = False
            End If
            If Len(lblSCTemperature(I).Text) = 0 Then
                Download = False
            End If
        Next
        If Download = False Then
            MsgResult = MsgBox(MsgText, MsgStyle, Title)
            If MsgResult = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        fSaveInfo.InitialDirectory = "R:\Electronics Calibrations\OOB\"
        fSaveInfo.Filter = "Primary Calibration as Found Log Files (*.PCF)|*.pcf|All Files (*.*)|*.*"
        fSaveInfo.FilterIndex = 1
        fSaveInfo.RestoreDirectory = True
        ' The underscore separator is added only when a serial number exists, so the name does not
        ' start with an underscore.
        If Len(allGiDevices(MainForm.CurDevInd).SerialNumber) > 0 Then
            DateStr = Date.Now.ToString("_MM-dd-yyyy_HH-mm-ss")
        Else
            DateStr = Date.Now.ToString("MM-dd-yyyy_HH-mm-ss")
        End If
        FileName = allGiDevices(MainForm.CurDevInd).SerialNumber
        TmpStr = FileName
        ' Each pass drops everything up to the next colon, so "A:B:123" becomes "123". A serial
        ' ending in a colon leaves an empty name.
        Do
            Ind = InStr(TmpStr, ":")
            If Ind Then
                TmpStr = Mid(TmpStr, Ind + 1)
            End If
        Loop While Ind

        FileName = TmpStr
        fSaveInfo.FileName = FileName & DateStr & "_PGTCalAsFound"
        If fSaveInfo.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Dim myStream As Stream = Nothing
            Try
                Dim myStreamWriter As StreamWriter
                myStream = fSaveInfo.OpenFile()

                If (myStream IsNot Nothing) Then
                    myStreamWriter = New StreamWriter(myStream)
                    OutFName = fSaveInfo.FileName
                    NewFile = True

                    'File Header
                    Dim tempStr As String = "ZFM PGT Calibration as Found " & FileName & DateStr & _
                                            " [N2] FS: " & allGiDevices(MainForm.CurDevInd).PrimaryGasTableN2_FS & " L/min"
                    myStreamWriter.WriteLine(tempStr)

                    tempStr = ""
                    myStreamWriter.WriteLine(tempStr)

                    'Table Data
                    Dim iInd As Integer
                    ' Sixteen lines with eight tab-separated fields: target %F.S., reference flow,
                    ' DUT flow EU, DUT %F.S., resistance, temperature, sensor counts and linear
                    ' counts.
                    For iInd = 0 To 15
                        tempStr = ""
                        tempStr = txtPFS(iInd).Text & vbTab & txtRefFlowEU(iInd).Text & vbTab & _
                                  lblDUTFlowEU(iInd).Text & vbTab & lblDUTFlowPFS(iInd).Text & vbTab & _
                                  lblSResistence(iInd).Text & vbTab & lblSCTemperature(iInd).Text & vbTab & _
                                  lblFlowSensorCounts(iInd).Text & vbTab & lblLinearCounts(iInd).Text
                        myStreamWriter.WriteLine(tempStr)
                    Next
                    myStreamWriter.Close()
                    myStream.Close()
                    NewFile = False
                    OutFName = ""
                    MessageBox.Show("ZFM PGT Calibration as Found data has been saved! Click OK to Exit!")
                Else
                    MessageBox.Show("Error opening File: " & fSaveInfo.FileName & "   Can not open!")
                End If

            Catch Ex As Exception
                ' Closes the stream on failure; any error from that close is swallowed so that the
                ' original message is still shown.
                If myStream IsNot Nothing Then
                    Try
                        myStream.Close()
                    Catch
                    End Try
                End If
                MessageBox.Show(Ex.Message)
            End Try
        Else

        End If
    End Sub

    Private Sub cmdStartStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStartStop.Click
        ' The button's own caption holds the state. Stopping also disables capture so that no
        ' stale reading is saved.
        If cmdStartStop.Text = "Stop Update" Then
            cmdStartStop.Text = "Start Update"
            Timer1.Stop()
            btnAutoAdjust.Enabled = False
        Else
            btnAutoAdjust.Enabled = True
            cmdStartStop.Text = "Stop Update"
            Timer1.Start()
        End If
    End Sub

End Class
