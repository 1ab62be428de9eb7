' Lets the user choose the current device's gas table index, either from a drop-down whose list
' position is the index or by typing an index, including user-defined mixtures numbered from 200.
' On load it fills the list, shows the device's active index and queues the "mr,129" and "di"
' commands. The list and the text box are kept in step: choosing an entry writes its position into
' the text box, and Enter in the text box selects the matching entry or hides the list for a
' mixture index. The execute button checks the typed index, queues "g,<index>" only when it
' differs from the active one, and starts a one-shot timer whose tick queues the same two commands
' again.
Imports system.windows.forms
Imports System.io
Imports System.stringsplitoptions

Public Class GasTablePanel
    Inherits TaskPanelBase
    ''' <summary>
    ''' GetInstance creates this on its first call and returns the same object on every later call.
    ''' Nothing in this class sets it back to Nothing.
    ''' </summary>
    Public Shared panelInstance As GasTablePanel
    Private searchResults As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
    Private directory As String
    Private recurse As Boolean
    Private wildCards As String()
    ''' <summary>
    ''' Stays False until GasTablePanel_Load has filled the list and queued the first reads.
    ''' </summary>
    Friend SetUpCompleted As Boolean

    Public Shared Function GetInstance() As GasTablePanel

        If panelInstance Is Nothing Then
            panelInstance = New GasTablePanel()
        End If
        Return panelInstance

    End Function

    Sub New()
        MyBase.New()
        SetUpCompleted = False
        InitializeComponent()
    End Sub

    Private Sub GasTablePanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Batches the control changes below until ResumeLayout.
        Me.SuspendLayout()

        GroupBox2.Text = "Select Gas"
        ExececuteMethodButton.Visible = True

        ' The count check keeps a repeated Load on the same instance from appending the names a
        ' second time.
        If cmbGasList.Items.Count = 0 Then
            With cmbGasList.Items
                ' An entry's position is the index sent with "g", so inserting or reordering names
                ' shifts every later index. Some names appear at more than one position.
                .AddRange(New String() _
{"Air",
"Argon",
"Carbon Dioxide",
"Nitrogen",
"Oxygen",
"Helium",
"Carbon Monoxide",
"Ethylene",
"Ethane",
"n-Butane",
"i-Butane",
"Propane",
"Deuterium",
"Hydrogen",
"Nitrous Oxide",
"Methane",
"Neon",
"Krypton",
"Sulfur Hexafluoride",
"Xenon",
"Acetylene",
"25CO2/75Ar",
"10CO2/90Ar",
"8CO2/92Ar",
"2CO2/98Ar",
"75CO2/25Ar",
"75He/25Ar",
"25He/75Ar",
"He A1025",
"StargonCS",
"95Ar/5CH4",
"Reserved1 NC",
"Reserved2 NC",
"Reserved3 NC",
"Reserved4 NC",
"Reserved5 NC",
"5%CH4/95CO2",
"10CH4/90CO2",
"15CH4/85CO2",
"20CH4/80CO2",
"25CH4/75CO2",
"30CH4/70CO2",
"35CH4/65CO2",
"40CH4/60CO2",
"45CH4/55CO2",
"50CH4/50CO2",
"55CH4/45CO2",
"60CH4/40CO2",
"65CH4/35CO2",
"70CH4/30CO2",
"75CH4/25CO2",
"80CH4/20CO2",
"85CH4/15CO2",
"90CH4/10CO2",
"95CH4/5CO2",
"Reserved6 NC",
"32O2/68N2",
"36O2/64N2",
"40O2/60N2",
"20O2/80He",
"21O2/79He",
"30O2/70He",
"40O2/60He",
"50O2/50He",
"60O2/40He",
"80O2/20He",
"99O2/1He",
"Enri Air-40O2",
"Enri Air-60O2",
"Enri Air-80O2",
"Metabolic Exhal",
"5CH4/95Ar",
"10CH4/90Ar",
"Reserved7 NC",
"Synth Gas 1",
"Synth Gas 2",
"Synth Gas 3",
"Synth Gas 4",
"Natural Gas 1",
"Natural Gas 2",
"Natural Gas 3",
"Coal Gas",
"75H2/25N2",
"66.67H2/33.33O2",
"HD-5 LPG",
"HD-10 LPG",
"Reserved8 NC",
"Reserved9 NC",
"Reserved10NC",
"Laser 4.5CO2",
"Laser 6CO2",
"Laser 7CO2",
"Laser 9CO2",
"9Ne/91He",
"Laser 9.4CO2",
"Reserved11NC",
"Reserved12NC",
"Reserved13NC",
"Reserved14NC",
"89O2/7N2/4Ar",
"93O2/3N2/4Ar",
"95O2/1N2/4Ar",
"Reserved15NC",
"Reserved16NC",
"Flue Gas 2.5O2",
"Flue Gas 2.9O2",
"Flue Gas 3.7O2",
"Flue Gas 7O2",
"Flue Gas 10O2",
"Flue Gas 13O2",
"Reserved17NC",
"Reserved18NC",
"Reserved19NC",
"Reserved20NC",
"2CO2/98Ar",
"8CO2/92Ar",
"10CO2/90Ar",
"15CO2/85Ar",
"20CO2/80Ar",
"25CO2/75Ar",
"50CO2/50Ar",
"75CO2/25Ar",
"25He/75Ar",
"50He/50Ar",
"75He/25Ar",
"90He/10Ar",
"He A-1025",
"StargonCS",
"Reserved21NC"
})
            End With
        End If

        Dim GasInd As Integer
        ' An empty ActiveGasTable means no index is known yet, and the check keeps CInt from being
        ' reached. For example, "4" selects the fifth entry, "Oxygen", while a mixture index such
        ' as 201 selects nothing and leaves the text box as it was.
        If (Len(allGiDevices(MainForm.CurDevInd).ActiveGasTable) > 0) Then
            GasInd = CInt(allGiDevices(MainForm.CurDevInd).ActiveGasTable)

            If GasInd >= 0 And GasInd < 129 Then
                ' Setting SelectedIndex also raises cmbGasList_SelectedIndexChanged, which writes
                ' the same index to the text box.
                cmbGasList.SelectedIndex = GasInd
                txtNewGasIndex.Text = CStr(GasInd)
            End If

        End If

        lblUDMnotification.Visible = False
        cmbGasList.Visible = True

        InitializeUserControls()

        Me.ResumeLayout()
        Me.Update()

        UpdateParameters()

        SetUpCompleted = True

    End Sub

    Private Sub InitializeUserControls()

        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False

    End Sub

    Private Sub UpdateParameters()

        ' Only the interval is set here. The timer runs only after ExececuteMethodButton_Click
        ' starts it.
        Timer1.Interval = 1000
        SendComandToTxQueue("mr,129")
        SendComandToTxQueue("di")

    End Sub

    Private Sub txtAlarmHTL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keyAscii As Integer = Asc(e.KeyChar)
        ' Accepts digits, backspace (8), minus (45) and period (46), and swallows every other key.
        ' txtAlarmLTL_KeyPress applies the same filter.
        If Not IsNumeric(Chr(keyAscii)) And keyAscii <> 8 And keyAscii <> 45 And keyAscii <> 46 Then
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub txtAlarmLTL_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim keyAscii As Integer = Asc(e.KeyChar)
        If Not IsNumeric(Chr(keyAscii)) And keyAscii <> 8 And keyAscii <> 45 And keyAscii <> 46 Then
            keyAscii = 0
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click

        Timer1.Interval = 1000

        ' The entry is held to the Enter key's rules first: a whole number in 0-128, or 200 up to
        ' the last mixture. The g command is then queued when the device's current index is not
        ' yet known or differs from the entered one, and the read-back timer starts either way.
        Dim NewIndex As String = txtNewGasIndex.Text
        ' OrElse stops at the first failure, so CInt never sees non-numeric text or a decimal
        ' point. For example, with NumUserDefMixtures "3", the values 0-128 and 200-202 pass,
        ' while 129, 203 and "12.0" are rejected.
        If Not IsNumeric(NewIndex) OrElse InStr(NewIndex, ".") > 0 OrElse Not ((CInt(NewIndex) >= 0 And CInt(NewIndex) <= 128) Or _
            (CInt(NewIndex) >= 200 And CInt(NewIndex) < 200 + Val(allGiDevices(MainForm.CurDevInd).NumUserDefMixtures))) Then
            MessageBox.Show("Selected Gas Index is out of range: " & NewIndex & vbCrLf & "Make correction and try again! Click [OK] to continue.")
            Exit Sub
        End If
        ' OrElse skips the CInt on an empty ActiveGasTable. With active "4" and entry "4", no
        ' command is queued, but the timer still starts and re-reads.
        If Len(allGiDevices(MainForm.CurDevInd).ActiveGasTable) = 0 OrElse Not CInt(txtNewGasIndex.Text) = CInt(allGiDevices(MainForm.CurDevInd).ActiveGasTable) Then
            SendComandToTxQueue("g," & txtNewGasIndex.Text)
        End If
        ' The Tick handler stops the timer, so each click produces a single re-read about one
        ' second later.
        Timer1.Enabled = True
        Timer1.Start()
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click

        ' Re-reads the device without changing what is typed or selected.
        UpdateParameters()

    End Sub

    ''' <summary>
    ''' The range checks run before the order check, and each failure shows its own message and
    ''' returns at once. Val reads only a leading number, so "abc" counts as 0. For example, high
    ''' "25" with low "30" passes both range checks but fails the order check. The bound -20.1
    ''' itself is allowed.
    ''' </summary>
    Private Function CheckLimits(ByVal HiLimit As String, ByVal LowLimit As String) As Boolean

        Dim CheckLimitsOK As Boolean = True

        Dim AlarmHTL As Double = Val(HiLimit)
        Dim AlarmLTL As Double = Val(LowLimit)

        If (AlarmHTL > 260 Or AlarmLTL > 260) Then
            MessageBox.Show("Temperature Alarm Limits Values more than 260 deg C: " & HiLimit & "   " & LowLimit & vbCrLf & "Please correct settings and try again!")
            CheckLimitsOK = False
            Return CheckLimitsOK
        End If

        If (AlarmHTL < -20.1 Or AlarmLTL < -20.1) Then
            MessageBox.Show("Temperature Alarm Limits Values less than -20.1 deg C: " & HiLimit & "   " & LowLimit & vbCrLf & "Please correct settings and try again!")
            CheckLimitsOK = False
            Return CheckLimitsOK
        End If

        If AlarmLTL >= AlarmHTL Then
            MessageBox.Show("Value of the High Alarm Limit has to be more than Values of the Low Alarm Limit: " & HiLimit & "   " & LowLimit & vbCrLf & "Please correct settings and try again!")
            CheckLimitsOK = False
            Return CheckLimitsOK
        End If


        Return CheckLimitsOK

    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        ' Stopping before queueing makes the timer fire once per start.
        Timer1.Stop()
        Timer1.Enabled = False
        SendComandToTxQueue("mr,129")
        SendComandToTxQueue("di")

    End Sub

    Private Sub cmbGasList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGasList.SelectedIndexChanged

        ' SelectedIndex is -1 when nothing is selected. Both guards keep the text box to list
        ' positions 0-128.
        If Not (cmbGasList.SelectedIndex < 0) Then
            If Not cmbGasList.SelectedIndex > 128 Then
                txtNewGasIndex.Text = CStr(cmbGasList.SelectedIndex)
            End If
        End If

    End Sub

    Private Sub txtNewGasIndex_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtNewGasIndex.KeyPress

        Dim keyAscii As Integer = Asc(e.KeyChar)
        ' Digits, backspace and period pass. Enter (13) checks and applies a numeric index, and
        ' every other key is swallowed.
        If Not IsNumeric(Chr(keyAscii)) And keyAscii <> 8 And keyAscii <> 46 Then

            ' Enter with non-numeric text falls through to the else branch and is swallowed
            ' without a message. The period is not rejected on this path, so CInt rounds: "2.5"
            ' becomes 2 and "3.5" becomes 4.
            If keyAscii = 13 AndAlso IsNumeric(txtNewGasIndex.Text) Then


                If CInt(allGiDevices(MainForm.CurDevInd).NumUserDefMixtures) = 0 Then
                    ' With no user-defined mixtures, only list positions are valid, and an
                    ' accepted index selects its entry.
                    If CInt(txtNewGasIndex.Text) >= 0.0 And CInt(txtNewGasIndex.Text) <= 128 Then
                        cmbGasList.SelectedIndex = CInt(txtNewGasIndex.Text)
                        lblUDMnotification.Visible = False
                        cmbGasList.Visible = True
                    Else
                        MessageBox.Show("Selected Gas Index is out of range [0-128]" & vbCrLf & "Make correction and try again! Click [OK] to continue.")
                        ' On a rejected index the text box is refilled from lbGasStdDensity's
                        ' text.
                        txtNewGasIndex.Text = lbGasStdDensity.Text
                    End If
                Else
                    Dim NumUDM As Integer = CInt(allGiDevices(MainForm.CurDevInd).NumUserDefMixtures)
                    ' Mixtures are numbered from 200 with no gaps. For example, NumUDM 5 gives a
                    ' top index of 204.
                    Dim GasIndexUDMTop As Integer = 200 + (NumUDM - 1)

                    If (CInt(txtNewGasIndex.Text) >= 0 And CInt(txtNewGasIndex.Text) <= 128) Or _
                    (CInt(txtNewGasIndex.Text) >= 200 And CInt(txtNewGasIndex.Text) <= GasIndexUDMTop) Then

                        If CInt(txtNewGasIndex.Text) >= 0.0 And CInt(txtNewGasIndex.Text) <= 128 Then

                            cmbGasList.SelectedIndex = CInt(txtNewGasIndex.Text)
                            lblUDMnotification.Visible = False
                            cmbGasList.Visible = True
                        Else
                            ' The list holds no names for indices from 200 up, so it is hidden and
                            ' the notification is shown instead.
                            lblUDMnotification.Visible = True
                            cmbGasList.Visible = False
                        End If

                    Else
                        MessageBox.Show("Selected Gas Index is out of range [0-128] or [200-" & GasIndexUDMTop & "]" & vbCrLf & "Make correction and try again! Click [OK] to continue.")
                        txtNewGasIndex.Text = lbGasStdDensity.Text
                    End If

                End If

            Else
                keyAscii = 0
            End If
        End If

        ' Enter with numeric text keeps its key code, so it is not marked handled. Digits,
        ' backspace and period also pass.
        If keyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

End Class
