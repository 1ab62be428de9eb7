''' <summary>
''' Lets the user list, inspect, edit, add and delete gas mixtures held on a connected device,
''' addressing each mixture as 200 plus its position in ListBox1 and sending every request as a "cm"
''' command through ComPorts.SendComandToTxQueue. Loading the form chains requests "cm,200",
''' "cm,201" and so on from Timer1 ticks until NumberOfMixtures is spent, then requests the first
''' mixture's components and lets Timer2 decide which buttons are enabled. A five-row table of gas
''' combos and ratio boxes is built once in InitializeUserControls and reused on later showings.
''' Every change to that table reruns ValidateGasNameAndRatios, whose result decides whether Save is
''' enabled and how many rows the save command carries. AddNewMixtureActive switches the target
''' index between the selected mixture and the next free slot, TotalNumberOfMixtures plus 200.
''' </summary>
Public Class GasMixer

    ''' <summary>
    ''' Countdown of name requests still to send; Load and Timer1 decrement it to zero, so a later
    ''' Load sends no name requests unless it is set again before the form is shown.
    ''' </summary>
    Friend NumberOfMixtures As Integer = 0

    'Gas Mixture Window Componenets
    Friend lblCompNumHeader, lblCompIndexHeader, lblCompRatioHeader As Label
    ''' <summary>
    ''' Declared with upper bound 5, but only elements 0 to 4 are created and read, one per table
    ''' row; the same holds for txtRatio and cboGasName.
    ''' </summary>
    Friend lblCompNum(5) As Label
    Friend txtRatio(5) As TextBox
    Friend strMixtureName As String
    Friend MixGasIndex(5) As Integer
    Friend MixGasRatio(5) As Double
    ''' <summary>
    ''' Guards the one-time build of the table controls; InitializeGasComponentsTable does nothing
    ''' until it is True because the control arrays are still Nothing before then.
    ''' </summary>
    Friend FormMixerLoaded As Boolean = False
    ''' <summary>
    ''' Mixture count used for button enabling, for choosing which row may be deleted (the last one)
    ''' and for the slot a new mixture is saved to; Add is enabled only while it is below 20.
    ''' </summary>
    Friend TotalNumberOfMixtures As Integer = 0

    Friend cboGasName(5) As ComboBox
    Friend strRatioHold(5) As String
    ''' <summary>
    ''' Last result of ValidateGasNameAndRatios, which txtMixName_TextChanged shows in the GroupBox2
    ''' title without revalidating.
    ''' </summary>
    Private NumberComponents As Integer
    Friend ComponentsNumHold As Integer = 0
    ''' <summary>
    ''' Index (200-based) and name of the mixture last confirmed for deletion, kept because the
    ''' delete command itself carries no index.
    ''' </summary>
    Friend DeletedNumbeHold As Integer = 0
    Friend DeletedNameHold As String = ""
    ''' <summary>
    ''' Last name-request index sent by the Timer1 chain; Load starts it at 200.
    ''' </summary>
    Private ind1 As Integer = 0

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Close keeps this instance and the controls built in InitializeUserControls for the next
        ' Show.
        Me.Close()
    End Sub

    Private Sub GasMixer_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load
        'Clear Mixture List
        ListBox1.Items.Clear()

        ' These are reset on every Load because Close keeps the instance, so values from the
        ' previous showing would otherwise carry over.
        Timer1.Interval = 200
        UpdateMixListName = False
        AddNewMixtureActive = False
        DeletedNumbeHold = 0

        'Retrieve Gas Mixtures Names Starting index= 200 (0)
        If NumberOfMixtures > 0 Then
            ' The first request goes out here and counts against NumberOfMixtures; Timer1 sends
            ' the rest 200 ms apart. With NumberOfMixtures = 3, Load sends 200, two ticks send 201
            ' and 202, and the third tick sends "cm,200,c".
            ComPorts.SendComandToTxQueue("cm," + CStr(200))
            ind1 = 200
            Timer1.Start()
            NumberOfMixtures -= 1
        Else
            ListBox1.SelectedIndex = -1
        End If

        ' Runs after the request is queued; the table controls do not exist until the first Load
        ' reaches this call.
        InitializeUserControls()
    End Sub

    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick

        ' Stopping first makes each tick a one-shot, so each request is queued at least one
        ' interval after the previous one.
        Timer1.Stop()

        If NumberOfMixtures > 0 Then
            ind1 += 1
            ComPorts.SendComandToTxQueue("cm," + CStr(ind1))
            Timer1.Start()
            NumberOfMixtures -= 1
        Else
            ' After the last name request, asks for mixture 200 with the ",c" suffix used wherever
            ' a single mixture is reloaded, and hands over to Timer2 to set button states.
            ComPorts.SendComandToTxQueue("cm," + CStr(200) + ",c")
            Timer2.Start()
        End If

    End Sub

    ''' <summary>
    ''' Creates the header labels and five rows of number label, gas combo and ratio box in
    ''' TableLayoutPanel1 once per form instance; FormMixerLoaded blocks re-entry, so handlers are
    ''' not attached twice.
    ''' </summary>
    Private Sub InitializeUserControls()

        If Not (FormMixerLoaded) Then

            lblCompNumHeader = New Label

            lblCompNumHeader.BackColor = System.Windows.Forms.Control.DefaultBackColor
            lblCompNumHeader.BorderStyle = BorderStyle.None
            lblCompNumHeader.Text = "Gas Component Number"
            lblCompNumHeader.Size = New Size(75, 55)
            lblCompNumHeader.Anchor = System.Windows.Forms.AnchorStyles.Bottom
            lblCompNumHeader.Anchor = System.Windows.Forms.AnchorStyles.Left
            lblCompNumHeader.TextAlign = ContentAlignment.MiddleCenter
            TableLayoutPanel1.Controls.Add(lblCompNumHeader, 0, 0)

            lblCompIndexHeader = New Label

            lblCompIndexHeader.BackColor = System.Windows.Forms.Control.DefaultBackColor
            lblCompIndexHeader.BorderStyle = BorderStyle.None
            lblCompIndexHeader.Text = "Gas Component Name"
            lblCompIndexHeader.Size = New Size(100, 55)
            lblCompIndexHeader.Anchor = System.Windows.Forms.AnchorStyles.Bottom
            lblCompIndexHeader.Anchor = System.Windows.Forms.AnchorStyles.Left
            lblCompIndexHeader.TextAlign = ContentAlignment.MiddleCenter
            TableLayoutPanel1.Controls.Add(lblCompIndexHeader, 1, 0)

            lblCompRatioHeader = New Label

            lblCompRatioHeader.BackColor = System.Windows.Forms.Control.DefaultBackColor
            lblCompRatioHeader.BorderStyle = BorderStyle.None
            lblCompRatioHeader.Text = "Gas Component Ratio [%]"
            lblCompRatioHeader.Size = New Size(100, 55)
            lblCompRatioHeader.Anchor = System.Windows.Forms.AnchorStyles.Bottom
            lblCompRatioHeader.Anchor = System.Windows.Forms.AnchorStyles.Left
            lblCompRatioHeader.TextAlign = ContentAlignment.MiddleCenter
            TableLayoutPanel1.Controls.Add(lblCompRatioHeader, 2, 0)

            For i = 0 To 4
                lblCompNum(i) = New Label

                lblCompNum(i).BackColor = System.Windows.Forms.Control.DefaultBackColor
                lblCompNum(i).BorderStyle = BorderStyle.None
                lblCompNum(i).Text = CStr(i + 1)
                lblCompNum(i).Size = New Size(70, 30)
                lblCompNum(i).Anchor = System.Windows.Forms.AnchorStyles.Bottom
                lblCompNum(i).Anchor = System.Windows.Forms.AnchorStyles.Left
                lblCompNum(i).TextAlign = ContentAlignment.MiddleCenter
                TableLayoutPanel1.Controls.Add(lblCompNum(i), 0, i + 1)
            Next

            For j = 0 To 4
                cboGasName(j) = New ComboBox
                cboGasName(j).Size = New Size(115, 30)
                cboGasName(j).DropDownStyle = ComboBoxStyle.DropDownList
                cboGasName(j).Anchor = System.Windows.Forms.AnchorStyles.Bottom
                cboGasName(j).Anchor = System.Windows.Forms.AnchorStyles.Left
                cboGasName(j).TabIndex = j + 10

                ' Each combo's SelectedIndex is sent as the component index in the save command,
                ' so the order of this list is the encoding: Air is 0, Argon 1, Carbon Dioxide 2
                ' and so on; inserting or reordering names changes what is saved.
                If cboGasName(j).Items.Count = 0 Then
                    cboGasName(j).Items.AddRange(New Object() {"Air", "Argon", "Carbon Dioxide", "Nitrogen", "Oxygen", _
                    "Helium", "Carbon Monoxide", "Ethylene", "Ethane", "n-Butane", "i-Butane", _
                    "Propane", "Deuterium", "Hydrogen", "Nitrous Oxide", "Methane", "Neon", _
                    "Krypton", "Sulfur Hexafluoride", "Xenon", "Acetylene", "25CO2/75Ar", "10CO2/90Ar", _
                    "8CO2/92Ar", "2CO2/98Ar", "75CO2/25Ar", "75He/25Ar", "25He/75Ar", "He A1025", _
                    "StargonCS", "95Ar/5CH4", "Reserved1 NC", "Reserved2 NC", "Reserved3 NC", "Reserved4 NC", "Reserved5 NC"})
                End If

                ' Both a selection change and leaving a combo revalidate the table, so Save is
                ' enabled only while the table holds a valid mixture.
                AddHandler cboGasName(j).SelectedIndexChanged, AddressOf cboGasNameIndChange
                AddHandler cboGasName(j).Validating, AddressOf cboGasNameValidating
                TableLayoutPanel1.Controls.Add(cboGasName(j), 1, j + 1)
            Next

            For k = 0 To 4
                txtRatio(k) = New TextBox
                txtRatio(k).BorderStyle = BorderStyle.FixedSingle
                txtRatio(k).Size = New Size(50, 30)
                txtRatio(k).Text = ""
                txtRatio(k).Multiline = False
                ' Six characters fit the longest formatted ratio, "100.00".
                txtRatio(k).MaxLength = 6
                txtRatio(k).Anchor = System.Windows.Forms.AnchorStyles.Right
                ' KeyPress filters characters as they are typed; Validating reformats all ratios
                ' and updates the total when focus leaves a box.
                AddHandler txtRatio(k).KeyPress, AddressOf txtRatio_KeyPress
                AddHandler txtRatio(k).Validating, AddressOf txtRatio_Validating

                TableLayoutPanel1.Controls.Add(txtRatio(k), 2, k + 1)

            Next

            FormMixerLoaded = True
        End If
    End Sub

    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
        Timer2.Stop()

        ' Edit needs at least one mixture, Delete is offered only when the selected entry is the
        ' last one (index TotalNumberOfMixtures - 1), and Add only while fewer than 20 mixtures
        ' exist.
        If TotalNumberOfMixtures > 0 Then

            btnEditMix.Enabled = True

            If ListBox1.SelectedIndex = TotalNumberOfMixtures - 1 Then
                btnDeleteMix.Enabled = True
            Else
                btnDeleteMix.Enabled = False
            End If
        Else
            btnEditMix.Enabled = False
        End If

        If TotalNumberOfMixtures < 20 Then
            btnAddMixture.Enabled = True
        Else
            btnAddMixture.Enabled = False
        End If

    End Sub

    Private Sub ListBox1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ListBox1.SelectedIndexChanged
        ' Entries 0 to 19 map to device indexes 200 to 219; the table is emptied first so rows
        ' from the previous mixture do not linger when the new one has fewer components.
        If (ListBox1.SelectedIndex >= 0) And (ListBox1.SelectedIndex < 20) Then
            'Clear Gas Components Table Before Reading
            InitializeGasComponentsTable()
            ComPorts.SendComandToTxQueue("cm," + CStr((ListBox1.SelectedIndex + 200)) + ",c")
        End If
    End Sub

    ''' <summary>
    ''' Empties all five rows and the total; setting each combo to -1 fires cboGasNameIndChange, so
    ''' validation and the GroupBox2 title are rerun as a side effect.
    ''' </summary>
    Friend Sub InitializeGasComponentsTable()
        If FormMixerLoaded Then
            For j = 0 To 4
                txtRatio(j).Text = ""
                cboGasName(j).SelectedIndex = -1
            Next
            lblTotalRatio.Text = ""
        End If

    End Sub

    Private Sub btnEditMix_Click(sender As System.Object, e As System.EventArgs) Handles btnEditMix.Click

        Dim SendComandTextData As String

        ' The button's caption is the mode flag: "Edit Mixture" enters edit mode and anything else
        ' saves, so changing these caption strings breaks the toggle.
        If btnEditMix.Text = "Edit Mixture" Then

            'Disable btnDeleteMix & btnAddMixture.Button
            btnDeleteMix.Enabled = False
            btnAddMixture.Enabled = False
            GroupBox1.Enabled = False
            GroupBox2.Enabled = True
            btnEditMix.Text = "Save"
            btnCancelEdit.Visible = True
        Else
            'Check If Mixture Name is Valid

            If ((Len(txtMixName.Text) > 0) And (Len(txtMixName.Text) < 8)) Then

                'Enable btnDeleteMix & btnAddMixture.Button & Change Name back
                btnDeleteMix.Enabled = True
                ' Reached only for a name of 1 to 7 characters; an empty or longer name leaves the
                ' form in edit mode and only shows the message below. The controls are restored
                ' before the component check, so a rejected mixture also leaves edit mode.
                btnAddMixture.Enabled = True
                GroupBox1.Enabled = True
                GroupBox2.Enabled = False
                btnEditMix.Text = "Edit Mixture"
                btnCancelEdit.Visible = False

                'Check for at least two componets and If Mixture component at least two componets & total ratio = 100%
                NumberComponents = ValidateGasNameAndRatios()
                ' ValidateGasNameAndRatios returns 0 unless the ratios total 100 and fill rows
                ' from 0 upward with no gap and a gas on each row; otherwise it returns how many
                ' rows are used.
                ComponentsNumHold = NumberComponents

                ' Builds "cm,<index>,<gas indexes>,<ratios>,<name>" with ';' between rows; saving
                ' Argon 75 and Carbon Dioxide 25 as MIX1 in slot 201 sends
                ' "cm,201,1;2,75.00;25.00,MIX1". A new mixture takes slot TotalNumberOfMixtures +
                ' 200, so with mixtures 200 to 202 it goes to 203.
                If (NumberComponents > 1) Then

                    'Send Command
                    If Not (AddNewMixtureActive) Then
                        'Modify Exiting Gas Mixture
                        SendComandTextData = "cm," + CStr(ListBox1.SelectedIndex + 200) + ","
                    Else
                        'Add new Gas Mixture
                        SendComandTextData = "cm," + CStr(TotalNumberOfMixtures + 200) + ","
                    End If

                    'Gas Components Index
                    For j = 0 To NumberComponents - 1
                        ' Only the first NumberComponents rows are sent; validation requires the
                        ' used rows to start at row 0 without gaps, so these are exactly the
                        ' filled rows.
                        SendComandTextData += (CStr(cboGasName(j).SelectedIndex))
                        If j < (NumberComponents - 1) Then SendComandTextData += (";")
                    Next
                    SendComandTextData += (",")

                    'Gas Components Ratios
                    For i = 0 To NumberComponents - 1
                        SendComandTextData += txtRatio(i).Text
                        If i < (NumberComponents - 1) Then SendComandTextData += (";")
                    Next
                    SendComandTextData += (",")

                    'Gas Mixture Name
                    SendComandTextData += txtMixName.Text

                    ' The box contents are already copied into SendComandTextData, so clearing the
                    ' table here does not change what is queued.
                    InitializeGasComponentsTable()
                    ComPorts.SendComandToTxQueue(SendComandTextData)

                Else
                    ' A failed component check also ends add mode, so the next Save targets the
                    ' selected mixture instead of a new slot.
                    AddNewMixtureActive = False
                    btnCancelEdit.Text = "Cancel Edit"
                    MessageBox.Show("The number of componets in new Gas Mixture is less than two: [" + CStr(NumberComponents) + "] Please correct new Gas Mixture number of components!")
                End If
            Else
                MessageBox.Show("The name of the new Gas Mixture is ampty: [" + txtMixName.Text + "] Please correct new Gas Mixture Name!")
            End If

        End If

    End Sub

    Private Sub btnCancelEdit_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelEdit.Click
        'Enable btnDeleteMix & btnAddMixture.Button & Change Name back
        If Not (AddNewMixtureActive) Then
            btnDeleteMix.Enabled = True
            btnAddMixture.Enabled = True
            GroupBox1.Enabled = True
            GroupBox2.Enabled = False
            btnEditMix.Text = "Edit Mixture"
            btnCancelEdit.Visible = False
        Else
            ' In add mode Delete and Edit are re-enabled under the same conditions Timer2 uses,
            ' since leaving add mode returns to whichever mixture is still selected.
            If (TotalNumberOfMixtures > 0) And (ListBox1.SelectedIndex = (TotalNumberOfMixtures - 1)) Then btnDeleteMix.Enabled = True
            GroupBox1.Enabled = True
            btnEditMix.Enabled = (TotalNumberOfMixtures > 0)
            btnAddMixture.Enabled = True
            btnCancelEdit.Text = "Cancel Edit"
            btnCancelEdit.Visible = False
            AddNewMixtureActive = False
            GroupBox2.Enabled = False
            btnEditMix.Text = "Edit Mixture"
        End If


        'Clear Gas Components Table If Any Updated
        If (ListBox1.SelectedIndex >= 0) And (ListBox1.SelectedIndex < 20) Then
            ' Reloads the selected mixture from the device, discarding any unsaved changes in the
            ' table.
            InitializeGasComponentsTable()
            ComPorts.SendComandToTxQueue("cm," + CStr((ListBox1.SelectedIndex + 200)) + ",c")
        End If
    End Sub

    Friend Sub txtRatio_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs)
        Dim temp As Double

        temp = 0

        For j = 0 To 4
            If Not (txtRatio(j).Text = "") Then
                ' Each non-empty box is rewritten in invariant format so that Val, which reads '.'
                ' as the decimal point, parses it back the same way.
                txtRatio(j).Text = Val(txtRatio(j).Text).ToString("##0.#0", System.Globalization.CultureInfo.InvariantCulture)
                If Val(txtRatio(j).Text) > 0 Then
                    temp += Val(txtRatio(j).Text)
                End If
            End If
        Next

        'Change Background color If not equal to 100%
        lblTotalRatio.Text = temp.ToString("##0.#0", System.Globalization.CultureInfo.InvariantCulture)

        ' Val re-reads the two-decimal label, so the comparison is made on the rounded total.
        If Not (Val(lblTotalRatio.Text) = 100) Then
            lblTotalRatio.BackColor = Color.Red
        Else
            lblTotalRatio.BackColor = Color.White
        End If

        ' Save stays disabled while the table does not describe at least two valid components.
        If ValidateGasNameAndRatios() > 1 Then
            btnEditMix.Enabled = True
        Else
            btnEditMix.Enabled = False
        End If

    End Sub

    Friend Sub cboGasNameIndChange(sender As System.Object, e As System.EventArgs)
        If ValidateGasNameAndRatios() > 1 Then
            btnEditMix.Enabled = True
        Else
            btnEditMix.Enabled = False
        End If
    End Sub

    Friend Sub cboGasNameValidating(sender As System.Object, e As System.ComponentModel.CancelEventArgs)
        If ValidateGasNameAndRatios() > 1 Then
            btnEditMix.Enabled = True
        Else
            btnEditMix.Enabled = False
        End If
    End Sub

    Friend Sub txtRatio_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        Dim lastValidIndex As Integer

        ' Digits, backspace (8) and '.' (46) pass through; Enter (13) runs the cleanup below and
        ' is not suppressed; every other key sets KeyAscii to 0 and is swallowed.
        If Not IsNumeric(Chr(KeyAscii)) And Not (KeyAscii = 8) And Not (KeyAscii = 46) Then
            If KeyAscii = 13 Then
                ' On Enter, rows whose ratio is empty or reads as zero lose their gas, so a gas
                ' picked without a ratio no longer makes the gas count differ from the ratio
                ' count.
                For j = 0 To 4
                    If Val(txtRatio(j).Text) = 0 Then
                        cboGasName(j).SelectedIndex = -1
                    End If
                Next

                lastValidIndex = ValidateGasNameAndRatios()

                If (lastValidIndex > 1) Then
                    btnEditMix.Enabled = True
                Else
                    btnEditMix.Enabled = False
                End If
            Else
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub

    Friend Function GetNumberOfGasComponents() As Integer
        Dim valueNumber As Integer = 0

        For j = 0 To 4
            ' Counts rows with a gas chosen, wherever they sit in the table.
            If Not (cboGasName(j).SelectedIndex < 0) Then
                valueNumber += 1
            End If
        Next

        Return valueNumber

    End Function

    ''' <summary>
    ''' Returns the highest row with a gas chosen, or 0 when none is, so an empty table and a table
    ''' using only row 0 give the same answer.
    ''' </summary>
    Friend Function GetLastValidIndexOfGasComponents() As Integer
        Dim LastValid As Integer = 0


        For j = 0 To 4
            If Not (cboGasName(j).SelectedIndex < 0) Then
                LastValid = j
            End If
        Next

        Return LastValid

    End Function

    ''' <summary>
    ''' Counts ratio boxes holding a value above zero; text that Val cannot read counts as zero.
    ''' </summary>
    Friend Function GetNumberOfGasRatios() As Integer
        Dim ValueNumber As Integer = 0

        For j = 0 To 4
            If Not (txtRatio(j).Text = "") Then
                If Val(txtRatio(j).Text) > 0 Then
                    ValueNumber += 1
                End If
            End If
        Next

        Return ValueNumber

    End Function

    ''' <summary>
    ''' Highest row whose ratio lies strictly between 0 and 100; a lone ratio of 100 is skipped,
    ''' leaving 0.
    ''' </summary>
    Friend Function GetLastValidIndexOfGasRatios() As Integer
        Dim LastValid As Integer = 0

        For j = 0 To 4
            If Not (txtRatio(j).Text = "") Then
                If (Val(txtRatio(j).Text) > 0) And (Val(txtRatio(j).Text) < 100) Then
                    LastValid = j
                End If
            End If
        Next

        Return LastValid

    End Function

    ''' <summary>
    ''' Returns the number of used rows when the table is a valid mixture and 0 otherwise, also
    ''' storing the result in NumberComponents and the GroupBox2 title.
    ''' </summary>
    Friend Function ValidateGasNameAndRatios() As Integer
        Dim LastValidComp As Integer = 0
        Dim NumberValidComp As Integer = 0
        Dim LastValidRatio As Integer = 0
        Dim NumberValidRatio As Integer = 0
        Dim LastValid As Integer = 0

        NumberValidComp = GetNumberOfGasComponents()
        NumberValidRatio = GetNumberOfGasRatios()
        LastValidComp = GetLastValidIndexOfGasComponents()
        LastValidRatio = GetLastValidIndexOfGasRatios()

        ' Passes only when the ratios sum to 100, there are at least as many gases as ratios, the
        ' last ratio row is not after the last gas row, the ratio count exceeds the last ratio row
        ' (no gaps from row 0) and each of those rows has a gas. Argon 75 and CO2 25 in rows 0 and
        ' 1 give count 2 over last row 1 and return 2; ratios in rows 0 and 2 give 2 against 2 and
        ' return 0; a single gas at 100 returns 1.
        If (ValidateTotalRatioValue()) Then
            If Not (NumberValidComp < NumberValidRatio) Then
                If Not (LastValidComp < LastValidRatio) Then
                    If (NumberValidRatio > LastValidRatio) Then
                        LastValid = NumberValidRatio
                        For j = 0 To NumberValidRatio - 1
                            If cboGasName(j).SelectedIndex < 0 Then LastValid = 0
                        Next
                    End If
                End If
            End If
        End If
        NumberComponents = LastValid

        If Not (AddNewMixtureActive) Then
            GroupBox2.Text = "Mixture index: " + CStr(ListBox1.SelectedIndex + 200) + "      " + txtMixName.Text + "      Gas Components:" + CStr(LastValid)
        Else
            GroupBox2.Text = "Mixture index: " + CStr(TotalNumberOfMixtures + 200) + "      " + txtMixName.Text + "      Gas Components:" + CStr(LastValid)
        End If


        Return LastValid

    End Function

    Friend Function ValidateTotalRatioValue() As Boolean
        Dim TotalRatio As Double
        Dim returnValue As Boolean = False


        TotalRatio = 0
        Dim passValue As String = ""

        For j = 0 To 4
            If Not (txtRatio(j).Text = "") Then
                ' Rewrites every non-empty ratio box as a side effect, with at least two integer
                ' digits, so a ratio of 5 gains a leading zero.
                txtRatio(j).Text = Val(txtRatio(j).Text).ToString("#00.#0", System.Globalization.CultureInfo.InvariantCulture)

                If Val(txtRatio(j).Text) > 0 Then
                    TotalRatio += Val(txtRatio(j).Text)
                End If
            End If
        Next


        ' Rounding the sum to two decimals before comparing lets entries such as 33.33, 33.33 and
        ' 33.34 pass even though their floating-point sum is not exactly 100.
        passValue = TotalRatio.ToString("##0.#0", System.Globalization.CultureInfo.InvariantCulture)

        If Val(passValue) = 100 Then
            lblTotalRatio.BackColor = Color.White
            returnValue = True
        Else
            lblTotalRatio.BackColor = Color.Red

        End If

        lblTotalRatio.Text = Format(TotalRatio, "##0.#0")

        Return returnValue

    End Function

    Private Sub txtMixName_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtMixName.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        Dim Status As Integer

        ' Only letters, digits, backspace and '.' reach the name; Enter refreshes the validation
        ' and the title, and every other key is swallowed.
        If Not IsNumeric(Chr(KeyAscii)) And Not Char.IsLetter(Chr(KeyAscii)) And Not (KeyAscii = 8) And Not (KeyAscii = 46) Then
            If KeyAscii = 13 Then
                Status = ValidateGasNameAndRatios()

                If Not (AddNewMixtureActive) Then
                    GroupBox2.Text = "Mixture index: " + CStr(ListBox1.SelectedIndex + 200) + "      " + txtMixName.Text + "      Gas Components:" + CStr(Status)
                Else
                    GroupBox2.Text = "Mixture index: " + CStr(TotalNumberOfMixtures + 200) + "      " + txtMixName.Text + "      Gas Components:" + CStr(Status)
                End If
            Else
                KeyAscii = 0
            End If
        End If

        If KeyAscii = 0 Then e.Handled = True

    End Sub


    Private Sub txtMixName_TextChanged(sender As System.Object, e As System.EventArgs) Handles txtMixName.TextChanged
        If Not (AddNewMixtureActive) Then
            ' Keeps the title in step while typing, using the component count from the last
            ' validation rather than revalidating.
            GroupBox2.Text = "Mixture index: " + CStr(ListBox1.SelectedIndex + 200) + "      " + txtMixName.Text + "      Gas Components:" + CStr(NumberComponents)
        Else
            GroupBox2.Text = "Mixture index: " + CStr(TotalNumberOfMixtures + 200) + "      " + txtMixName.Text + "      Gas Components:" + CStr(NumberComponents)
        End If

    End Sub

    ''' <summary>
    ''' Set by Timer3 just before it re-requests a mixture; Load resets it.
    ''' </summary>
    Friend UpdateMixListName As Boolean = False
    ''' <summary>
    ''' Makes the next free slot, TotalNumberOfMixtures + 200, the target everywhere instead of the
    ''' selected index; set by btnAddMixture and cleared by Cancel, by a failed component check and
    ''' on Load.
    ''' </summary>
    Friend AddNewMixtureActive As Boolean = False
    Private Sub Timer3_Tick(sender As System.Object, e As System.EventArgs) Handles Timer3.Tick
        Timer3.Stop()

        ' One-shot: sets UpdateMixListName and re-requests the mixture being edited or added,
        ' choosing the index the same way the save command does.
        UpdateMixListName = True

        If Not (AddNewMixtureActive) Then
            ComPorts.SendComandToTxQueue("cm," + CStr((ListBox1.SelectedIndex + 200)) + ",c")
        Else
            ComPorts.SendComandToTxQueue("cm," + CStr((TotalNumberOfMixtures + 200)) + ",c")
        End If

    End Sub

    Private Sub btnAddMixture_Click(sender As System.Object, e As System.EventArgs) Handles btnAddMixture.Click
        ' Enters add mode with an empty table aimed at the next free slot; Save starts disabled
        ' here and is re-enabled only by the validation handlers once at least two valid
        ' components are entered.
        btnDeleteMix.Enabled = False
        GroupBox1.Enabled = False
        btnEditMix.Enabled = False
        btnAddMixture.Enabled = False
        btnCancelEdit.Enabled = True
        btnCancelEdit.Text = "Cancel Add"
        AddNewMixtureActive = True
        GroupBox2.Enabled = True
        btnCancelEdit.Visible = True
        btnEditMix.Text = "Save"
        InitializeGasComponentsTable()
        lblTotalRatio.Text = "0.00"
        txtMixName.Text = ""
        GroupBox2.Text = "Mixture index: " + CStr(TotalNumberOfMixtures + 200) + "      " + txtMixName.Text + "      Gas Components: 0"

    End Sub

    Private Sub btnDeleteMix_Click(sender As System.Object, e As System.EventArgs) Handles btnDeleteMix.Click
        Dim PromptText, Title As String
        Dim Style As MsgBoxStyle
        Dim Response As MsgBoxResult

        ' Only the last mixture can be deleted. The prompt defaults to Cancel (second button), and
        ' on OK the 200-based index and the name are held before "cm,d" is queued, because the
        ' command names no mixture.
        If ListBox1.SelectedIndex = (TotalNumberOfMixtures - 1) Then

            PromptText = "WARNING: Do You Want Delete existing Gas Mixture: " + CStr(ListBox1.SelectedItem) + "?"
            Style = vbOKCancel Or vbInformation Or vbDefaultButton2
            Title = "Click [OK] to Proceed, [Cancel] to Quit"
            Response = MsgBox(PromptText, Style, Title)

            If (Response = vbOK) Then
                DeletedNumbeHold = ListBox1.SelectedIndex + 200
                DeletedNameHold = CStr(ListBox1.SelectedItem)
                ComPorts.SendComandToTxQueue("cm,d")
            End If
        End If
    End Sub

End Class
