' Parses a flow reply of the form "mass,volume" from the device picked by MainForm.CurDevInd and
' stores both halves as text on that device's record. It then passes the reading to whichever
' calibration, diagnostic or drift-run forms report themselves as loaded. Three calibration forms
' rescale the reading by a full-scale value from the matching allGiDevices entry and a factor
' chosen by their unit combo box. While the DRC form is running, each call moves its time forward
' half a second: whole-second readings are charted, logged and stored, and at the last second a
' summary pass rates every stored point against the final reading. The function returns True only
' when the reply is non-empty and contains a comma.
Option Strict Off
Option Explicit On

Imports System.IO.Ports

Partial Public Class ComPorts

    'Parse the DF message
    Friend Function Process_F_Message(ByVal Reply As String) As Boolean

        ' Starts False and becomes True only at the end, when the field counter matches iRef, so
        ' every early exit returns False.
        Dim Response As Boolean
        Dim writeSpan As String
        Dim k As Integer
        ' i counts the fields handled and iRef is the number expected; the success path increments
        ' i once, so i equals iRef exactly when parsing got past the delimiter check.
        Dim i As Integer = 0
        Dim iRef As Integer = 1
        Dim idelim As Integer
        Dim del As String
        Dim dataString As String

        Dim blCalInit As Boolean
        Dim nomFlow As Double
        Dim tempStr As String
        Dim Span As Double

        Dim UpScale1 As Double
        Dim UpScale2 As Double
        Dim inc As Integer

        Response = False 'if false, we'll return 

        del = ","

        Dim x As Double
        Dim flow As Double

        'Calibration Matrix

        blCalInit = False

        If (CalibrationPanel.panelInstance Is Nothing) Then
            blCalInit = True
        End If

        ' An empty reply skips every form update and goes to the Else branch, which logs a message
        ' and returns False.
        If Len(Reply) > 0 Then
            'Look for the delimiter
            idelim = InStr(Reply, del)
            ' InStr is 1-based and returns 0 when there is no comma, so "12.5,3.4" gives idelim 5,
            ' MassFlow "12.5" and VolFlow "3.4"; with extra commas, VolFlow keeps everything after
            ' the first one.
            If idelim > 0 Then
                dataString = Left(Reply, idelim - 1)
                allPiDevices(MainForm.CurDevInd).MassFlow = dataString
                SetGasFlowSpan.lblDUTflowRate.Text = dataString
                ' Both values are stored as raw text, and the forms below convert them with Val,
                ' which yields 0 for text that does not start with a number.
                allPiDevices(MainForm.CurDevInd).VolFlow = Mid(Reply, idelim + 1)
            Else
                ' Leaves before anything is stored, so the device record keeps its previous
                ' MassFlow and VolFlow.
                Console.WriteLine("Delimiter is missing for Flow command")
                Process_F_Message = Response
                Exit Function
            End If

            'Point for ULT
            If (ULTCalibration.EELoaded) Then
                ' The ULT form shows the whole reply but converts only the volumetric half.
                ULTCalibration.TextBox1.Text = Reply
                'Transferred to Engineering Units the DUT flow
                x = Val(allPiDevices(MainForm.CurDevInd).VolFlow)

                ' Each unit index scales the reading by the device's CGT_FullScaleFlow and a fixed
                ' factor, and index 0 shows the raw value with two decimals. Example: x 0.5 with a
                ' full scale of 100 at index 1 gives 0.5*100*10/60, formatted as 8.33333.
                Select Case ULTCalibration.cmbVolUnits.SelectedIndex
                    Case 0
                        'Flow in SCCM
                        ULTCalibration.lblFlowEU.Text = Format(Val(allPiDevices(MainForm.CurDevInd).VolFlow), "F2")
                    Case 1
                        'Flow in SL/min
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) * 10 / 60
                        ULTCalibration.lblFlowEU.Text = Format(flow, "#0.0####")
                    Case 2
                        'Flow in SCCS
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) * 10
                        ULTCalibration.lblFlowEU.Text = Format(flow, "#0.0###")
                    Case 3
                        'Flow in SCCH
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) * 600
                        ULTCalibration.lblFlowEU.Text = Format(flow, "#0.0###")
                    Case 4
                        'Flow in SLM
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) / 6000
                        ULTCalibration.lblFlowEU.Text = Format(flow, "#0.0###")
                    Case 5
                        'Flow in SLH
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) / 100
                        ULTCalibration.lblFlowEU.Text = Format(flow, "#0.0##")
                    ' Literals with the F suffix are Single, so these factors carry Single
                    ' precision even though flow is a Double.
                    Case 6
                        'Flow in SCFM
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) * 0.6F
                        ULTCalibration.lblFlowEU.Text = Format(flow, "#0.0##")
                    Case 7
                        'Flow in USCFH
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) / 6000000
                        ULTCalibration.lblFlowEU.Text = Format(flow, "#0.0#####")
                    Case 8
                        'Flow in scmh
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) / 100000
                        ULTCalibration.lblFlowEU.Text = Format(flow, "#0.0####")
                    Case 9
                        'Flow in scms
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) * 0.0006F
                        ULTCalibration.lblFlowEU.Text = Format(flow, "#0.0###")
                    Case 10
                        'Flow in scth
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) * 5.8858333E-06
                        ULTCalibration.lblFlowEU.Text = Format(flow, "#0.0####")
                    Case 11
                        'Flow in SCFH
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) * 0.00035315F
                        ULTCalibration.lblFlowEU.Text = Format(flow, "#0.0###")
                    Case 12
                        'Flow in SCM
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) * 0.021189F
                        ULTCalibration.lblFlowEU.Text = Format(flow, "#0.0##")
                End Select
            End If

            'Point for LT
            If (LTCalibration.EELoaded) Then
                ' The LT form shows and converts the mass-flow half rather than the volumetric
                ' one, and its unit indices map to different factors than the ULT list; index 1
                ' here multiplies by 10000.
                LTCalibration.TextBox1.Text = allPiDevices(MainForm.CurDevInd).MassFlow
                'Transferred to Engineering Units the DUT flow
                x = Val(allPiDevices(MainForm.CurDevInd).MassFlow)

                Select Case LTCalibration.cmbVolUnits.SelectedIndex
                    Case 0
                        'Flow in SCCM
                        LTCalibration.lblFlowEU.Text = Format(Val(allPiDevices(MainForm.CurDevInd).MassFlow), "F2")
                    Case 1
                        'Flow in SL/min
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) * 10000
                        LTCalibration.lblFlowEU.Text = Format(flow, "#0.0#")
                    Case 2
                        'Flow in SCCS
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) * 10 / 60
                        LTCalibration.lblFlowEU.Text = Format(flow, "#0.0####")
                    Case 3
                        'Flow in SCCH
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) * 10
                        LTCalibration.lblFlowEU.Text = Format(flow, "#0.0###")
                    Case 4
                        'Flow in SCCM
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) * 600
                        LTCalibration.lblFlowEU.Text = Format(flow, "#0.0###")
                    Case 5
                        'Flow in SLM
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) / 6000
                        LTCalibration.lblFlowEU.Text = Format(flow, "#0.0###")
                    Case 6
                        'Flow in SLH
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) / 100
                        LTCalibration.lblFlowEU.Text = Format(flow, "#0.0##")
                    Case 7
                        'Flow in SCFM
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) * 0.6F
                        LTCalibration.lblFlowEU.Text = Format(flow, "#0.0##")
                    Case 8
                        'Flow in USCFH
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow) * 14.4F
                        LTCalibration.lblFlowEU.Text = Format(flow, "#0.0#")
                End Select
            End If

            'Point for PGT
            If (PGTCalibrationAsFound.EELoaded) Then
                ' The PGT as-found form converts the volumetric half like the ULT form, but it
                ' scales by PrimaryGasTableN2_FS and offers only indices 0 to 6.
                PGTCalibrationAsFound.TextBox1.Text = Reply
                'Transferred to Engineering Units the DUT flow
                x = Val(allPiDevices(MainForm.CurDevInd).VolFlow)

                ' An index outside the listed cases, such as -1 when nothing is selected, matches
                ' no Case and leaves lblFlowEU with its previous text; the same holds for the two
                ' Select blocks above.
                Select Case PGTCalibrationAsFound.cmbVolUnits.SelectedIndex
                    Case 0
                        'Flow in SCCM
                        PGTCalibrationAsFound.lblFlowEU.Text = Format(Val(allPiDevices(MainForm.CurDevInd).VolFlow), "F2")
                    Case 1
                        'Flow in SL/min
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).PrimaryGasTableN2_FS) * 10 / 60
                        PGTCalibrationAsFound.lblFlowEU.Text = Format(flow, "#0.0####")
                    Case 2
                        'Flow in SCCS
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).PrimaryGasTableN2_FS) * 10
                        PGTCalibrationAsFound.lblFlowEU.Text = Format(flow, "#0.0###")
                    Case 3
                        'Flow in SCCH
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).PrimaryGasTableN2_FS) * 600
                        PGTCalibrationAsFound.lblFlowEU.Text = Format(flow, "#0.0###")
                    Case 4
                        'Flow in SCCM
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).PrimaryGasTableN2_FS) / 6000
                        PGTCalibrationAsFound.lblFlowEU.Text = Format(flow, "#0.0###")
                    Case 5
                        'Flow in SLM
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).PrimaryGasTableN2_FS) / 100
                        PGTCalibrationAsFound.lblFlowEU.Text = Format(flow, "#0.0##")
                    Case 6
                        'Flow in SLH
                        flow = x * Val(allGiDevices(MainForm.CurDevInd).PrimaryGasTableN2_FS) * 0.6F
                        PGTCalibrationAsFound.lblFlowEU.Text = Format(flow, "#0.0##")
                End Select
            End If

            'A special case for axillary routine - Diagnostic 
            'Case 13 (Component Temperature)

            If (Diagnostic.FormCompLoaded) Then
                ' When the component diagnostic form is loaded, the raw reply goes into its first
                ' description label.
                Diagnostic.lblDescr(0).Text = Reply
            End If

            'A special case for axillary routine
            If AnalogOutCalDialog.FormAILoaded Then
            End If

            ' The reply is shown as soon as the DRC form is ready, but the run bookkeeping below
            ' happens only while blDRC_Running is set.
            If (DRC_Form.ReadyToReadEE) Then
                DRC_Form.lblFlowRatePFS.Text = Reply
                If (DRC_Form.blDRC_Running) Then

                    DRC_Form.lblData(1).Text = Reply
                    ' flow is the deviation from the reference value held in lblData(6), and it
                    ' feeds the difference label, the ±2 colouring and the log line.
                    flow = Val(Reply) - Val(DRC_Form.lblData(6).Text)
                    DRC_Form.lblData(2).Text = Format(flow, "#0.0#") 'dif
                    ' Find counts calls, so time is half of it; Find 7 gives 3.5 s, shown as
                    ' "3.5".
                    nomFlow = DRC_Form.Find * 0.5
                    tempStr = Format(nomFlow, "###0.0#")
                    DRC_Form.lblData(0).Text = tempStr 'Time

                    ' IEEERemainder by 2 is 0 for an even Find and ±1 for an odd one, so only
                    ' whole-second readings (Find 0, 2, 4 …) are charted, stored and logged, and
                    ' half-second calls go straight to the counter below.
                    k = Math.IEEERemainder(DRC_Form.Find, 2) 'over_range / under_range
                    If (k = 0) Then
                        'if we arrive to the new point of calibration matrix or Even Number 
                        'One point per second then collect the correct number
                        DRC_Form.Chart1.Series(0).Points.AddXY(CInt(nomFlow), Val(Reply))

                        ' Flow is written only for seconds 0 to 181, while the summary loop later
                        ' reads Flow back for every second up to MaxSpan-1.
                        If (CInt(nomFlow) < 182) Then
                            DRC_Form.Flow(CInt(nomFlow)) = Val(Reply)
                        End If

                        ' Seconds 0 and 1 are logged plainly in the Else branch and are left out
                        ' of the min/max, the tolerance colouring and the later rating.
                        If (CInt(nomFlow) > 1) Then
                            If (Val(Reply) > DRC_Form.DifMax) Then
                                DRC_Form.lblData(4).Text = Reply
                                DRC_Form.DifMax = Val(Reply)
                                DRC_Form.lblTimeMax.Text = "TMax: " + Format(nomFlow, "##0") + " sec"
                            End If
                            If (Val(Reply) < DRC_Form.DifMin) Then
                                DRC_Form.lblData(3).Text = Reply
                                DRC_Form.DifMin = Val(Reply)
                                DRC_Form.lblTimeMin.Text = "TMin: " + Format(nomFlow, "##0") + " sec"
                            End If
                            ' DifMax and DifMin hold raw readings, not differences, so Span is the
                            ' spread of readings since second 2, and a spread above 4 turns its
                            ' label red; their starting values are set outside this method.
                            Span = DRC_Form.DifMax - DRC_Form.DifMin
                            If (Span > 4) Then
                                DRC_Form.lblData(5).ForeColor = Color.Red
                            Else
                                DRC_Form.lblData(5).ForeColor = Color.Green
                            End If
                            DRC_Form.lblData(5).Text = Format(Span, "##0.0#")

                            ' The colour is set before AppendText so that it applies to the text
                            ' being appended.
                            If (Math.Abs(flow) > 2) Then
                                DRC_Form.txtPI_Data.SelectionColor = DRC_Form.colorOutRange
                            Else
                                DRC_Form.txtPI_Data.SelectionColor = DRC_Form.colorNormal
                            End If
                            ' Each log line holds the time, the raw reply and the deviation,
                            ' separated by tabs.
                            writeSpan = Format(nomFlow, "###0") + vbTab + Reply + vbTab + Format(flow, "#0.0#") + vbCrLf
                            DRC_Form.txtPI_Data.AppendText(writeSpan)
                            DRC_Form.txtPI_Data.ScrollToCaret()

                            ' The summary runs once, on the whole-second tick at MaxSpan-1; with
                            ' MaxSpan 180 that is Find 358, time 179.
                            If (CInt(nomFlow) = DRC_Form.MaxSpan - 1) Then
                                ' This reading is the as-left value: it is appended to the
                                ' reference label, and every stored point is then compared with
                                ' it.
                                DRC_Form.lblData(6).Text = DRC_Form.lblData(6).Text + " / " + Reply
                                'Stop Auto Test Run
                                DRC_Form.txtPI_Data.Text = ""
                                DRC_Form.lbMaxOver.Text = ""
                                DRC_Form.lbMinOver.Text = ""
                                ' Rebuilds the log from the stored Flow array; the entries for
                                ' seconds 0 and 1 show only the reading, and the rest add the gap
                                ' to the target and the gap to the final reading.
                                For inc = 0 To DRC_Form.MaxSpan - 1
                                    If (inc < 2) Then
                                        writeSpan = Format(inc, "###0") + vbTab + Format(DRC_Form.Flow(inc), "##0.0#") + vbCrLf
                                        DRC_Form.txtPI_Data.SelectionColor = DRC_Form.colorNormal
                                    Else
                                        ' Example: a stored 101.0 with target 100 and final reply
                                        ' 100.5 gives UpScale1 1.0 and UpScale2 0.5, which is
                                        ' inside the ±2 band.
                                        UpScale1 = DRC_Form.Flow(inc) - Val(DRC_Form.txtTarget.Text) ' reference value
                                        UpScale2 = DRC_Form.Flow(inc) - Val(Reply) 'difference between reference and as-left value
                                        writeSpan = Format(inc, "###0") + vbTab + Format(DRC_Form.Flow(inc), "##0.0#") + vbTab + Format(UpScale1, "#0.0#") + vbTab + Format(UpScale2, "#0.0#") + vbCrLf
                                        ' A point fails when its gap from the final reading is
                                        ' more than 2 either way; the largest positive and most
                                        ' negative failing gaps and their seconds go into the
                                        ' _Current fields, whose starting values are set outside
                                        ' this method.
                                        If (Math.Abs(UpScale2) > 2) Then
                                            If (UpScale2 > DRC_Form.MaxOverLimitPFS_Current) Then
                                                DRC_Form.MaxOverLimitPFS_Current = UpScale2
                                                DRC_Form.MaxOverLimitTime_Current = inc
                                                DRC_Form.lbMaxOver.Text = Format(DRC_Form.MaxOverLimitPFS_Current, "#0.0") + ", " + CStr(inc)
                                            End If
                                            If (UpScale2 < DRC_Form.MinOverLimitPFS_Current) Then
                                                DRC_Form.MinOverLimitPFS_Current = UpScale2
                                                DRC_Form.MinOverLimitTime_Current = inc
                                                DRC_Form.lbMinOver.Text = Format(DRC_Form.MinOverLimitPFS_Current, "#0.0") + ", " + CStr(inc)
                                            End If
                                            DRC_Form.txtPI_Data.SelectionColor = DRC_Form.colorOutRange
                                            ' Each failing second adds one to the run's failure
                                            ' count, and any non-zero count keeps blAT_Success
                                            ' from being set below.
                                            DRC_Form.AT_RunNumFailedPoints = DRC_Form.AT_RunNumFailedPoints + 1
                                            DRC_Form.lbNumberOverLimit.ForeColor = Color.Red
                                            DRC_Form.lbNumberOverLimit.Text = CStr(DRC_Form.AT_RunNumFailedPoints)
                                        Else
                                            DRC_Form.txtPI_Data.SelectionColor = DRC_Form.colorNormal
                                        End If
                                    End If
                                    DRC_Form.txtPI_Data.AppendText(writeSpan)
                                    DRC_Form.txtPI_Data.ScrollToCaret()
                                Next inc
                                'Cleaning 2 other series
                                DRC_Form.Chart1.Series(1).Points.Clear() 'Upper tolerance
                                DRC_Form.Chart1.Series(2).Points.Clear() 'Lower tolerance
                                'Defining Color
                                DRC_Form.Chart1.Series(1).Color = System.Drawing.Color.Red
                                'Tolerance
                                DRC_Form.Chart1.Series(1).Points.AddXY(0, Val(Reply) + 2)
                                ' Two-point horizontal lines at the final reading ±2, running from
                                ' second 0 to MaxSpan-1, draw the same band used for the rating.
                                DRC_Form.Chart1.Series(1).Points.AddXY(CDbl(DRC_Form.MaxSpan - 1), Val(Reply) + 2)
                                DRC_Form.Chart1.Series(2).Color = System.Drawing.Color.Blue
                                DRC_Form.Chart1.Series(2).Points.AddXY(0, Val(Reply) - 2)
                                DRC_Form.Chart1.Series(2).Points.AddXY(CDbl(DRC_Form.MaxSpan - 1), Val(Reply) - 2)
                                'Change the scroll caret
                                DRC_Form.txtPI_Data.SelectionStart = DRC_Form.ibookmark
                                ' Returns the view to ibookmark after the rebuilt log has scrolled
                                ' to its end.
                                DRC_Form.txtPI_Data.ScrollToCaret()
                                ' Marks that the summary has run, while the counter below keeps
                                ' advancing until time reaches MaxSpan.
                                DRC_Form.blDRC_GotToTheEnd = True
                                'Put the blAT_Success if everything is in the tolerance range
                                If (DRC_Form.AT_RunNumFailedPoints = 0) Then
                                    ' blAT_Success is only ever set True here and never cleared in
                                    ' this method, so any reset between runs has to happen
                                    ' elsewhere.
                                    DRC_Form.blAT_Success = True
                                End If
                            End If
                        Else
                            ' Seconds 0 and 1 are logged without a deviation and always in the
                            ' normal colour.
                            writeSpan = Format(nomFlow, "###0") & vbTab & Reply & vbCrLf
                            DRC_Form.txtPI_Data.SelectionColor = DRC_Form.colorNormal
                            DRC_Form.txtPI_Data.AppendText(writeSpan)
                            DRC_Form.txtPI_Data.ScrollToCaret()
                        End If

                    End If

                    ' Find still advances after the summary. The stop comes when time, rounded by
                    ' CInt, reaches MaxSpan, and that reading has already been charted and logged
                    ' above. CInt rounds half to even, so with MaxSpan 180 this is Find 359.
                    If (CInt(nomFlow) < DRC_Form.MaxSpan) Then
                        DRC_Form.Find = DRC_Form.Find + 1
                    Else
                        DRC_Form.RunStopDRC()
                    End If

                End If

            End If

            ' The only increment of i, reached by any reply that had a comma, whatever the forms
            ' did with it.
            i = i + 1 'increment to check - do we check all fields in the messge block
        Else
            Console.WriteLine("Data Field is missing")
            Process_F_Message = Response
            Exit Function
        End If

        'if we check all fields, we're done with this message block
        If i = iRef Then
            Response = True
        End If
        ' Also reached after the DRC run stops, so the final reading still reports success.
        Process_F_Message = Response

    End Function


End Class
