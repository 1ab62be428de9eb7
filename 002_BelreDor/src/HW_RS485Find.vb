''' <summary>
''' Scans RS485 addresses 01 to FF for a responding device and writes a new address to a device,
''' while the form is open. A search sets MainForm.strCurrentAddress to one hex address at a time
''' and queues "cm" through ComPorts. Timer1 then moves to the next address every 500 ms until
''' AddressFound is true or FF has been probed. An address change queues "mw,43,&lt;new&gt;" to
''' either global address 00 or a typed current address. Timer2 then switches to the new address,
''' sends "cm" and, 500 ms later, reports failure unless AddressChanged_Success is true. Load saves
''' and shortens MainForm's receive timeout, and cancel restores it along with AddressHold.
''' </summary>
Public Class HW_RS485Find

    ''' <summary>
    ''' Set True on load and False on cancel; nothing in this form reads it.
    ''' </summary>
    Public FindChangeAddress_Active As Boolean = False
    Public SearchAddress_Active As Boolean = False
    ''' <summary>
    ''' Two-digit hex address written back to MainForm.strCurrentAddress whenever a search stops or
    ''' the form is cancelled.
    ''' </summary>
    Public AddressHold As String = "11"
    ''' <summary>
    ''' Address being probed, from 1 to 255, shown as two-digit hex.
    ''' </summary>
    Public intAddress As Integer = 1
    ''' <summary>
    ''' Holds MainForm.tmrRxTimeOut.Interval while the form is open; Load overwrites the 2000
    ''' default with the live value before changing it.
    ''' </summary>
    Public intRxTimeOutHold As Integer = 2000
    ''' <summary>
    ''' Read on each Timer1 tick; this form only clears it, at search start and on cancel.
    ''' </summary>
    Public AddressFound As Boolean = False
    Public NewAddressCheck_Request As Boolean = False
    ''' <summary>
    ''' Timer2 step: 0 means the write was just queued, 1 means the verifying "cm" was sent.
    ''' </summary>
    Private intStage As Integer = 0
    ''' <summary>
    ''' Read by Timer2 at stage 1; this form only clears it.
    ''' </summary>
    Public AddressChanged_Success As Boolean = False
    ''' <summary>
    ''' Progress percentage shown in lblProg.
    ''' </summary>
    Private dblPFS As Double = 0

    Private Sub HW_RS485Find_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        FindChangeAddress_Active = True
        ProgressBar1.Visible = False
        lblNotify.Visible = False
        lblNotify1.Visible = False
        lblAsqAddress.Text = "00"
        lblReply.Text = ""
        ' The old interval must be saved before it is replaced, so that cancel can restore it; 400
        ' ms is below the 500 ms step of both Timer1 and Timer2.
        intRxTimeOutHold = MainForm.tmrRxTimeOut.Interval
        MainForm.tmrRxTimeOut.Interval = 400
        GroupBox2.Enabled = True
        intStage = 0
        ' Default mode writes through global address 00, so the current-address box stays hidden.
        RadioButton1.Checked = True
        RadioButton2.Checked = False
        txtCurrAddress.Visible = False
        Label4.Visible = False
        NewAddressCheck_Request = False
        AddressChanged_Success = False
        lblProg.Visible = False

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        SearchAddress_Active = False
        FindChangeAddress_Active = False
        ' Restores the saved address and timeout and stops both timers, so no tick runs against a
        ' closed form.
        MainForm.strCurrentAddress = AddressHold
        Timer1.Stop()
        Timer1.Enabled = False
        Timer2.Stop()
        Timer2.Enabled = False
        MainForm.tmrRxTimeOut.Interval = intRxTimeOutHold
        lblNotify.Visible = False
        lblNotify1.Visible = False
        AddressFound = False
        NewAddressCheck_Request = False
        AddressChanged_Success = False
        lblProg.Visible = False
        Me.Close()

    End Sub

    Private Sub btnStartSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStartSearch.Click

        ' The same button starts and stops the search, depending on SearchAddress_Active.
        If Not SearchAddress_Active Then
            AddressFound = False
            Timer1.Enabled = True
            ' Each probed address gets 500 ms before the next tick checks AddressFound.
            Timer1.Interval = 500
            btnCancel.Enabled = False
            ProgressBar1.Visible = True
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = 255
            ProgressBar1.Value = 0
            ProgressBar1.Step = 1
            SearchAddress_Active = True
            btnStartSearch.Text = "Stop"
            GroupBox2.Enabled = False
            lblNotify.Visible = False
            lblReply.Text = ""
            ' Probing starts at 1 because 00 is the global address. ToString("X") gives "1", which
            ' is padded to "01"; 10 gives "A", padded to "0A".
            intAddress = 1
            Dim strAdd As String = intAddress.ToString("X")
            If Len(strAdd) < 2 Then
                lblAsqAddress.Text = "0" + strAdd
            Else
                lblAsqAddress.Text = strAdd
            End If
            MainForm.strCurrentAddress = lblAsqAddress.Text
            ComPorts.SendComandToTxQueue("cm")
            ' Percentage is computed before PerformStep, so the first probe shows 0 %.
            dblPFS = (CDbl(ProgressBar1.Value) / CDbl(ProgressBar1.Maximum)) * 100
            lblProg.Text = Format(dblPFS, "##0.#") + " %"
            lblProg.Visible = True
            ProgressBar1.PerformStep()
            Timer1.Start()
        Else
            ' Manual stop, which restores the held address and re-enables the change-address
            ' group.
            ProgressBar1.Visible = False
            lblProg.Visible = False
            btnStartSearch.Text = "Start"
            lblNotify.Visible = True
            btnCancel.Enabled = True
            Timer1.Stop()
            Timer1.Enabled = False
            lblAsqAddress.Text = ""
            MainForm.strCurrentAddress = AddressHold
            SearchAddress_Active = False
            GroupBox2.Enabled = True
        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Stopped at once and restarted only after the next probe is queued, so ticks never
        ' overlap.
        Timer1.Stop()

        ' A true flag here refers to the address probed on the previous tick. That is why the
        ' success branch leaves lblAsqAddress showing it.
        If Not AddressFound Then
            ' Once 255 ("FF") has been probed and waited on without a reply, the next tick reports
            ' failure.
            If intAddress < 255 Then
                intAddress = intAddress + 1
                Dim strAdd As String = intAddress.ToString("X")
                If Len(strAdd) < 2 Then
                    lblAsqAddress.Text = "0" + strAdd
                Else
                    lblAsqAddress.Text = strAdd
                End If

                MainForm.strCurrentAddress = lblAsqAddress.Text
                ComPorts.SendComandToTxQueue("cm")
                ' For example, Value 127 gives 127 / 255 * 100 = 49.80..., which the "##0.0#"
                ' format displays as "49.8 %".
                dblPFS = (CDbl(ProgressBar1.Value) / CDbl(ProgressBar1.Maximum)) * 100
                lblProg.Text = Format(dblPFS, "##0.0#") + " %"
                ProgressBar1.PerformStep()
                Timer1.Start()
            Else
                btnCancel.Enabled = True
                lblAsqAddress.Text = ""
                ProgressBar1.Visible = False
                lblProg.Visible = False
                btnStartSearch.Text = "Start"
                Timer1.Enabled = False
                ' The held address is restored on failure too, so MainForm stops sending to the
                ' last probed address.
                MainForm.strCurrentAddress = AddressHold
                SearchAddress_Active = False
                lblNotify.ForeColor = Color.Red
                lblNotify.Text = "Failure: SMVI H/W Address is NOT FOUND!"
                lblNotify.Visible = True
                GroupBox2.Enabled = True
                Beep()
            End If
        Else
            btnCancel.Enabled = True
            ProgressBar1.Visible = False
            btnStartSearch.Text = "Start"
            Timer1.Enabled = False
            ' The found address stays visible in lblAsqAddress, while MainForm goes back to the
            ' held address.
            MainForm.strCurrentAddress = AddressHold
            SearchAddress_Active = False
            lblNotify.Text = "Success: SMVI H/W Address is FOUND!"
            lblNotify.ForeColor = Color.Green
            lblNotify.Visible = True
            GroupBox2.Enabled = True
            lblProg.Visible = False
            Beep()
        End If

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton1.CheckedChanged

        ' Showing the current-address box switches btnChangeAddress to direct addressing.
        If RadioButton1.Checked Then
            txtCurrAddress.Visible = False
            Label4.Visible = False
        Else
            txtCurrAddress.Visible = True
            Label4.Visible = True
        End If

    End Sub

    Private Sub txtNewAddress_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewAddress.KeyPress

        ' Only digits, backspace (8), A–F (65–70) and a–f (97–102) get through; any other key is
        ' swallowed. Lowercase stays as typed.
        Dim myKey As Short = Asc(e.KeyChar)

        If Not IsNumeric(Chr(myKey)) And myKey <> 8 Then
            If myKey < 65 Or myKey > 70 Then
                If myKey < 97 Or myKey > 102 Then
                    e.Handled = True
                End If
            End If
        End If

        ' A null character is always rejected.
        If myKey = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtCurrAddress_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCurrAddress.KeyPress

        ' Same hex-only filter as txtNewAddress.
        Dim myKey As Short = Asc(e.KeyChar)

        If Not IsNumeric(Chr(myKey)) And myKey <> 8 Then
            If myKey < 65 Or myKey > 70 Then
                If myKey < 97 Or myKey > 102 Then
                    e.Handled = True
                End If
            End If
        End If

        If myKey = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub btnChangeAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChangeAddress.Click

        ' Global mode: the write is addressed to 00, so any device on the bus can act on it.
        If RadioButton1.Checked Then
            If Len(txtNewAddress.Text) > 0 Then
                ' A single hex digit is padded, so "5" becomes "05" and the command becomes
                ' "mw,43,05".
                If Len(txtNewAddress.Text) = 1 Then
                    txtNewAddress.Text = "0" + txtNewAddress.Text
                End If
                ' 00 is refused because it is the global address the write itself uses.
                If txtNewAddress.Text <> "0" And txtNewAddress.Text <> "00" Then
                    intStage = 0
                    AddressChanged_Success = False
                    lblNotify1.Visible = False
                    NewAddressCheck_Request = True
                    MainForm.strCurrentAddress = "00"
                    ComPorts.SendComandToTxQueue("mw,43," + txtNewAddress.Text)
                    ' Timer2 runs the verification 500 ms after the write is queued.
                    Timer2.Interval = 500
                    Timer2.Enabled = True
                    Timer2.Start()
                Else
                    MessageBox.Show("Address 00 is reserved for Global Commnds! Not Valid Value: " + txtNewAddress.Text + ControlChars.NewLine +
                                    "Please correct New Address Value and try again!")
                End If
            Else
                MessageBox.Show("New Address Value can not be empty! Not Valid Value: " + txtNewAddress.Text + ControlChars.NewLine +
                                "Please correct New Address Value and try again!")
            End If
        Else
            If Len(txtNewAddress.Text) > 0 Then
                If Len(txtCurrAddress.Text) > 0 Then
                    If Len(txtNewAddress.Text) = 1 Then
                        txtNewAddress.Text = "0" + txtNewAddress.Text
                    End If
                    ' Both fields are padded before validation, so a typed "0" is caught as "00".
                    If Len(txtCurrAddress.Text) = 1 Then
                        txtCurrAddress.Text = "0" + txtCurrAddress.Text
                    End If
                    If txtNewAddress.Text <> "0" And txtNewAddress.Text <> "00" Then
                        If txtCurrAddress.Text <> "0" And txtCurrAddress.Text <> "00" Then
                            intStage = 0
                            AddressChanged_Success = False
                            lblNotify1.Visible = False
                            NewAddressCheck_Request = True
                            ' Direct mode: only the device at the typed current address is sent
                            ' the write.
                            MainForm.strCurrentAddress = txtCurrAddress.Text
                            ComPorts.SendComandToTxQueue("mw,43," + txtNewAddress.Text)
                            Timer2.Interval = 500
                            Timer2.Enabled = True
                            Timer2.Start()
                        Else
                            MessageBox.Show("Address 00 is reserved for Global Commnds! Not Valid Value: " + txtCurrAddress.Text + ControlChars.NewLine +
                                            "Please correct Current Address Value and try again!")
                        End If
                    Else
                        MessageBox.Show("Address 00 is reserved for Global Commnds! Not Valid Value: " + txtNewAddress.Text + ControlChars.NewLine +
                                        "Please correct New Address Value and try again!")
                    End If
                Else
                    MessageBox.Show("Current Address Value can not be empty! Not Valid Value: " + txtCurrAddress.Text + ControlChars.NewLine +
                                    "Please correct Current Address Value and try again!")
                End If
            Else
                MessageBox.Show("New Address Value can not be empty! Not Valid Value: " + txtNewAddress.Text + ControlChars.NewLine +
                                "Please correct New Address Value and try again!")
            End If
        End If

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        Timer2.Stop()

        ' Stage 0 switches MainForm to the new address and probes it with "cm"; the restart gives
        ' that probe 500 ms.
        If intStage = 0 Then
            MainForm.strCurrentAddress = txtNewAddress.Text
            intStage = intStage + 1
            ComPorts.SendComandToTxQueue("cm")
            Timer2.Start()
        Else
            ' On success nothing is shown here, and NewAddressCheck_Request is left set.
            If Not AddressChanged_Success Then
                lblNotify1.ForeColor = Color.Red
                lblNotify1.Text = "Address is not changed!"
                lblNotify1.Visible = True
                NewAddressCheck_Request = False
                intStage = 0
                Beep()
            End If
            ' Timer2 ends after stage 1 in both outcomes, and MainForm.strCurrentAddress keeps the
            ' new address.
            Timer2.Enabled = False
        End If

    End Sub

End Class
