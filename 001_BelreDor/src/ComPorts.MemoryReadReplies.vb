Imports System.Math
Imports System.IO.Ports
Partial Public Class ComPorts

#Region "Reply processing"
    ''' <summary>
    ''' Routes one memory-read reply to a single consumer in fixed priority: export, then
    ''' calibration load, then PGT editor, and otherwise by memory index. Returns True only for a
    ''' serial number or model reply longer than five characters.
    ''' </summary>
    Friend Function Process_MR_Message(ByVal Reply As String) As Boolean
        Dim newLine As String
        Dim index As Integer
        Dim isDataValid As Boolean = False
        Dim myIndex As Integer

        Dim dX As Integer
        Dim dC As Integer

        Dim SensorCalPanelActive As Boolean = False
        Dim TempAlarmPanelActive As Boolean = False
        Dim LCDpanelActive As Boolean = False
        Dim FUCpanelActive As Boolean = False
        Dim FindDirPanelActive As Boolean = False
        Dim EditConfigMessage As Boolean = False
        Dim GasTablePanelActive As Boolean = False

        Dim ForcedParameter As String

        ' Only one branch runs. While an export is active, calibration and editor screens never
        ' see replies even if their own load flags are set.
        Select Case CF_Export.EE_Export_Active
            Case True
                index = myCommandInfo.Arguments(0)
                ' The export arrays take indices 0 to 119. A reply for a higher index is not
                ' stored or shown.
                If index < 120 Then
                    CF_Export.myIndex(index) = myCommandInfo.Arguments(0)
                    CF_Export.myValue(index) = Reply
                    ' Each exported line is the index, a tab, then the raw reply, for example "12"
                    ' & vbTab & "3.5".
                    newLine = CStr(CF_Export.myIndex(index)) & vbTab & CStr(CF_Export.myValue(index)) & vbCrLf
                    CF_Export.RichTextBox1.AppendText(newLine)
                    CF_Export.RichTextBox1.ScrollToCaret()
                End If
                ' Index 119 is treated as the end of the export, so Timer2 starts only when that
                ' reply arrives, whatever order the reads ran in.
                If CInt(myCommandInfo.Arguments(0)) = 119 Then
                    CF_Export.Timer2.Enabled = True
                    CF_Export.Timer2.Start()
                End If

            Case Else
                Select Case LTCalibration.EELoadActive
                    Case True
                        index = myCommandInfo.Arguments(0)
                        ' Odd indices 39 to 59 carry the 11 frequency values and even indices 40
                        ' to 60 carry the 11 PFS values.
                        If index >= 39 And index <= 60 Then
                            Select Case index
                                Case 39, 41, 43, 45, 47, 49, 51, 53, 55, 57, 59
                                    ' The difference is even for odd indices, so the division is
                                    ' exact: 59 gives slot 0, 49 gives 5 and 39 gives 10.
                                    myIndex = CInt((59 - index) / 2)
                                    If myIndex >= 0 Then
                                        If LTCalibration.txtFreqVal(myIndex) IsNot Nothing Then
                                            LTCalibration.FValue(myIndex) = Reply
                                            LTCalibration.txtFreqVal(myIndex).Text = Reply
                                        End If
                                    End If
                                    LTCalibration.ProgressBar1.PerformStep()
                                    ' The load is closed when index 39 arrives, so any reply after
                                    ' it falls through to the other branches. Index 39 must be the
                                    ' last one requested.
                                    If index = 39 Then
                                        LTCalibration.EELoadActive = False
                                        LTCalibration.ProgressBar1.Visible = False
                                    End If
                                Case 40, 42, 44, 46, 48, 50, 52, 54, 56, 58, 60
                                    ' Same mapping for the even indices: 60 gives slot 0 and 40
                                    ' gives slot 10.
                                    myIndex = CInt((60 - index) / 2)
                                    If myIndex >= 0 Then
                                        If LTCalibration.txtPFS(myIndex) IsNot Nothing Then
                                            LTCalibration.PFS(myIndex) = Reply
                                            ' The raw fraction is kept in PFS but shown as a
                                            ' percentage, so "0.25" is displayed as "25.0". Val
                                            ' turns a non-numeric reply into 0.
                                            LTCalibration.txtPFS(myIndex).Text = Format(Val(Reply) * 100, "##0.0#")
                                        End If
                                    End If
                            End Select
                            LTCalibration.ProgressBar1.PerformStep()
                        End If
                    Case Else
                        Select Case EditPGT.ReadyToReadEE
                            Case True
                                index = myCommandInfo.Arguments(0)
                                ' Indices 1 and 2 fill txtBoxes2(0) and (1). Indices 8 and 16 fill
                                ' slots 2 and 3 below.
                                If index >= 1 And index <= 2 Then
                                    EditPGT.txtBoxes2(index - 1).Text = Reply
                                    EditPGT.ProgressBar1.PerformStep()
                                End If

                                Select Case index
                                    Case 8  'FN index =8
                                        EditPGT.txtBoxes2(2).Text = Reply
                                        EditPGT.ProgressBar1.PerformStep()
                                    Case 16 'option = 16
                                        EditPGT.txtBoxes2(3).Text = Reply
                                        EditPGT.ProgressBar1.PerformStep()
                                    Case 20 'begin of PGT table
                                        EditPGT.txtBoxes(0).Text = Reply
                                        EditPGT.ProgressBar1.PerformStep()
                                    Case 21
                                        EditPGT.txtBoxes(1).Text = Reply
                                        EditPGT.ProgressBar1.PerformStep()
                                    Case 22
                                        EditPGT.txtBoxes(2).Text = Reply
                                        EditPGT.ProgressBar1.PerformStep()
                                    Case 25
                                        EditPGT.txtBoxes(3).Text = Reply
                                        EditPGT.ProgressBar1.PerformStep()
                                    Case 26
                                        EditPGT.txtBoxes(4).Text = Reply
                                        EditPGT.ProgressBar1.PerformStep()
                                    Case 28
                                        EditPGT.txtBoxes(5).Text = Reply
                                        EditPGT.ProgressBar1.PerformStep()
                                    Case 29
                                        EditPGT.txtBoxes(6).Text = Reply
                                        EditPGT.ProgressBar1.PerformStep()
                                    Case 30
                                        EditPGT.txtBoxes(7).Text = Reply
                                        EditPGT.ProgressBar1.PerformStep()
                                    ' Index 31 is the last table entry, so its reply also hides
                                    ' the progress bar.
                                    Case 31
                                        EditPGT.txtBoxes(8).Text = Reply
                                        EditPGT.ProgressBar1.PerformStep()
                                        EditPGT.ProgressBar1.Visible = False
                                End Select

                            Case Else
                                If EE_Access.EE_Access_Active Then
                                    EE_Access.lblMR_Reply.Text = Reply
                                End If
                                ' The reads of the edit, rescaling and export screens below, by register number.
                                index = CInt(Val(myCommandInfo.Arguments(0)))
                                If EditConfig.ReadyToReadEE AndAlso index >= 300 AndAlso index <= 312 Then EditConfig.txtBoxes(index - 300).Text = Reply
                                ' K-factor reconfiguration shows 300 to 306 in rows 0 to 6 and 308 in row 7;
                                ' 308, its last read, ends the load and lets the user choose the new range.
                                If UGTReconfiguration.EELoadActive AndAlso index >= 300 AndAlso index <= 308 AndAlso index <> 307 Then
                                    UGTReconfiguration.labels(Math.Min(index - 300, 7)).Text = Reply
                                    UGTReconfiguration.ProgressBar1.PerformStep()
                                    If index = 308 Then
                                        UGTReconfiguration.EELoadActive = False
                                        UGTReconfiguration.ProgressBar1.Visible = False
                                        UGTReconfiguration.GroupBox2.Enabled = True
                                    End If
                                End If
                                ' MGT rescaling shows the main gas table header, 71 to 78, in rows 0 to 7; 78, its
                                ' last read, ends the load and lets the user choose the new range.
                                If MGTReconfiguration.EELoadActive AndAlso (index = 111 OrElse (index >= 71 AndAlso index <= 78)) Then
                                    MGTReconfiguration.ProgressBar1.PerformStep()
                                    If index <> 111 Then MGTReconfiguration.labels(index - 71).Text = Reply
                                    If index = 78 Then
                                        MGTReconfiguration.EELoadActive = False
                                        MGTReconfiguration.ProgressBar1.Visible = False
                                        MGTReconfiguration.GroupBox2.Enabled = True
                                    End If
                                End If
                                ' The rescaling screens read the 16-point primary table: fractions at even 70 down
                                ' to 40 and counts at odd 69 down to 39 for points 0 to 15; 39, the last read,
                                ' completes it.
                                If (MGTReconfiguration.PGTLoadActive OrElse UGTReconfiguration.PGTLoadActive) AndAlso index >= 39 AndAlso index <= 70 Then
                                    Dim onMGT As Boolean = MGTReconfiguration.PGTLoadActive
                                    Dim tablePFS() As String = If(onMGT, MGTReconfiguration.PGT_PFS, UGTReconfiguration.PGT_PFS)
                                    Dim tableCounts() As String = If(onMGT, MGTReconfiguration.PGT_CFValue, UGTReconfiguration.PGT_CFValue)
                                    Dim tableBar As System.Windows.Forms.ProgressBar = If(onMGT, MGTReconfiguration.ProgressBar1, UGTReconfiguration.ProgressBar1)
                                    If index Mod 2 = 0 Then tablePFS((70 - index) \ 2) = Reply Else tableCounts((69 - index) \ 2) = Reply
                                    tableBar.PerformStep()
                                    If index = 39 Then
                                        tableBar.Visible = False
                                        If onMGT Then MGTReconfiguration.PGTLoadActive = False : MGTReconfiguration.PGT_Loaded = True Else UGTReconfiguration.PGTLoadActive = False : UGTReconfiguration.PGT_Loaded = True
                                    End If
                                End If
                                ' The user gas table export keeps entries 0 to 34 for 300 to 334, and 334, its
                                ' last read, starts the timer that builds the listing.
                                If UGT_Export.EE_Export_Active AndAlso index >= 300 AndAlso index <= 334 Then
                                    UGT_Export.myIndex(index - 300) = myCommandInfo.Arguments(0)
                                    UGT_Export.myValue(index - 300) = Reply
                                    If index = 334 Then
                                        UGT_Export.Timer2.Enabled = True
                                        UGT_Export.Timer2.Start()
                                    End If
                                End If

                                ' Each flag is True when that panel has no instance. The code
                                ' below touches a panel only when its flag is False, so replies
                                ' are written only to panels that already exist.
                                If CopyFilePanel.panelInstance Is Nothing Then
                                    SensorCalPanelActive = True
                                End If

                                If LCD_Panel.panelInstance Is Nothing Then
                                    LCDpanelActive = True
                                End If

                                If FindDirectoriesPanel.panelInstance Is Nothing Then
                                    FindDirPanelActive = True
                                End If

                                If FUC_Panel.panelInstance Is Nothing Then
                                    FUCpanelActive = True
                                End If
                                If TempAlarmPanel.panelInstance Is Nothing Then
                                    TempAlarmPanelActive = True
                                End If

                                If GasTablePanel.panelInstance Is Nothing Then
                                    GasTablePanelActive = True
                                End If


                                Select Case myCommandInfo.Arguments(0)
                                    Case "1"
                                        Select Case (Len(Reply))
                                            ' Shorter serial numbers are only logged. The stored
                                            ' value keeps its previous content and the result
                                            ' stays False.
                                            Case Is > 5
                                                allGiDevices(MainForm.CurDevInd).SerialNumber = Reply
                                                UGT_Import.lblSN.Text = "S/N:" & Reply
                                                CF_Import.lblSN.Text = "S/N:" & Reply
                                                ' When no bulk operation runs, every label is
                                                ' updated. During sync-all, only the status bar is
                                                ' updated, and only for the device at
                                                ' CurDevIndexTmp. During a PI update without sync,
                                                ' no label here changes.
                                                If MainForm.RunAllPIupdateActive = False Then
                                                    If MainForm.SyncAllActive = False Then
                                                        MainForm.ToolStripStatusLabel6.Text = "S/N: " & Reply
                                                        MGTReconfiguration.lblSerialNumber.Text = Reply
                                                        UGTReconfiguration.lblSerialNumber.Text = Reply
                                                    Else
                                                        If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                                            MainForm.ToolStripStatusLabel6.Text = "S/N: " & Reply
                                                        End If
                                                    End If
                                                ElseIf MainForm.SyncAllActive = True Then
                                                    If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                                        MainForm.ToolStripStatusLabel6.Text = "S/N: " & Reply
                                                    End If
                                                End If

                                                If SensorCalPanelActive = False Then
                                                    CopyFilePanel.GetInstance().lblSerialNumber.Text = allGiDevices(MainForm.CurDevInd).SerialNumber
                                                End If

                                                If EditConfig.ReadyToReadEE = True Then
                                                    ' A text box slot in EditConfig may be Nothing, and
                                                    ' it is checked before writing.
                                                    EditConfigMessage = EditConfig.txtBoxes2(0) Is Nothing
                                                    If EditConfigMessage = False Then
                                                        EditConfig.txtBoxes2(0).Text = Reply
                                                    End If
                                                End If
                                                ' Only indices 1 and 2 set the result. Every other
                                                ' index returns False even when its value was
                                                ' stored.
                                                isDataValid = True
                                            Case Else
                                                Console.WriteLine("Data not valid: " & Reply)
                                        End Select
                                    Case "2"
                                        Select Case (Len(Reply))
                                            Case Is > 5
                                                allGiDevices(MainForm.CurDevInd).ModelNumber = Reply
                                                UGT_Import.lblModel.Text = Reply
                                                MGTReconfiguration.lblModel.Text = Reply
                                                UGTReconfiguration.lblModel.Text = Reply
                                                CF_Import.lblModel.Text = Reply
                                                If SensorCalPanelActive = False Then
                                                    CopyFilePanel.GetInstance().lblModelNumber.Text = allGiDevices(MainForm.CurDevInd).ModelNumber
                                                End If
                                                If EditConfig.ReadyToReadEE = True Then
                                                    EditConfigMessage = EditConfig.txtBoxes2(1) Is Nothing
                                                    If EditConfigMessage = False Then
                                                        EditConfig.txtBoxes2(1).Text = Reply
                                                    End If
                                                End If
                                                isDataValid = True
                                            Case Else
                                                Console.WriteLine("Data not valid: " & Reply)
                                        End Select
                                    Case "20", "21", "22"
                                        ' The nominal N2 range, RFE style and RFE configuration that the rescaling
                                        ' menu items read before their screens open.
                                        Dim rescalingLabels() As System.Windows.Forms.Label = {MGTReconfiguration.lblNomFSR, MGTReconfiguration.lblStyle, MGTReconfiguration.lblConf, _
                                            UGTReconfiguration.lblNomFSR, UGTReconfiguration.lblStyle, UGTReconfiguration.lblConf}
                                        rescalingLabels(CInt(myCommandInfo.Arguments(0)) - 20).Text = Reply
                                        rescalingLabels(CInt(myCommandInfo.Arguments(0)) - 17).Text = Reply
                                        ' The same three are the meter's ID that the user gas table export writes and the import checks.
                                        Select Case myCommandInfo.Arguments(0)
                                            Case "20" : allGiDevices(MainForm.CurDevInd).PrimaryGasTableN2_FS = Reply : UGT_Import.lblNFS.Text = "Nominal FS:" & Reply
                                            Case "21" : allGiDevices(MainForm.CurDevInd).RFE_Style = Reply : UGT_Import.lblRFE.Text = "RFE Style:" & Reply
                                            Case "22" : allGiDevices(MainForm.CurDevInd).RFE_Config = Reply : UGT_Import.lblRFEConfig.Text = "RFE Configuration:" & Reply
                                        End Select
                                    Case "26"
                                        ' The SC temperature of the primary calibration, which K-factor reconfiguration
                                        ' writes to 311 when it is between 0 and 50.
                                        UGTReconfiguration.SC_Temp_PGT = Reply
                                    Case "30"
                                        Select Case (Len(Reply))
                                            Case Is > 0
                                                allGiDevices(MainForm.CurDevInd).PGT_CalibrationDate = Reply
                                                If SensorCalPanelActive = False Then
                                                    CopyFilePanel.GetInstance().lblTPOption.Text = Reply
                                                End If
                                            Case Else
                                                Console.WriteLine("Data not valid: " & Reply)
                                        End Select
                                    Case "31"
                                        Select Case (Len(Reply))
                                            Case Is > 0
                                                allGiDevices(MainForm.CurDevInd).PGT_CalibrationDateDue = Reply
                                            Case Else
                                                Console.WriteLine("Data not valid: " & Reply)
                                        End Select
                                    Case "32" 'lineraization
                                        allGiDevices(MainForm.CurDevInd).LinearizerMode = Reply
                                        ' The tag is appended rather than replaced, so each reply
                                        ' for this index adds another [L:...] to the title.
                                        LTCalibration.Text = LTCalibration.Text & " [L:" & Reply & "]"
                                    Case "59" 'Gas Span value
                                        Select Case (Len(Reply))
                                            Case Is > 0
                                                SetGasFlowSpan.GasSpanHold = Reply
                                            Case Else
                                                Console.WriteLine("Data not valid: " & Reply)
                                        End Select
                                    Case "126"
                                        Select Case (Len(Reply))
                                            Case Is > 0
                                                ' A zero, negative or non-numeric k-factor is
                                                ' ignored, since Val returns 0 for text it cannot
                                                ' parse.
                                                If Val(Reply) > 0 Then
                                                    allGiDevices(MainForm.CurDevInd).UDUnitKfactor = Reply
                                                    If FindDirPanelActive = False Then
                                                        FindDirectoriesPanel.GetInstance().txtUDUfactor.Text = allGiDevices(MainForm.CurDevInd).UDUnitKfactor
                                                    End If
                                                End If
                                            Case Else
                                                Console.WriteLine("Data not valid: " & Reply)
                                        End Select
                                    Case "127"
                                        Select Case (Len(Reply))
                                            Case Is > 0
                                                ' CInt throws on a reply that is not numeric. Values
                                                ' 0 to 3 are used directly as the combo index, so
                                                ' cmbTimeBase needs at least four items.
                                                If CInt(Reply) >= 0 And CInt(Reply) <= 3 Then
                                                    allGiDevices(MainForm.CurDevInd).UDUnitTimeBase = Reply
                                                    If FindDirPanelActive = False Then
                                                        Dim t As String
                                                        t = "Minute"
                                                        FindDirectoriesPanel.GetInstance().cmbTimeBase.SelectedIndex = CInt(Reply)
                                                    End If
                                                End If
                                            Case Else
                                                Console.WriteLine("Data not valid: " & Reply)
                                        End Select
                                    Case "128"
                                        Select Case (Len(Reply))
                                            Case Is > 0
                                                ' Only 0 or 1 are accepted. 0 clears the check box
                                                ' and 1 sets it.
                                                If CInt(Reply) >= 0 And CInt(Reply) < 2 Then
                                                    allGiDevices(MainForm.CurDevInd).UDUnitUseDensity = Reply
                                                    If FindDirPanelActive = False Then
                                                        If CInt(Reply) = 0 Then
                                                            FindDirectoriesPanel.GetInstance().chbUseDensity.Checked = False
                                                        Else
                                                            FindDirectoriesPanel.GetInstance().chbUseDensity.Checked = True
                                                        End If
                                                    End If
                                                End If
                                        End Select
                                    Case "129"
                                        Select Case (Len(Reply))
                                            Case Is > 0
                                                ' The count is stored even if it is not numeric. The
                                                ' label below calls CInt on it, which throws in that
                                                ' case.
                                                allGiDevices(MainForm.CurDevInd).NumUserDefMixtures = Reply
                                                If GasTablePanelActive = False Then
                                                    If CInt(Reply) = 0 Then
                                                        GasTablePanel.GetInstance().lblGasIndexRange.Text = "[0-128]"
                                                    Else
                                                        ' User mixtures are numbered from 200. A reply of
                                                        ' "3" gives "[0-128] or [200-202]".
                                                        GasTablePanel.GetInstance().lblGasIndexRange.Text = "[0-128] or [200-" & CStr(200 + (CInt(Reply) - 1)) & "]"
                                                    End If
                                                End If
                                        End Select
                                    Case "147"
                                        Select Case (Len(Reply))
                                            Case Is > 0
                                                ' Indices 147 and 208 both write OriginalGSTvalue,
                                                ' so it holds whichever reply arrived last.
                                                ADCReferenceCal.OriginalGSTvalue = Reply
                                                ADCReferenceCal.GroupBox1.Text = "Current Gas Temp. Parameters: = " & Reply
                                            Case Else
                                                Console.WriteLine("Data not valid: " & Reply)
                                        End Select

                                    Case "160"

                                        If MainForm.AnalogCalActive = True Then
                                            Select Case (Len(Reply))
                                                Case Is > 0
                                                    ' Val maps a non-numeric reply to 0, so such a reply
                                                    ' selects "5V". Codes 3 and above clear the
                                                    ' interface string and leave the radio buttons
                                                    ' unchanged.
                                                    dX = CInt(Val(Reply))
                                                    Select Case dX
                                                        Case 0
                                                            AnalogOutCalDialog.AnalogInterfaceOut = "5V"
                                                            AnalogOutCalDialog.RadioButton1.Checked = True
                                                        Case 1
                                                            AnalogOutCalDialog.AnalogInterfaceOut = "10V"
                                                            AnalogOutCalDialog.RadioButton2.Checked = True
                                                        Case 2
                                                            AnalogOutCalDialog.AnalogInterfaceOut = "20M"
                                                            AnalogOutCalDialog.RadioButton3.Checked = True
                                                        Case Else
                                                            AnalogOutCalDialog.AnalogInterfaceOut = ""
                                                    End Select
                                            End Select
                                        End If
                                    Case "208"
                                        Select Case (Len(Reply))
                                            Case Is > 0
                                                ADCReferenceCal.OriginalGSTvalue = Reply
                                                ' This appends to the text set by index 147, so 147
                                                ' must be read first. For example, "296.15" adds
                                                ' "296.15 K" and "300" adds "300.0 K".
                                                ADCReferenceCal.GroupBox1.Text = ADCReferenceCal.GroupBox1.Text & "   " & Format(Val(Reply), "###.0#") & " K"
                                            Case Else
                                                Console.WriteLine("Data not valid: " & Reply)
                                        End Select
                                    Case "222", "223", "224", "225", "226", "227", "228", "229", "230", "231", "232", "233"
                                        ' The DRC coefficients DRC_Tuning reads go to the DRC_Form boxes whose
                                        ' labels carry these register numbers.
                                        Dim drcBoxes() As System.Windows.Forms.TextBox = {DRC_Form.txtK0, DRC_Form.txtK1, DRC_Form.txtK2, DRC_Form.txtG0, DRC_Form.txtG1, DRC_Form.txtG2, _
                                            DRC_Form.txtK0F, DRC_Form.txtK1F, DRC_Form.txtK2F, DRC_Form.txtG0F, DRC_Form.txtG1F, DRC_Form.txtG2F}
                                        drcBoxes(CInt(myCommandInfo.Arguments(0)) - 222).Text = Reply
                                    Case "1000"   'backdoor
                                        Select Case (Len(Reply))
                                            Case Is > 0
                                                ' Only the text after the first colon is used. "Y"
                                                ' and "N" are kept, and any other text is stored as
                                                ' "N".
                                                dC = InStr(Reply, ":")
                                                If dC > 0 Then
                                                    ForcedParameter = Mid(Reply, dC + 1)
                                                    If ForcedParameter = "N" Or ForcedParameter = "Y" Then
                                                        allPiDevices(MainForm.CurDevInd).BackDoorEnabled = ForcedParameter
                                                    Else
                                                        allPiDevices(MainForm.CurDevInd).BackDoorEnabled = "N"
                                                    End If
                                                Else
                                                    ' With no colon, the stored flag keeps its earlier
                                                    ' value.
                                                    Console.WriteLine("Delimiter missing for BackDoorEnabled reply:  " & Reply)
                                                End If
                                            Case Else
                                                Console.WriteLine("BackDoorEnabled Data not valid: " & Reply)
                                        End Select
                                End Select
                        End Select
                End Select
        End Select


        Return isDataValid
    End Function


    ''' <summary>
    ''' Handles a reply of the form "N:&lt;argument&gt;". Any reply without a colon, without the "N"
    ''' prefix or with an empty argument is logged and returns False.
    ''' </summary>
    Friend Function Process_N_Message(ByVal Reply As String) As Boolean

        Dim XreplyString As String
        Dim Xdelim As String
        Dim Xindex As Integer
        Dim NumberOfArguments As Integer
        Dim isDataValid As Boolean = False
        Dim FindDirPanelActive As Boolean

        NumberOfArguments = 1
        Xdelim = ":"
        FindDirPanelActive = False

        If FindDirectoriesPanel.panelInstance Is Nothing Then
            FindDirPanelActive = True
        End If

        ' InStr is 1-based and returns 0 when the colon is absent, so the text before the colon is
        ' Mid(Reply, 1, Xindex - 1).
        Xindex = InStr(Reply, Xdelim)
        If Xindex > 0 Then
            XreplyString = Mid(Reply, 1, Xindex - 1)
            If XreplyString = "N" Then
                Dim bHit As String
                bHit = Mid(Reply, Xindex + 1)
                If Len(bHit) > 0 Then
                    If HW_RS485Find.SearchAddress_Active Then
                        ' During an address search, only the arguments "D" and "E" count as a
                        ' found device. Any other argument is ignored.
                        If bHit = "D" Or bHit = "E" Then
                            HW_RS485Find.AddressFound = True
                            HW_RS485Find.lblReply.Text = Reply
                        End If
                    Else
                        ' Outside a search, any non-empty argument confirms a pending address
                        ' change. The request flag is cleared so a later reply does not report
                        ' success again.
                        If HW_RS485Find.NewAddressCheck_Request Then
                            HW_RS485Find.AddressChanged_Success = True
                            HW_RS485Find.lblNotify1.ForeColor = System.Drawing.Color.Green
                            HW_RS485Find.lblNotify1.Text = "Success: new address is " & HW_RS485Find.txtNewAddress.Text
                            HW_RS485Find.lblNotify1.Visible = True
                            HW_RS485Find.NewAddressCheck_Request = False  'cleanup
                        End If
                    End If
                Else
                    Console.WriteLine("Argument#1 is missing for 'N' command")
                    Return isDataValid
                End If
            Else
                Console.WriteLine("Command is not: N")
                Return isDataValid
            End If
        Else
            Console.WriteLine("Delimiter for 'N' command ':' is missing")
            Return isDataValid
        End If

        If Xindex = NumberOfArguments + 1 Then
            ' True when Address is valid. S response is gotten
            isDataValid = True
        End If

        Return isDataValid

    End Function

#End Region
End Class
