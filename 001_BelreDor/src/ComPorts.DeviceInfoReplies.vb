' Parses one device-information reply: "DI:" followed by comma-separated fields. Each field is
' stored in the currently selected entry of allGiDevices and shown on the main form's status bar
' and on the copy-file, gas-table and find-directories panels when they exist. Each field is cut
' from the front of a working string, so the nesting follows the field order, and a missing comma
' ends parsing with a console message. Status-bar writes depend on the form's
' RunAllPIupdateActive, SyncAllActive and CurDevIndexTmp values. The result is True only after all
' nine fields are consumed in order.
Imports System.IO.Ports


Partial Public Class ComPorts


    '//! Parse response to mi (most used)
    Friend Function Process_DI_Message(ByVal Reply As String) As Boolean
        ' tmpL3 holds the unparsed rest of the reply, tmpL1 the field just cut from its front, and
        ' tmpL2 a display string. pos is the 1-based comma position from InStr, and 0 there means
        ' no comma remains.
        Dim tmpL1 As String
        Dim i, pos As Integer
        Dim d As Double
        Dim tmpL3 As String
        Dim fJustFindingFolders As Boolean = False
        Dim fCopyFilePanelDestroyed As Boolean = False
        Dim fGasTablePanelDestroyed As Boolean = False
        Dim charWantedFirst As String = ":"
        Dim returnValue As Boolean
        ' The success path has ten increments of countOk, because the first totalizer field adds
        ' two. Ending with countOk equal to allParamOK therefore marks a complete parse.
        Dim allParamOK As Integer = 10
        Dim countOk As Integer
        Dim tmpL2 As String

        ' Every early Return below hands back this False. Fields stored in allGiDevices and labels
        ' set before the failing field are left as already written.
        returnValue = False
        ' Panel presence is sampled once from each panel's shared panelInstance, so all later
        ' decisions in this call use the same snapshot. A flag is True when its panel is absent,
        ' and that panel is touched only while its flag is False.
        fCopyFilePanelDestroyed = CopyFilePanel.panelInstance Is Nothing
        fGasTablePanelDestroyed = GasTablePanel.panelInstance Is Nothing
        fJustFindingFolders = FindDirectoriesPanel.panelInstance Is Nothing

        ' InStr finds the first colon. For "DI:5,N2,100,..." pos is 3, Left gives "DI", and Mid
        ' from position 4 leaves "5,N2,100,...". Only an exact "DI" before the colon lets parsing
        ' continue.
        pos = InStr(Reply, charWantedFirst)

        If (pos > 0) Then
            tmpL1 = Strings.Left(Reply, pos - 1) 'take out  "DI:", leave the rest

            If (tmpL1 = "DI") Then
                tmpL3 = Strings.Mid(Reply, pos + 1) 'start parsing "DI" answer
            Else
                Console.WriteLine("Command is not: mi")
                Return returnValue
            End If

        Else
            ' A reply without any colon is rejected before anything is stored.
            Console.WriteLine("Delimiter ':' is missing")
            Return returnValue
        End If

        'get the Gas Table
        charWantedFirst = ","
        ' Every field except the last must be followed by a comma. Left(tmpL3, pos - 1) takes the
        ' field, and Mid(tmpL3, pos + 1) drops it with its comma, so each nested level repeats
        ' this pattern on a shorter string.
        pos = InStr(tmpL3, charWantedFirst)

        If (pos > 0) Then
            tmpL1 = Strings.Left(tmpL3, pos - 1)
            ' Field 1, the active gas table index, is stored as text and is converted to a number
            ' only for the gas table panel.
            allGiDevices(MainForm.CurDevInd).ActiveGasTable = tmpL1
            tmpL3 = Strings.Mid(tmpL3, pos + 1)
            countOk += 1

            'get the Flowing Fluid 
            pos = InStr(tmpL3, charWantedFirst)

            If (pos > 0) Then
                tmpL1 = Strings.Left(tmpL3, pos - 1)
                allGiDevices(MainForm.CurDevInd).FlowingFluid = tmpL1
                ' Status-bar gate repeated for each field: with neither flag set the label always
                ' updates. With SyncAllActive set, whatever RunAllPIupdateActive is, it updates
                ' only when CurDevIndexTmp equals CurDevInd. With only RunAllPIupdateActive set it
                ' is not written. For example, with SyncAllActive set, CurDevInd 2 and
                ' CurDevIndexTmp 0, the label keeps device 0's text.
                If (MainForm.RunAllPIupdateActive = False) Then
                    If (MainForm.SyncAllActive = False) Then
                        MainForm.ToolStripStatusLabel10.Text = "G: " & allGiDevices(MainForm.CurDevInd).ActiveGasTable & " (" &
                                                                 allGiDevices(MainForm.CurDevInd).FlowingFluid & ")"
                    Else
                        If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                            MainForm.ToolStripStatusLabel10.Text = "G: " & allGiDevices(MainForm.CurDevInd).ActiveGasTable & " (" &
                                                     allGiDevices(MainForm.CurDevInd).FlowingFluid & ")"
                        End If
                    End If
                Else
                    If (MainForm.SyncAllActive = True) Then
                        If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                            MainForm.ToolStripStatusLabel10.Text = "G: " & allGiDevices(MainForm.CurDevInd).ActiveGasTable & " (" &
                                                             allGiDevices(MainForm.CurDevInd).FlowingFluid & ")"
                        End If
                    End If
                End If

                ' The copy-file panel shows the gas table and fluid together, for example "5 [N2]
                ' " with a trailing space, whatever the batch flags are.
                If (fCopyFilePanelDestroyed = False) Then
                    CopyFilePanel.GetInstance().lblFlowingFluid.Text = allGiDevices(MainForm.CurDevInd).ActiveGasTable & " [" &
                        allGiDevices(MainForm.CurDevInd).FlowingFluid & "] "
                End If

                ' FlowingFluid is stored before this point, so the labels above already read the
                ' new value.
                tmpL3 = Strings.Mid(tmpL3, pos + 1)
                countOk += 1

                'Get the Full Scale Flow
                pos = InStr(tmpL3, charWantedFirst)

                If (pos > 0) Then
                    tmpL1 = Strings.Left(tmpL3, pos - 1)
                    allGiDevices(MainForm.CurDevInd).CGT_FullScaleFlow = tmpL1
                    ' Val reads the leading numeric part of the text, so a non-numeric field
                    ' becomes 0. The pattern keeps at least one integer digit and allows at most
                    ' five decimals. CGT_FullScaleFlow keeps the raw text; only the display uses
                    ' tmpL2.
                    d = Val(tmpL1)
                    tmpL2 = Format(CDbl(d), "###0.####0")

                    If (MainForm.RunAllPIupdateActive = False) Then 'this if is here for avoiding annoying spinning circle for every D and T respectives are being invoked
                        If (MainForm.SyncAllActive = False) Then
                            ' The status bar always labels full scale as L/min, whatever unit
                            ' texts arrive later in fields 4 and 5.
                            MainForm.ToolStripStatusLabel12.Text = "FS: " & tmpL2 & " L/min"
                            If (fCopyFilePanelDestroyed = False) Then
                                CopyFilePanel.GetInstance().lblMeterFullScale.Text = tmpL1
                            End If
                        Else
                            If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                MainForm.ToolStripStatusLabel12.Text = "FS: " & tmpL2 & " L/min"
                            End If
                        End If
                    Else
                        If (MainForm.SyncAllActive = True) Then
                            If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                MainForm.ToolStripStatusLabel12.Text = "FS: " & tmpL2 & " L/min"
                            End If
                        End If
                    End If

                    ' This runs after the gated block, so in every mode the copy-file panel ends
                    ' up with the formatted value. In the non-batch case it overwrites the raw
                    ' text written just above.
                    If (fCopyFilePanelDestroyed = False) Then
                        CopyFilePanel.GetInstance().lblMeterFullScale.Text = tmpL2
                    End If

                    If (EditConfig.ReadyToReadEE = True) Then

                    End If

                    ' The gas table panel shows FlowingFluid in the name label and the gas table
                    ' index in both the density label and the index box.
                    If (fGasTablePanelDestroyed = False) Then 'update gas table panel labels
                        GasTablePanel.GetInstance().lbGasTableName.Text = allGiDevices(MainForm.CurDevInd).FlowingFluid
                        GasTablePanel.GetInstance().lbGasStdDensity.Text = allGiDevices(MainForm.CurDevInd).ActiveGasTable
                        GasTablePanel.GetInstance().txtNewGasIndex.Text = allGiDevices(MainForm.CurDevInd).ActiveGasTable

                        'Check if active index fits into the current combo box. 
                        'combo box should reflect the actual gas names. If active index is > 128, most likely hasn't been set by the user.
                        If (Len(allGiDevices(MainForm.CurDevInd).ActiveGasTable) > 0) Then
                            ' CInt needs numeric text here, and an empty field has already been
                            ' skipped by the length test. For example "007" becomes 7, which then
                            ' replaces the raw text in txtNewGasIndex.
                            i = CInt(allGiDevices(MainForm.CurDevInd).ActiveGasTable)
                            ' Values 0 through 128 select that position in cmbGasList, so the list
                            ' needs at least i + 1 entries. Any other value, such as 200 or -1,
                            ' hides the list and shows lblUDMnotification instead.
                            If (i >= 0 And i < 129) Then
                                GasTablePanel.GetInstance().cmbGasList.SelectedIndex = i
                                GasTablePanel.GetInstance().txtNewGasIndex.Text = CStr(i)
                                GasTablePanel.GetInstance().lblUDMnotification.Visible = False
                                GasTablePanel.GetInstance().cmbGasList.Visible = True
                            Else
                                GasTablePanel.GetInstance().lblUDMnotification.Visible = True
                                GasTablePanel.GetInstance().cmbGasList.Visible = False
                            End If
                        End If
                    End If

                    'Get Mass Units
                    tmpL3 = Strings.Mid(tmpL3, pos + 1)
                    ' Field 4 is the mass flow unit text. It is stored with its spaces intact, and
                    ' the status label below also gets it before any spaces are removed.
                    countOk += 1
                    pos = InStr(tmpL3, charWantedFirst)

                    If (pos > 0) Then
                        tmpL1 = Strings.Left(tmpL3, pos - 1)
                        allGiDevices(MainForm.CurDevInd).MassFlowUnits = tmpL1

                        If (MainForm.RunAllPIupdateActive = False) Then
                            If (MainForm.SyncAllActive = False) Then
                                MainForm.ToolStripStatusLabel13.Text = "MEU:" & tmpL1

                                ' The find-directories combo is set only in the case where neither
                                ' batch flag is set, and only when that panel exists.
                                If (fJustFindingFolders = False) Then
                                    'Remove spaces from Acronims and Names
                                    Do
                                        ' Each pass removes the first remaining space, and the
                                        ' loop stops once InStr returns 0. So "Std L / min"
                                        ' becomes "StdL/min", and that stripped text is what is
                                        ' matched against the combo's items.
                                        i = InStr(tmpL1, " ")
                                        If (i <> 0) Then
                                            tmpL1 = Strings.Left(tmpL1, i - 1) + Strings.Mid(tmpL1, i + 1)
                                        End If
                                    Loop While (i <> 0)

                                    FindDirectoriesPanel.GetInstance().cmbMassUnits.SelectedItem = tmpL1
                                End If
                            Else
                                If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                    MainForm.ToolStripStatusLabel13.Text = "MEU:" & tmpL1
                                End If
                            End If
                        Else
                            If (MainForm.SyncAllActive = True) Then
                                If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                    MainForm.ToolStripStatusLabel13.Text = "MEU:" & tmpL1
                                End If
                            End If
                        End If

                        'Get Volume Units
                        tmpL3 = Strings.Mid(tmpL3, pos + 1)
                        ' Field 5, volume flow units, goes through the same storage, gate and
                        ' space stripping as the mass units, targeting ToolStripStatusLabel14 and
                        ' cmbVolumUnits.
                        countOk += 1
                        pos = InStr(tmpL3, charWantedFirst)

                        If (pos > 0) Then
                            tmpL1 = Strings.Left(tmpL3, pos - 1)
                            allGiDevices(MainForm.CurDevInd).VolFlowUnits = tmpL1

                            If (MainForm.RunAllPIupdateActive = False) Then
                                If (MainForm.SyncAllActive = False) Then
                                    MainForm.ToolStripStatusLabel14.Text = "VEU:" & tmpL1

                                    If (fJustFindingFolders = False) Then
                                        Do
                                            i = InStr(tmpL1, " ")
                                            If (i <> 0) Then
                                                tmpL1 = Strings.Left(tmpL1, i - 1) + Strings.Mid(tmpL1, i + 1)
                                            End If
                                        Loop While (i <> 0)
                                        FindDirectoriesPanel.GetInstance().cmbVolumUnits.SelectedItem = tmpL1
                                    End If
                                Else
                                    If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                        MainForm.ToolStripStatusLabel14.Text = "VEU:" & tmpL1
                                    End If
                                End If
                            Else
                                If (MainForm.SyncAllActive = True) Then
                                    If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                        MainForm.ToolStripStatusLabel14.Text = "VEU:" & tmpL1
                                    End If
                                End If
                            End If
                            'Get Total Mode 1 (for devices we only check firt totalizer.
                            tmpL3 = Strings.Mid(tmpL3, pos + 1)
                            countOk += 1
                            ' Field 6 is the first totalizer mode. It is stored here but shown
                            ' only later, together with field 7.
                            pos = InStr(tmpL3, charWantedFirst)

                            If (pos > 0) Then
                                If (Len(tmpL3) > 0) Then
                                    tmpL1 = Strings.Left(tmpL3, pos - 1)
                                    allGiDevices(MainForm.CurDevInd).Total1Mode = tmpL1
                                    countOk += 1
                                    'Get Total Mode 2 (for devices we only check firt totalizer).
                                    tmpL3 = Strings.Mid(tmpL3, pos + 1)
                                    countOk += 1
                                    pos = InStr(tmpL3, charWantedFirst)

                                    If (pos > 0) Then
                                        If (Len(tmpL3) > 0) Then
                                            tmpL1 = Strings.Left(tmpL3, pos - 1)
                                            ' Field 7 completes the totalizer pair.
                                            ' ToolStripStatusLabel18 is written only once both
                                            ' values are known, for example "T1:1, T2:0".
                                            allGiDevices(MainForm.CurDevInd).Total2Mode = tmpL1

                                            If (MainForm.RunAllPIupdateActive = False) Then
                                                If (MainForm.SyncAllActive = False) Then
                                                    MainForm.ToolStripStatusLabel18.Text = "T1:" & allGiDevices(MainForm.CurDevInd).Total1Mode & ", T2:" &
                                                        allGiDevices(MainForm.CurDevInd).Total2Mode
                                                Else
                                                    If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                                        MainForm.ToolStripStatusLabel18.Text = "T1:" & allGiDevices(MainForm.CurDevInd).Total1Mode & ", T2:" &
                                                            allGiDevices(MainForm.CurDevInd).Total2Mode
                                                    End If
                                                End If
                                            Else
                                                If (MainForm.SyncAllActive = True) Then
                                                    If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                                        MainForm.ToolStripStatusLabel18.Text = "T1:" & allGiDevices(MainForm.CurDevInd).Total1Mode & ", T2:" &
                                                            allGiDevices(MainForm.CurDevInd).Total2Mode
                                                    End If
                                                End If
                                            End If

                                            countOk += 1
                                            tmpL3 = Strings.Mid(tmpL3, pos + 1)
                                            pos = InStr(tmpL3, charWantedFirst)

                                            If (pos > 0) Then
                                                If (Len(tmpL3) > 0) Then
                                                    ' Field 8 is cut from the string only to move past
                                                    ' it. Nothing from it is stored or displayed.
                                                    tmpL1 = Strings.Left(tmpL3, pos - 1)

                                                    If (MainForm.RunAllPIupdateActive = False) Then
                                                        If (MainForm.SyncAllActive = False) Then
                                                        Else
                                                            If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                                            End If
                                                        End If
                                                    Else
                                                        If (MainForm.SyncAllActive = True) Then
                                                            If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                                            End If
                                                        End If
                                                    End If

                                                    countOk += 1
                                                    'Get ModBus Status
                                                    tmpL3 = Strings.Mid(tmpL3, pos + 1)

                                                    ' Field 9, the ModBus status, is everything after
                                                    ' the eighth comma and needs no trailing comma. Any
                                                    ' further commas stay inside the value. A reply
                                                    ' ending right after the eighth comma leaves this
                                                    ' empty and fails as argument 9.
                                                    If (Len(tmpL3) > 0) Then
                                                        allGiDevices(MainForm.CurDevInd).ModBusStatus = tmpL3
                                                        ' The status must be numeric text for CInt. A value
                                                        ' of 0 maps to Yes and any other number maps to No.
                                                        If (CInt(allGiDevices(MainForm.CurDevInd).ModBusStatus) = 0) Then
                                                            tmpL2 = "MB:Yes"
                                                        Else
                                                            tmpL2 = "MB:No"
                                                        End If

                                                        If (MainForm.RunAllPIupdateActive = False) Then
                                                            If (MainForm.SyncAllActive = False) Then
                                                            Else
                                                                If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                                                End If
                                                            End If
                                                        Else
                                                            If (MainForm.SyncAllActive = True) Then
                                                                If (MainForm.CurDevIndexTmp = MainForm.CurDevInd) Then
                                                                End If
                                                            End If
                                                        End If

                                                        ' The copy-file panel shows the same Yes/No mapping,
                                                        ' recomputed from the stored status and not tied to
                                                        ' the batch flags.
                                                        If (fCopyFilePanelDestroyed = False) Then
                                                            If (CInt(allGiDevices(MainForm.CurDevInd).ModBusStatus) = 0) Then
                                                                CopyFilePanel.GetInstance().lblModeBus.Text = "Yes"
                                                            Else
                                                                CopyFilePanel.GetInstance().lblModeBus.Text = "No"
                                                            End If
                                                        End If

                                                        countOk += 1 'read all parameters OK...here ends the success...
                                                    Else
                                                        ' Each Else below closes the If at the matching
                                                        ' depth above, so the message shows where parsing
                                                        ' stopped. For example, a reply with only seven
                                                        ' commas after "DI:" consumes fields 1 to 7, then
                                                        ' finds no comma in the rest and prints Argument#8
                                                        ' is missing.
                                                        Console.WriteLine("Argument#9 is missing")
                                                        Return returnValue
                                                    End If
                                                Else
                                                    Console.WriteLine("Argument#8 is missing")
                                                    Return returnValue
                                                End If
                                            Else
                                                Console.WriteLine("Argument#8 is missing")
                                                Return returnValue
                                            End If
                                        Else
                                            Console.WriteLine("Argument#7 is missing")
                                            Return returnValue
                                        End If
                                    Else
                                        Console.WriteLine("Argument#7 is missing")
                                        Return returnValue
                                    End If
                                Else
                                    Console.WriteLine("Argument#7 is missing")
                                    Return returnValue
                                End If
                            Else
                                Console.WriteLine("Argument#6 is missing")
                                Return returnValue
                            End If
                        Else
                            Console.WriteLine("Argument#5 is missing")
                            Return returnValue
                        End If
                    Else
                        Console.WriteLine("Argument#4 is missing")
                        Return returnValue
                    End If
                Else
                    Console.WriteLine("Argument#3 is missing")
                    Return returnValue
                End If
            Else
                Console.WriteLine("Argument#2 is missing")
                Return returnValue
            End If
        Else
            ' A reply with no comma after "DI:" ends here without writing any stored field or
            ' label.
            Console.WriteLine("Argument#1 is missing")
            Return returnValue
        End If

        ' Reaching this line means every nested test passed, so countOk is 10 here and the call
        ' returns True.
        If (countOk = allParamOK) Then
            returnValue = True
        End If

        Return returnValue
    End Function


End Class
