' Shows and edits the measuring units of the device at allGiDevices(MainForm.CurDevInd) and sends
' unit changes to it through SendComandToTxQueue. Load fills the unit combo boxes, selects the
' units stored for the device and then calls UpdateParameters; only after that does it set
' SetUpCompleted, which every SelectedIndexChanged handler checks before queuing a "u,", "vu,",
' "pu," or "tu," command. Each handler also compares the new choice with the stored device value,
' so a selection that only mirrors the device does not send a command. The class also holds gas
' name tables, K-factor range checks and a BackgroundWorker directory search that fills
' searchResults, and one shared instance is reached through GetInstance.
Partial Public Class FindDirectoriesPanel
    Inherits Global.BelreDor.TaskPanelBase

    'Required by Task Panel Manager
    'DO NOT REMOVE. Use Task Panel Manager to modify.
    Public Shared panelInstance As FindDirectoriesPanel

    ''' <summary>
    ''' Creates the panel on the first call and returns that same object afterwards; the handlers
    ''' below send nothing unless panelInstance has been set this way.
    ''' </summary>
    Public Shared Function GetInstance() As FindDirectoriesPanel
        If (panelInstance Is Nothing) Then
            panelInstance = New FindDirectoriesPanel()
        End If
        Return panelInstance
    End Function

    ''' <summary>
    ''' Written by BackgroundWorker1_DoWork on the worker thread and read in RunWorkerCompleted; it
    ''' stays Nothing if no search has finished without an exception.
    ''' </summary>
    Private searchResults As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
    ' directory in which to start searching
    Private directory As String
    ' whether to continue search recursively
    Private recurse As Boolean
    ' array of wildcards specifying what to search for e.g. {*.txt, *.csv}
    Private wildCards() As String

    ''' <summary>
    ''' Stays False while Load fills and selects the combo boxes, so the SelectedIndexChanged events
    ''' raised by those assignments do not queue device commands.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    ''' <summary>
    ''' Index-aligned with KF_IF_Name: both arrays have 26 entries, so entry i here is the formula
    ''' for the gas named at entry i there, e.g. index 1 is "NH3  " and "Ammonia"; each formula is
    ''' padded with spaces to five characters.
    ''' </summary>
    Friend Shared KF_II_Name() As String = {"C2H2 ", "NH3  ", "AsH3 ", "BF3  ", "Br2  ", "C4H10", "CO   ", "C2N2 ", _
                                            "Cl2  ", "COF2 ", "COS  ", "CS2  ", "C2H6 ", "C2H4 ", "F2   ", "H2   ", _
                                            "HCl  ", "CH4  ", "N2O  ", "Ne   ", "NO   ", "PH3  ", "C3H8 ", "C3H6 ", _
                                            "SO2  ", "Xe   "}
    ''' <summary>
    ''' Full gas names in the same order as KF_II_Name, unpadded.
    ''' </summary>
    Friend Shared KF_IF_Name() As String = {"Acetylene", "Ammonia", "Arsine", "Boron Trifluoride", "Bromine", "Butane", "Carbon Monoxide", _
                                            "Cyanogen", "Chlorine", "Carbonyl Fluoride", "Carbonyl Sulfide", "Carbon Disulfide", "Ethane", _
                                            "Ethylene", "Fluorine", "Hydrogen", "Hydrogen Chloride", "Methane", "Nitrous Oxide", "Neon", _
                                            "Nitric Oxide", "Phosphine", "Propane", "Propylene", "Sulfur Dioxide", "Xenon"}

    ''' <summary>
    ''' The order matters: lists are filled, then the stored units are selected, then
    ''' UpdateParameters runs, and only then is SetUpCompleted set.
    ''' </summary>
    Private Sub FindDirectoriesPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Re-layout the task panel. It can happen that the controls added by the user
        'are not placed correctly because the DescriptionTextBox is anchored to all 
        'corners, which makes it affect the layout of all the other child controls.
        Me.SuspendLayout()

        'Change the "Group Box" control  text field
        GroupBox2.Text = "Measuring Units"

        ExececuteMethodButton.Visible = True

        Dim i As Integer
        Dim tmpStr1 As String
        Dim tmpStr2 As String = "Celsius"


        InitializeUserControls()

        ' The Count checks keep a second Load of the shared instance from adding every entry
        ' again.
        If (cmbMassUnits.Items.Count = 0) Then
            ' 44 entries with "USER" last at index 43; cmbMassUnits_SelectedIndexChanged accepts
            ' indexes below 44, so every entry can be sent.
            cmbMassUnits.Items.AddRange(New Object() {"%FS", "SuL/min", "SmL/sec", "SmL/min", "SmL/hr", "SL/sec", "SL/min", "SL/hr", "SL/day", "Sm3/min", "Sm3/hr", "Sm3/day", _
                                                      "Sf3/sec", "Sf3/min", "Sf3/hr", "Sf3/day", "gr/sec", "gr/min", "gr/hr", "gr/day", "kg/min", "kg/hr", "kg/day", "lb/min", _
                                                      "lb/hr", "lb/day", "oz/sec", "oz/min", "NuL/min", "NmL/sec", "NmL/min", "NmL/hr", "NL/sec", "NL/min", "NL/hr", "NL/day", _
                                                      "Nm3/min", "Nm3/hr", "Nm3/day", "Nf3/sec", "Nf3/min", "Nf3/hr", "Nf3/day", "USER"})
        End If

        If (cmbVolumUnits.Items.Count = 0) Then
            ' 16 entries, matching the limit of 16 in cmbVolumUnits_SelectedIndexChanged.
            cmbVolumUnits.Items.AddRange(New Object() {"%FS", "uL/min", "mL/sec", "mL/min", "mL/hr", "L/sec", "L/min", "L/hr", "L/day", "m3/min", "m3/hr", "m3/day", _
                                                      "f3/sec", "f3/min", "f3/hr", "f3/day"})
        End If

        ' Populate pressure units
        If (cmbPressureUnits.Items.Count = 0) Then
            ' 15 entries, matching the limit of 15 in cmbPressureUnits_SelectedIndexChanged.
            cmbPressureUnits.Items.AddRange(New Object() {"PSIA", "barA", "mbarA", "hPaA", "kPaA", "MPaA", "atm", "g/cm2A", "kg/cmA", "inHgA", "mmHgA", "cmH2OA", "inH2OA", _
                                                          "TorrA", "%FS"})
        End If
        ' Populate temperature units
        If (cmbTemperatureUnits.Items.Count = 0) Then
            ' The handler maps these names to letters by their text, so the order here does not
            ' change which letter is sent.
            cmbTemperatureUnits.Items.AddRange(New Object() {"Fahrenheit", "Celsius", "Kelvin", "Rankine"})
        End If

        ' Populate Mass Flow Units
        If (Len(allGiDevices(MainForm.CurDevInd).MassFlowUnits) > 0) Then
            tmpStr1 = allGiDevices(MainForm.CurDevInd).MassFlowUnits
            Do
                i = InStr(tmpStr1, " ")
                ' InStr is 1-based, so Left(i - 1) keeps the text before the space and Mid(i + 1)
                ' the text after it.
                If (i <> 0) Then tmpStr1 = Strings.Left(tmpStr1, i - 1) & Mid(tmpStr1, i + 1)
            Loop While (i <> 0)

            cmbMassUnits.SelectedItem = tmpStr1
        Else
            ' With no stored mass unit, "%FS" is selected as the default; the volume branch below
            ' does the same.
            cmbMassUnits.SelectedItem = "%FS"
        End If

        If (Len(allGiDevices(MainForm.CurDevInd).VolFlowUnits) > 0) Then
            tmpStr1 = allGiDevices(MainForm.CurDevInd).VolFlowUnits
            Do
                i = InStr(tmpStr1, " ")
                If (i <> 0) Then tmpStr1 = Strings.Left(tmpStr1, i - 1) & Mid(tmpStr1, i + 1)
            Loop While (i <> 0)

            cmbVolumUnits.SelectedItem = tmpStr1
        Else
            cmbVolumUnits.SelectedItem = "%FS"
        End If

        ' Unlike mass and volume, pressure has no default, so with no stored value the current
        ' selection is left as it is.
        If (Len(allGiDevices(MainForm.CurDevInd).PressureUnits) > 0) Then
            tmpStr1 = allGiDevices(MainForm.CurDevInd).PressureUnits
            Do
                i = InStr(tmpStr1, " ")
                If (i <> 0) Then tmpStr1 = Strings.Left(tmpStr1, i - 1) & Mid(tmpStr1, i + 1)
            Loop While (i <> 0)

            cmbPressureUnits.SelectedItem = tmpStr1
        End If

        If (Len(allGiDevices(MainForm.CurDevInd).TemperatureUnits) > 0) Then
            tmpStr1 = allGiDevices(MainForm.CurDevInd).TemperatureUnits

            ' The device stores a single letter, which is turned into a combo entry; an unknown
            ' letter such as "X" leaves tmpStr2 at its initial "Celsius".
            Select Case tmpStr1
                Case "F"
                    tmpStr2 = "Fahrenheit"
                Case "C"
                    tmpStr2 = "Celsius"
                Case "K"
                    tmpStr2 = "Kelvin"
                Case "R"
                    tmpStr2 = "Rankine"
            End Select

            cmbTemperatureUnits.SelectedItem = tmpStr2
        End If

        If (cmbTimeBase.Items.Count = 0) Then
            cmbTimeBase.Items.AddRange(New Object() {"Second", "Minute", "Hour", "Day"})
        End If


        ' Pairs with SuspendLayout above so the child controls are laid out once, then Update
        ' repaints the panel.
        Me.ResumeLayout()
        Me.Update()

        ' UpdateParameters runs before SetUpCompleted becomes True, so its SelectedItem
        ' assignments cannot trigger commands during loading.
        UpdateParameters()
        SetUpCompleted = True
    End Sub

    ''' <summary>
    ''' Clears and hides the method name label before the panel is shown.
    ''' </summary>
    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click
        Dim Style As MessageBoxButtons
        Dim Title As String
        Dim Number2Change As Integer
        Dim Msg As String = "WARNING: N2 Roll Back Feature only applicable to User Gas Tables [1-10]. Do you want to Activate N2 Roll Back Feature?" & vbCrLf & _
                            "Make sure the K-Factor parameter for Process Gas in corresponding User Gas Table is set to correct value!"
        Title = "N2 Roll Back Activation Requst"
        Style = MessageBoxButtons.YesNo
        Number2Change = 0
        Dim StrAN As String = "D"


        ' When a change count is positive, the main form's progress bar is sized to one step per
        ' change, starting at 1.
        If (Number2Change > 0) Then
            MainForm.ProgressBar1.Visible = True
            MainForm.ProgressBar1.Minimum = 1
            MainForm.ProgressBar1.Maximum = Number2Change
            MainForm.ProgressBar1.Value = 1
            MainForm.ProgressBar1.Step = 1
        End If

    End Sub

    ''' <summary>
    ''' Returns False after showing a message for the first value out of range, checking LowCutOff
    ''' before Density; e.g. LowCutOff 0.000005 fails at once and Density is never checked, while
    ''' 1.0 and 0.5 both pass and return True.
    ''' </summary>
    Private Function CheckLimits(ByVal LowCutOff As Double, ByVal Density As Double) As Boolean
        Dim Answer As Boolean = True

        If (LowCutOff < 0.00001) Or (LowCutOff > 999.9) Then
            MessageBox.Show("User Defined K-Factor Value is out of the range [0.00001-999.9]: " + LowCutOff.ToString + vbCrLf + "Please correct settings and try again!")
            Answer = False
            Return Answer
        End If

        If (Density < 0.002) Or (Density > 99.9) Then
            MessageBox.Show("User Defined K-Factor Fluid Density Value is out of the range [0.002-99.9]: " + Density.ToString + vbCrLf + "Please correct settings and try again!")
            Answer = False
            Return Answer
        End If

        Return Answer
    End Function

    ''' <summary>
    ''' Val reads the stored strings up to the first character it cannot parse and gives 0 for empty
    ''' text, so a stored "1.5abc" compares as 1.5; the result is True if either value differs.
    ''' </summary>
    Private Function CheckValueChanged(ByVal LowCutOff As Double, ByVal Density As Double) As Boolean
        Dim Answer As Boolean = False

        If (LowCutOff <> Val(allGiDevices(MainForm.CurDevInd).KFUserDefindVal)) Or (Density <> Val(allGiDevices(MainForm.CurDevInd).UserDefindKFdensityVal)) Then
            Answer = True
            Return Answer
        End If

        Return Answer
    End Function

    ''' <summary>
    ''' Asks the device again and reselects the stored units; as SetUpCompleted is True by now, the
    ''' unit handlers run, and their comparison with the stored value keeps them from resending the
    ''' same unit.
    ''' </summary>
    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and reads directory, recurse and wildCards, so those fields must
    ''' be set before the worker is started.
    ''' </summary>
    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            ' Perform a search for the specified files in the specified
            ' directory, searching with or without recursion.
            If recurse Then
                ' SearchAllSubDirectories walks the whole tree below directory; the other branch
                ' lists only its direct children.
                searchResults = My.Computer.FileSystem.GetDirectories(directory, _
                    Microsoft.VisualBasic.FileIO.SearchOption.SearchAllSubDirectories, _
                    wildCards)
            Else
                searchResults = My.Computer.FileSystem.GetDirectories(directory, _
                    Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, _
                    wildCards)
            End If
        Catch ex As Exception
            ' On an error searchResults keeps whatever it held before, and the message box reports
            ' only the exception text.
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' Nothing means no search has succeeded yet and an empty collection means no matches; both
        ' end here.
        If (searchResults Is Nothing) OrElse (searchResults.Count < 1) Then
            Return
        End If

        For Each s As String In searchResults
        Next
    End Sub

    Private Sub GroupBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupBox2.Leave

    End Sub


    ''' <summary>
    ''' Sets the main form's progress bar to its first of six steps, then queues seven device
    ''' commands in a fixed order.
    ''' </summary>
    Private Sub UpdateParameters()

        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 6
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1

        SendComandToTxQueue("u")
        SendComandToTxQueue("mr,126")
        SendComandToTxQueue("mr,127")
        SendComandToTxQueue("mr,128")
        SendComandToTxQueue("di")
        SendComandToTxQueue("pu")
        SendComandToTxQueue("tu")

        ' The stored values are assigned as they are; an entry is selected only if that text
        ' matches an item exactly.
        cmbMassUnits.SelectedItem = allGiDevices(MainForm.CurDevInd).MassFlowUnits
        cmbVolumUnits.SelectedItem = allGiDevices(MainForm.CurDevInd).VolFlowUnits

    End Sub

    Private Sub cmbVolUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVolUnits.SelectedIndexChanged
        Dim StrAN As String = " "
        Dim empty As Boolean

        empty = (FindDirectoriesPanel.panelInstance Is Nothing)
        If (SetUpCompleted = True) Then
            If (empty = False) Then
                If (cmbMassUnits.SelectedIndex >= 0) Then
                    If (cmbMassUnits.SelectedIndex < 47) Then
                        If (cmbMassUnits.SelectedItem.ToString() <> allGiDevices(MainForm.CurDevInd).VolFlowUnits) Then
                            SendComandToTxQueue("u," & cmbMassUnits.SelectedItem.ToString())
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub cmbTimeBase_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTimeBase.SelectedIndexChanged
        Dim StrAN As String = "F"
        Dim empty As Boolean

        empty = (FindDirectoriesPanel.panelInstance Is Nothing)
        If (SetUpCompleted = True) Then
            If (empty = False) Then
                If (cmbTimeBase.SelectedIndex >= 0) Then
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets through digits, backspace (code 8) and the dot, and marks every other key handled so
    ''' the TextBox drops it; e.g. "a" is blocked.
    ''' </summary>
    Private Sub txtUDUfactor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUDUfactor.KeyPress
        Dim KeyAscii As Integer = CInt(Asc(e.KeyChar))
        ' Each key is checked on its own, so a second dot gets through; Val later stops at it,
        ' reading "1.2.3" as 1.2.
        If ((Not IsNumeric(Chr(KeyAscii))) And (KeyAscii <> 8) And (KeyAscii <> Asc("."))) Then
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub txtUDKfactor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = CInt(Asc(e.KeyChar))
        If ((Not IsNumeric(Chr(KeyAscii))) And (KeyAscii <> 8) And (KeyAscii <> Asc("."))) Then
            KeyAscii = 0
        End If

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    Private Sub numInternalIndex_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Sends a user-defined unit to the device only when the factor parses to more than zero,
    ''' storing the factor, time base and density flag on the device first.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Density As String
        Dim useDens As String
        Dim Time As String
        Dim Volume As String

        If (Val(txtUDUfactor.Text) > 0) Then
            Density = "1"
            ' The time base is sent as its list index: Second 0, Minute 1, Hour 2, Day 3, or -1
            ' when nothing is selected.
            Time = cmbTimeBase.SelectedIndex.ToString()

            If (chbUseDensity.Checked = True) Then
                useDens = "1"
                Volume = "1"
            Else
                useDens = "0"
                Volume = "0"
            End If
            allGiDevices(MainForm.CurDevInd).UDUnitKfactor = txtUDUfactor.Text
            allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = Time
            allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = useDens
            ' The invariant culture keeps a dot as the decimal separator, e.g. "2.5" with Minute
            ' and density checked sends "u,USER,2.5,1,1".
            SendComandToTxQueue("u,USER," & Val(txtUDUfactor.Text).ToString(System.Globalization.CultureInfo.InvariantCulture) & "," & Time & "," & useDens)
            ' Shows the user unit as the current mass unit, which also raises
            ' cmbMassUnits_SelectedIndexChanged.
            cmbMassUnits.SelectedItem = "USER"
        Else
            MessageBox.Show("User Defined Unit Volume K-Factor Value is out of the range must be more than zero! [Current value: " & txtUDUfactor.Text & " ] " & vbCrLf & _
                             "Please correct settings and try again!")
        End If

    End Sub

    ''' <summary>
    ''' Nothing is sent during loading, when the panel did not come from GetInstance, or when
    ''' nothing is selected.
    ''' </summary>
    Private Sub cmbMassUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMassUnits.SelectedIndexChanged
        Dim StrAN As String = " "
        Dim empty As Boolean

        empty = (FindDirectoriesPanel.panelInstance Is Nothing)
        If (SetUpCompleted = True) Then
            If (empty = False) Then
                If (cmbMassUnits.SelectedIndex >= 0) Then
                    ' The limit of 44 admits every entry in the mass list, including "USER".
                    If (cmbMassUnits.SelectedIndex < 44) Then
                        ' Comparing against the stored device value keeps a selection that only
                        ' echoes the device state from being sent back as a command. The stored
                        ' value keeps the device's padding spaces; the combo entries have none.
                        If (cmbMassUnits.SelectedItem.ToString() <> Replace(allGiDevices(MainForm.CurDevInd).MassFlowUnits, " ", "")) Then
                            SendComandToTxQueue("u," & cmbMassUnits.SelectedItem.ToString())
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same checks as the mass handler but sends the "vu," command with the volume
    ''' unit.
    ''' </summary>
    Private Sub cmbVolumUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVolumUnits.SelectedIndexChanged
        Dim StrAN As String = " "
        Dim empty As Boolean

        empty = (FindDirectoriesPanel.panelInstance Is Nothing)
        If (SetUpCompleted = True) Then
            If (empty = False) Then
                If (cmbVolumUnits.SelectedIndex >= 0) Then
                    ' The limit of 16 admits every entry in the volume list.
                    If (cmbVolumUnits.SelectedIndex < 16) Then
                        If (cmbVolumUnits.SelectedItem.ToString() <> Replace(allGiDevices(MainForm.CurDevInd).VolFlowUnits, " ", "")) Then
                            SendComandToTxQueue("vu," & cmbVolumUnits.SelectedItem.ToString())
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends "pu," with the chosen pressure unit; here the stored value is compared as it is, with
    ''' no spaces removed.
    ''' </summary>
    Private Sub cmbPressureUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPressureUnits.SelectedIndexChanged
        Dim StrAN As String = " "
        Dim empty As Boolean

        empty = (FindDirectoriesPanel.panelInstance Is Nothing)
        If (SetUpCompleted = True) Then
            If (empty = False) Then
                If (cmbPressureUnits.SelectedIndex >= 0) Then
                    If (cmbPressureUnits.SelectedIndex < 15) Then
                        If (cmbPressureUnits.SelectedItem.ToString() <> allGiDevices(MainForm.CurDevInd).PressureUnits) Then
                            SendComandToTxQueue("pu," & cmbPressureUnits.SelectedItem.ToString())
                        End If
                    End If
                End If
            End If
        End If
    End Sub


    ''' <summary>
    ''' Turns the chosen name back into the one-letter code used in Load, e.g. "Kelvin" becomes "K",
    ''' and sends "tu," with that letter.
    ''' </summary>
    Private Sub cmbTemperatureUnits_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTemperatureUnits.SelectedIndexChanged
        Dim StrAN As String = " "
        Dim StrTU As String = ""
        Dim StrA2 As String = ""
        Dim empty As Boolean

        empty = (FindDirectoriesPanel.panelInstance Is Nothing)
        If (SetUpCompleted = True) Then
            If (empty = False) Then
                If (cmbTemperatureUnits.SelectedIndex >= 0) Then
                    ' The limit of 4 matches the four names, so each index reaching the Select
                    ' Case sets StrA2 to a letter.
                    If (cmbTemperatureUnits.SelectedIndex < 4) Then
                        StrTU = cmbTemperatureUnits.SelectedItem.ToString()
                        Select Case StrTU
                            Case "Fahrenheit"
                                StrA2 = "F"
                            Case "Celsius"
                                StrA2 = "C"
                            Case "Kelvin"
                                StrA2 = "K"
                            Case "Rankine"
                                StrA2 = "R"
                        End Select

                        ' The letter is compared with the stored code, so choosing the unit the
                        ' device already has sends nothing.
                        If (StrA2 <> allGiDevices(MainForm.CurDevInd).TemperatureUnits) Then
                            SendComandToTxQueue("tu," & StrA2)
                        End If
                    End If
                End If
            End If
        End If
    End Sub


End Class
