' Parses the device's text replies to read and write commands and copies the parsed values onto
' whichever calibration or diagnostic forms are waiting for them. The command number does not come
' from the reply; it is the first argument stored in myCommandInfo, so that object must describe
' the command this reply answers. Each handler tests that number together with a loaded or active
' flag on its form, so one reply can update several forms at once. Replies take the form
' "tag:value" or "tag:value,value" and are split with InStr, Left and Mid, which count from 1.
' Both functions return False on every path.
Imports System.Windows.Forms.DataVisualization
Imports System.Windows.Forms.DataVisualization.Charting
Imports Microsoft.VisualBasic

Imports System.IO.Ports
Partial Public Class ComPorts


#Region "Process serial port messages"

    ''' <summary>
    ''' Runs every handler whose command number and form flag match, in the order below; none of
    ''' them stops the others except the error exits in the read,14 branch.
    ''' </summary>
    Friend Function Process_READ_Message(ByVal Reply As String) As Boolean

        ' Result is never set to True, so every Return in this function gives False.
        Dim Result As Boolean = False
        Dim ResultS As String

        Dim i, j As Integer
        Dim s, s2, Arg1 As String
        'Handle the Get_AD functions (for now)

        Dim Comma As String = ","
        Dim Colon As String = ":"
        s = Colon
        ' Val reads only leading digits, so an empty or non-numeric argument yields 0 and takes
        ' the ADC0 branch.
        j = (Val(myCommandInfo.Arguments(0)))
        If (j = 0) Then
            If AnalogOutCalDialog.FormAILoaded Then
                s = Colon
                i = InStr(Reply, s)
                If (i > 0) Then
                    ' The tag before the first colon must be exactly "ADC0"; any other tag is
                    ' ignored.
                    Arg1 = Left(Reply, (i - 1))
                    If (Arg1 = "ADC0") Then
                        ResultS = Mid(Reply, (i + 1))
                        If AnalogOutCalDialog.InputTest Then

                            AnalogOutCalDialog.Label1.Text = ResultS
                        End If
                        s = Comma
                        ' For "ADC0:1.23,4567", ResultS is "1.23,4567" and the comma search gives
                        ' Arg1 = "4567", the text after the comma.
                        i = InStr(ResultS, s)
                        If (i > 0) Then
                            Arg1 = Mid(ResultS, (i + 1))
                            AnalogOutCalDialog.ProgressBar1.PerformStep()
                            ' InputStage 0 shows the counts as the span reading; any other stage
                            ' shows them as the offset reading.
                            If (AnalogOutCalDialog.InputStage = 0) Then
                                AnalogOutCalDialog.lblADC_SpanCounts.Text = Arg1
                            Else
                                AnalogOutCalDialog.lblADC_OffsetCounts.Text = Arg1
                            End If
                            ' Adds to the dialog's running sum and sample count; the dialog is the
                            ' one that reads and resets these.
                            AnalogOutCalDialog.InputAccumulator = AnalogOutCalDialog.InputAccumulator + Val(Arg1)
                            AnalogOutCalDialog.InputCounter += 1
                        End If
                    End If
                End If

            End If
        End If
        If (j = 1) Then
            If AnalogOutCalDialog.FormAILoaded Then
                s = Colon
                i = InStr(Reply, s)
                If (i > 0) Then
                    ResultS = Mid(Reply, (i + 1))
                    ' Shows everything after the first colon with a " %FS" suffix; a reply with no
                    ' colon leaves the label unchanged.
                    AnalogOutCalDialog.Label1.Text = ResultS + " %FS"
                End If

            End If
            ' The AP sensor tare form (SetSpanForm) shows the raw AP sensor temperature counts.
            If MainForm.SetSpanActive Then SetSpanForm.AP_RawTempCounts = Val(Mid(Reply, InStr(Reply, Colon) + 1))
        End If
        ' A command 7 reply can also update EL_FromEE further down if that form is active too.
        If (j = 7) AndAlso MainForm.USetSpanActive Then
            s = Colon
            i = InStr(Reply, s)
            If (i > 0) Then
                USetSpan.lblSensReading.Text = Mid(Reply, (i + 1))
            End If
        End If
        If (j = 6) Then
            'Sensor Counts
            s = Colon
            i = InStr(Reply, s)
            If (i > 0) Then
                ResultS = Mid(Reply, (i + 1))
                s = Comma
                i = InStr(ResultS, s)
                If (i > 0) Then
                    ' Only the text after the comma is used; "x:a,1234" gives APSensorCounts =
                    ' 1234, and a reply without both delimiters leaves it unchanged.
                    Arg1 = Mid(ResultS, (i + 1))
                    'Populate the textbox values
                    SetSpanForm.APSensorCounts = Val(Arg1)
                End If
            End If

        End If

        If (j = 8) Then
            'DAC CNL stuff

            s = Colon
            i = InStr(Reply, s)
            If (i > 0) Then
                ResultS = Mid(Reply, (i + 1))
                s = Comma
                i = InStr(ResultS, s)
                If (i > 0) Then
                    ' The first value, between the colon and the comma, is shown unchanged.
                    Arg1 = Left(ResultS, i - 1)
                    'Populate the textbox values
                    ADCReferenceCal.lblGSTreadingC.Text = Arg1
                    Dim S_G_Temp As String
                    S_G_Temp = Mid(ResultS, i + 1)
                    ' Subtracts 273.15 to turn the Kelvin value into Celsius; "...,298.4" shows
                    ' 25.25, and "##0.0#" keeps one or two decimals.
                    ADCReferenceCal.lblGasTempOffset.Text = Format(Val(S_G_Temp) - 273.15, "##0.0#")

                End If

            End If
        End If

        'Diagnostic form handler
        If Diagnostic.FormCompLoaded Then
            ' Commands 0 to 11 go to the label one index higher (command 0 fills lblDescr(1));
            ' command 12 fills no label here.
            If j < 12 Then
                Diagnostic.lblDescr(j + 1).Text = Reply


            ElseIf j = 13 Then
                Diagnostic.lblDescr(j).Text = Reply

            ElseIf j = 14 Then
                s = Colon
                ' From here on, i holds the position of the first colon in Reply, and j keeps the
                ' command number for the EL_FromEE and LTCalibration checks below.
                i = InStr(Reply, s)
                If (i > 0) Then

                    Arg1 = Left(Reply, (i - 1))
                    If (Arg1 = "CNL") Then

                        s2 = Mid(Reply, (i + 1))
                        i = InStr(s2, s)
                        If (i > 0) Then
                            ' Drops the four characters just before the second colon; for s2 =
                            ' "5000abcd:20", i is 9, Arg1 becomes "5000" and s2 becomes "20".
                            Arg1 = Left(s2, (i - 5))
                            ' Both registers are also stored as hex text on the currently selected
                            ' device entry.
                            allGiDevices(MainForm.CurDevInd).ValveStatusRegister = Arg1
                            s2 = Mid(s2, (i + 1))
                            allGiDevices(MainForm.CurDevInd).DAC_CFG_Register = s2
                            Arg1 = "&H" + Arg1
                            ' With the "&H" prefix, the implicit string-to-Integer conversion
                            ' reads the field as hex, so the field must hold only hex digits;
                            ' "&H5000" gives 20480.
                            Dim reg1 As Integer = Arg1
                            Dim x1 As Integer
                            Dim andvalue As Integer
                            x1 = 16384
                            ' Tests bit 0x4000 of the valve status register; 20480 is 0x5000, so
                            ' StatusBit becomes 1.
                            andvalue = x1 And reg1
                            Dim StatusByte As Integer
                            Dim StatusBit As Integer
                            If andvalue > 0 Then
                                StatusBit = 1

                            Else
                                StatusBit = 0

                            End If

                            s2 = "&H" + s2
                            Dim reg2 As Integer = s2
                            Dim y1 As Integer
                            Dim andvalue2 As Integer
                            y1 = 32
                            ' Tests bit 0x20 of the DAC configuration register; "&H20" is 32, so
                            ' StatusByte becomes 1.
                            andvalue2 = y1 And reg2

                            If andvalue2 > 0 Then
                                StatusByte = 1

                            Else
                                StatusByte = 0


                            End If

                            reg1 = Arg1
                            x1 = 4096
                            ' When bit 0x1000 is clear, the auto flow setpoint button is chosen no
                            ' matter what StatusByte and StatusBit hold.
                            andvalue = x1 And reg1
                            If andvalue = 0 Then
                                'Force Auto Flow Setpoint
                                Diagnostic.RadioButton6.Checked = False
                                Diagnostic.RadioButton1.Checked = False
                                Diagnostic.RadioButton2.Checked = False
                                Diagnostic.RadioButton3.Checked = False
                                Diagnostic.RadioButton4.Checked = True
                            Else

                                ' With bit 0x1000 set, the pair (StatusByte, StatusBit) picks one
                                ' button: (0,0) open, (0,1) close, (1,0) auto flow off, (1,1) auto
                                ' flow active. In the 0x5000 / 0x20 example the pair is (1,1), so
                                ' RadioButton3 is checked.
                                If (StatusByte = 0) And (StatusBit = 0) Then
                                    'Force Open
                                    Diagnostic.RadioButton6.Checked = True
                                    Diagnostic.RadioButton1.Checked = False
                                    Diagnostic.RadioButton2.Checked = False
                                    Diagnostic.RadioButton3.Checked = False
                                    Diagnostic.RadioButton4.Checked = False

                                Else
                                    If (StatusByte = 0) And (StatusBit = 1) Then
                                        'Force Close
                                        Diagnostic.RadioButton6.Checked = False
                                        Diagnostic.RadioButton1.Checked = True
                                        Diagnostic.RadioButton2.Checked = False
                                        Diagnostic.RadioButton3.Checked = False
                                        Diagnostic.RadioButton4.Checked = False
                                    Else
                                        If (StatusByte = 1) And (StatusBit = 0) Then
                                            'Force Auto Flow Off
                                            Diagnostic.RadioButton6.Checked = False
                                            Diagnostic.RadioButton1.Checked = False
                                            Diagnostic.RadioButton2.Checked = True
                                            Diagnostic.RadioButton3.Checked = False
                                            Diagnostic.RadioButton4.Checked = False

                                        Else
                                            If (StatusByte = 1) And (StatusBit = 1) Then
                                                'Force Auto Flow Active
                                                Diagnostic.RadioButton6.Checked = False
                                                Diagnostic.RadioButton1.Checked = False
                                                Diagnostic.RadioButton2.Checked = False
                                                Diagnostic.RadioButton3.Checked = True
                                                Diagnostic.RadioButton4.Checked = False
                                            Else
                                                Diagnostic.RadioButton6.Checked = False
                                                Diagnostic.RadioButton1.Checked = False
                                                Diagnostic.RadioButton2.Checked = False
                                                Diagnostic.RadioButton3.Checked = False
                                                Diagnostic.RadioButton4.Checked = False

                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' These early exits skip the EL_FromEE and LTCalibration handlers, but
                            ' those only react to commands 7 and 12, so a command 14 reply would
                            ' not change them in any case.
                            Console.WriteLine("Second Delimiter ':' is missing")
                            Return Result
                        End If
                    Else
                        Console.WriteLine("Command is not: read,14")

                        Return Result
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Result
                End If


            End If

        End If

        'End of diagnostic form handler. 
        If EL_FromEE.EL_Active Then
            ' Shows the text after the first colon as the zero reading and tints the label; a
            ' reply without a colon leaves both unchanged.
            If j = 7 Then
                s = Colon
                i = InStr(Reply, s)
                If (i > 0) Then
                    ResultS = Mid(Reply, (i + 1))
                    EL_FromEE.lbZeroReading.Text = ResultS
                    EL_FromEE.lbZeroReading.BackColor = Color.Beige

                End If
            End If
        End If   'EL_FromEE active

        'If Form LTcalibration is providing the command, then need to deal with the return of a "12" 
        'which is "Get_AD_Counts" 
        If LTCalibration.EELoaded Then
            If (j = 12) Then
                'Logic to control gas cal.
                If (Len(Reply) > 0) Then
                    ' Here the whole reply is passed to Val, with no tag stripped, and the format
                    ' pads to at least three digits with no decimals: "45" shows "045" and "12.7"
                    ' shows "013".
                    LTCalibration.lblSensorCounts.Text = Format(Val(Reply), "####00#")
                Else
                    'No Sensor counts provided. 

                End If

            End If
        End If 'EELoaded = true

        ' Reached after every handler has had its turn; the value is still the initial False.
        Return Result
    End Function

    ''' <summary>
    ''' Only command 9 is handled; it sets the EEPROM protection flag on both CF_Import and MainForm
    ''' so the two stay the same. Returns False on every path.
    ''' </summary>
    Friend Function Process_WRITE_Message(ByVal Reply As String) As Boolean

        Dim Result As Boolean = False
        Dim i As Integer


        'Handle the Get_AD functions (for now)
        i = Val(myCommandInfo.Arguments(0))
        If i = 9 Then
            'Particular commands to deal with
            If (Reply = "EEPROM OPEN") Then
                ' Only the exact reply "EEPROM OPEN" clears protection; any other text, an empty
                ' reply included, sets both flags to protected.
                CF_Import.EEPROM_Protected = False
                MainForm.EEPROM_Protected = False
            Else
                CF_Import.EEPROM_Protected = True
                MainForm.EEPROM_Protected = True
            End If

        End If

        Return Result
    End Function

#End Region

End Class
