' Parses the VP, AP and TU replies that a device sends back as text of the form NAME:argument.
' Each parser stores the argument on an entry of allGiDevices and, in some modes, shows it on
' MainForm controls. A parser checks the name before the first colon and returns False with a
' console note when the frame is malformed. It returns True once its single data field has been
' taken. The MainForm flags SyncAllActive, RunAllPIupdateActive and AllDevSynchronized, together
' with a comparison of CurDevIndexTmp against CurDevInd, decide whether the value is stored and
' whether the screen is touched.
Partial Public Class ComPorts

    ''' <summary>
    ''' Reads a VP reply whose argument holds a comma; the value is the text after the first comma.
    ''' For "VP:3,45.2" the colon is at position 3, so Left gives "VP", Mid gives "3,45.2", and Data
    ''' becomes "45.2". Returns False when the colon, the name or the argument is missing, or when
    ''' myCommandInfo.NumOfArg is above 1.
    ''' </summary>
    Friend Function Process_VP_Message(ByVal Reply As String) As Boolean
        Dim Data As String
        Dim NumOfDataFields, FoundDelimeterIndex, ExpectedNumOfDataFields As Integer
        Dim Delimeter As String
        Dim FdTaken, TM2_FdTaken As Boolean
        Dim checkFrameLenght As Boolean = False
        Delimeter = ":"
        FdTaken = False
        TM2_FdTaken = False
        ExpectedNumOfDataFields = 1
        ' InStr is 1-based and returns 0 when the colon is absent. A colon in the first position
        ' leaves an empty name, which then fails the name check.
        FoundDelimeterIndex = InStr(Reply, Delimeter)
        FdTaken = (FindDirectoriesPanel.panelInstance Is Nothing)
        TM2_FdTaken = (Total1Panel.panelInstance Is Nothing)
        If FoundDelimeterIndex > 0 Then
            Data = Microsoft.VisualBasic.Left(Reply, FoundDelimeterIndex - 1)
            If Data = "VP" Then
                Dim CommandLen As Integer
                Dim strVolFlowRate As String = Microsoft.VisualBasic.Mid(Reply, FoundDelimeterIndex + 1)
                CommandLen = Len(strVolFlowRate)
                If CommandLen > 0 Then
                    Dim VolFlowRate As Double
                    ' Only a command sent with at most one argument is accepted here; with more,
                    ' the reply is logged and rejected with False.
                    If myCommandInfo.NumOfArg <= 1 Then
                        Delimeter = ","
                        FoundDelimeterIndex = InStr(strVolFlowRate, Delimeter)
                        ' Without a comma nothing is counted, so the function falls through to
                        ' return False with no console message, and ValidationField is left
                        ' unchanged.
                        If FoundDelimeterIndex > 0 Then
                            Data = Microsoft.VisualBasic.Mid(strVolFlowRate, FoundDelimeterIndex + 1)
                            ' Val reads only the leading numeric part, so "45.2%" gives 45.2. An
                            ' empty or non-numeric tail gives 0, which the floor below lifts to
                            ' 0.5.
                            VolFlowRate = Val(Data)
                            ' This is floored and capped at the progress bar maximum, and the raw
                            ' text in Data is still what gets stored and shown. CInt rounds half to
                            ' even, so a floored 0.5 still puts 0 on the progress bar.
                            If VolFlowRate < 0.5 Then VolFlowRate = 0.5
                            If VolFlowRate > MainForm.ProgressBar2.Maximum Then VolFlowRate = MainForm.ProgressBar2.Maximum
                            NumOfDataFields = NumOfDataFields + 1
                            ' When neither a sync-all nor a run-all update is running, the value
                            ' is stored and shown unconditionally.
                            If Not MainForm.SyncAllActive And Not MainForm.RunAllPIupdateActive Then
                                allGiDevices(MainForm.CurDevInd).VolFlowUnits = Data
                                MainForm.ToolStripStatusLabel13.Text = "VP:" & Data & "%FS"
                                MainForm.ProgressBar2.Value = CInt(VolFlowRate)
                                ' The picture shrinks as the bar grows: a bar value of 40 gives a
                                ' height of 120, and a value of 0 gives the full 200.
                                MainForm.PictureBox2.Height = 200 - MainForm.ProgressBar2.Value * 2
                                ' Shows the unclamped text value with two to three decimals, so 5
                                ' becomes 5.00 and 12.3456 becomes 12.346.
                                MainForm.txtVP.Text = Format$(Val(Data), "##0.00#")
                            Else
                                ' Reached when SyncAllActive is on without a run-all update. Only
                                ' the reply for the device tracked by CurDevIndexTmp is applied.
                                If Not MainForm.RunAllPIupdateActive Then
                                    If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                        allGiDevices(MainForm.CurDevInd).VolFlowUnits = Data
                                        MainForm.ToolStripStatusLabel13.Text = "VP:" & Data & "%FS"
                                        MainForm.ProgressBar2.Value = CInt(VolFlowRate)
                                        MainForm.PictureBox2.Height = 200 - MainForm.ProgressBar2.Value * 2
                                        MainForm.txtVP.Text = Format$(Val(Data), "##0.00#")
                                    End If
                                End If
                            End If
                            ' During a run-all update, before all devices are synchronized, the
                            ' value is always stored on CurDevInd. The screen is refreshed only
                            ' when CurDevIndexTmp matches CurDevInd.
                            If MainForm.RunAllPIupdateActive Then
                                If Not MainForm.AllDevSynchronized Then
                                    allGiDevices(MainForm.CurDevInd).VolFlowUnits = Data
                                    If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                        allGiDevices(MainForm.CurDevInd).VolFlowUnits = Data
                                        MainForm.ToolStripStatusLabel13.Text = "VP:" & Data & "%FS"
                                        MainForm.ProgressBar2.Value = CInt(VolFlowRate)
                                        MainForm.PictureBox2.Height = 200 - MainForm.ProgressBar2.Value * 2
                                        MainForm.txtVP.Text = Format$(Val(Data), "##0.00#")
                                    End If
                                End If
                            End If
                            myCommandInfo.ValidationField = "VP"
                        End If
                    Else
                        Console.WriteLine("Wrong # of arguments for VP")
                        Return checkFrameLenght
                    End If
                Else
                    Console.WriteLine("Argument#1 is missing for VP")
                    Return checkFrameLenght
                End If
            Else
                Console.WriteLine("Command is not: VP")
                Return checkFrameLenght
            End If
        Else
            Console.WriteLine("Delimiter ':' is missing for VP")
            Return checkFrameLenght
        End If

        ' With no comma, NumOfDataFields stays at 0 and the result is False; one parsed value
        ' makes it True.
        If NumOfDataFields = ExpectedNumOfDataFields Then
            checkFrameLenght = True
        End If
        Return checkFrameLenght

    End Function

    ''' <summary>
    ''' Reads an AP reply and treats everything after the first colon as the pressure unit text,
    ''' commas included, so "AP:psi,a" stores "psi,a". Returns False only when the colon, the name
    ''' or the argument is missing.
    ''' </summary>
    Friend Function Process_AP_Message(ByVal Reply As String) As Boolean
        Dim Data As String
        Dim NumOfDataFields, FoundDelimeterIndex, ExpectedNumOfDataFields As Integer
        Dim Delimeter As String
        Dim FdTaken, TM2_FdTaken As Boolean
        Dim checkFrameLenght As Boolean = False
        Delimeter = ":"
        FdTaken = False
        TM2_FdTaken = False
        ExpectedNumOfDataFields = 1
        FoundDelimeterIndex = InStr(Reply, Delimeter)
        FdTaken = (FindDirectoriesPanel.panelInstance Is Nothing)
        TM2_FdTaken = (Total1Panel.panelInstance Is Nothing)

        If FoundDelimeterIndex > 0 Then
            Data = Microsoft.VisualBasic.Left(Reply, FoundDelimeterIndex - 1)
            If Data = "AP" Then
                Dim CommandLen As Integer
                Dim strPressureUnits As String = Microsoft.VisualBasic.Mid(Reply, FoundDelimeterIndex + 1)
                CommandLen = Len(strPressureUnits)
                If CommandLen > 0 Then
                    ' The whole remainder counts as the one expected field, so any non-empty
                    ' argument passes.
                    NumOfDataFields = NumOfDataFields + 1
                    If Not MainForm.SyncAllActive And Not MainForm.RunAllPIupdateActive Then
                        allGiDevices(MainForm.CurDevInd).PressureUnits = strPressureUnits
                        MainForm.ToolStripStatusLabel14.Text = "AP:" & strPressureUnits
                    Else
                        If Not MainForm.RunAllPIupdateActive Then
                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                allGiDevices(MainForm.CurDevInd).PressureUnits = strPressureUnits
                                MainForm.ToolStripStatusLabel14.Text = "AP:" & strPressureUnits
                            End If
                        End If
                    End If
                    If MainForm.RunAllPIupdateActive Then
                        If Not MainForm.AllDevSynchronized Then
                            allGiDevices(MainForm.CurDevInd).PressureUnits = strPressureUnits
                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                allGiDevices(MainForm.CurDevInd).PressureUnits = strPressureUnits
                                MainForm.ToolStripStatusLabel14.Text = "AP:" & strPressureUnits
                            End If
                        End If
                    End If
                    ' Handles a pending engineering-unit request during a run-all update. The
                    ' units go to the device at AllPI_EU_Index when that device is the one
                    ' tracked, and otherwise to AllPI_TM2_Index. This can land on top of the
                    ' CurDevInd write above. Clearing the request flag and command text makes the
                    ' routing apply to one reply only.
                    If MainForm.RunAllPIupdateActive Then
                        If MainForm.AllPI_EU_Request = True Then
                            If MainForm.CurDevIndexTmp = MainForm.AllPI_EU_Index Then
                                allGiDevices(MainForm.AllPI_EU_Index).PressureUnits = strPressureUnits
                                MainForm.ToolStripStatusLabel14.Text = "AP:" & strPressureUnits
                            Else
                                allGiDevices(MainForm.AllPI_TM2_Index).PressureUnits = strPressureUnits
                            End If
                            MainForm.EU_All_PI_Command = ""
                            MainForm.AllPI_EU_Request = False
                        End If
                    End If
                    myCommandInfo.ValidationField = "AP"
                Else
                    Console.WriteLine("Argument#3 is missing")
                    Return checkFrameLenght
                End If
            Else
                Console.WriteLine("Command is not: AP")
                Return checkFrameLenght
            End If
        Else
            Console.WriteLine("Delimiter ':' is missing for AP")
            Return checkFrameLenght
        End If
        If NumOfDataFields = ExpectedNumOfDataFields Then
            checkFrameLenght = True
        End If
        Return checkFrameLenght

    End Function

    ''' <summary>
    ''' Reads a TU reply and stores the text after the first colon as the temperature unit. In
    ''' standalone mode, when the FindDirectoriesPanel exists, the letters F, C, K and R are mapped
    ''' to full names and selected on its combo box; any other text selects an empty string. Nothing
    ''' is written to MainForm status labels.
    ''' </summary>
    Friend Function Process_TU_Message(ByVal Reply As String) As Boolean
        Dim Data As String
        Dim NumOfDataFields, FoundDelimeterIndex, ExpectedNumOfDataFields As Integer
        Dim Delimeter As String
        Dim FdTaken, TM2_FdTaken As Boolean
        Dim checkFrameLenght As Boolean = False
        Delimeter = ":"
        FdTaken = False
        TM2_FdTaken = False
        ExpectedNumOfDataFields = 1
        FoundDelimeterIndex = InStr(Reply, Delimeter)
        ' FdTaken is True when no panel instance exists, so the Not FdTaken test below keeps the
        ' code from touching a missing panel.
        FdTaken = (FindDirectoriesPanel.panelInstance Is Nothing)
        TM2_FdTaken = (Total1Panel.panelInstance Is Nothing)

        If FoundDelimeterIndex > 0 Then
            Data = Microsoft.VisualBasic.Left(Reply, FoundDelimeterIndex - 1)
            If Data = "TU" Then
                Dim CommandLen As Integer
                Dim strTemUnitsOnForm As String
                Dim strArgument As String = Microsoft.VisualBasic.Mid(Reply, FoundDelimeterIndex + 1)
                CommandLen = Len(strArgument)
                If CommandLen > 0 Then
                    NumOfDataFields = NumOfDataFields + 1
                    If Not MainForm.SyncAllActive And Not MainForm.RunAllPIupdateActive Then
                        allGiDevices(MainForm.CurDevInd).TemperatureUnits = strArgument
                        If Not FdTaken Then
                            strTemUnitsOnForm = ""
                            ' The match is on the whole argument, so a reply such as "TU:F " with
                            ' trailing text hits no case and selects the empty name.
                            Select Case strArgument
                                Case "F"
                                    strTemUnitsOnForm = "Fahrenheit"
                                Case "C"
                                    strTemUnitsOnForm = "Celsius"
                                Case "K"
                                    strTemUnitsOnForm = "Kelvin"
                                Case "R"
                                    strTemUnitsOnForm = "Rankine"
                            End Select
                            FindDirectoriesPanel.panelInstance.cmbTemperatureUnits.SelectedItem = strTemUnitsOnForm
                        End If
                    Else
                        ' In sync-all mode only the stored value is updated, and only for the
                        ' tracked device; the panel is not refreshed.
                        If Not MainForm.RunAllPIupdateActive Then
                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                allGiDevices(MainForm.CurDevInd).TemperatureUnits = strArgument
                            End If
                        End If
                    End If
                    If MainForm.RunAllPIupdateActive = True Then
                        If Not MainForm.AllDevSynchronized Then
                            allGiDevices(MainForm.CurDevInd).TemperatureUnits = strArgument
                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                allGiDevices(MainForm.CurDevInd).TemperatureUnits = strArgument
                            End If
                        End If
                    End If
                    ' Uses the same one-shot routing to AllPI_EU_Index or AllPI_TM2_Index as the
                    ' AP reply, but without any screen update.
                    If MainForm.RunAllPIupdateActive Then
                        If MainForm.AllPI_EU_Request = True Then
                            If MainForm.CurDevIndexTmp = MainForm.AllPI_EU_Index Then
                                allGiDevices(MainForm.AllPI_EU_Index).TemperatureUnits = strArgument
                            Else
                                allGiDevices(MainForm.AllPI_TM2_Index).TemperatureUnits = strArgument
                            End If
                            MainForm.EU_All_PI_Command = ""
                            MainForm.AllPI_EU_Request = False
                        End If
                    End If
                    myCommandInfo.ValidationField = "TU"
                Else
                    Console.WriteLine("Argument#3 is missing")
                    Return checkFrameLenght
                End If
            Else
                Console.WriteLine("Command is not: TU")
                Return checkFrameLenght
            End If
        Else
            Console.WriteLine("Delimiter ':' is missing for TU")
            Return checkFrameLenght
        End If
        ' Every path that reaches this point has counted the argument, so the result here is True.
        If NumOfDataFields = ExpectedNumOfDataFields Then
            checkFrameLenght = True
        End If
        Return checkFrameLenght

    End Function


End Class
