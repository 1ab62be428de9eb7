' Parses reply strings of the form header, colon, then one or two comma-separated fields, and
' copies the values into the current device record in allGiDevices, the main form's status bar,
' the calibration and FUC panels, and the EditConfig text boxes. Process_CS_Message and
' Process_FP_Message pick the expected header and field count from the letter in
' myCommandInfo.Arguments(0), while Process_FD_Message and Process_DF_Message each expect one
' fixed header. Each function counts the fields it accepts and returns True only when that count
' matches the expected count. A malformed reply logs to the console and returns False at once, so
' values written before the failing field are not rolled back.
Imports System.IO.Ports

Partial Public Class ComPorts

#Region "Generator Process Reply Command Techniques"

    ''' <summary>
    ''' Checks a CS-family reply against the sub-command letter held in myCommandInfo.Arguments(0)
    ''' and distributes its fields. For example, with letter "o" and Reply "CSO:12,34", the colon is
    ''' found at 4, the header is "CSO", buffer is "12,34", the comma is at 3, field one is "12" and
    ''' field two is "34". Two fields are received, two are expected, and the function returns True.
    ''' </summary>
    Friend Function Process_CS_Message(ByVal Reply As String) As Boolean

        Dim s As String
        Dim i As Integer
        ' Counts only fields that passed their checks. It is compared with NumOfArgExpected at the
        ' end, and not tested earlier.
        Dim NumOfArgReceived As Integer
        Dim NumOfArgExpected As Integer
        Dim Pass As Boolean = False
        ' The delimiter is a local variable reset to ":" on every call, so switching it to "," for
        ' two-field replies never carries over into the next call.
        Dim Delimiter As String = ":"
        Dim CalibFormRunning As Boolean = False

        ' True when no calibration panel instance exists. Every panel write below is guarded by "=
        ' False", so the panel is written only when an instance is already present.
        CalibFormRunning = (CalibrationPanel.panelInstance Is Nothing)

        ' A letter not listed here matches no Case, leaving both counts at zero, so the comparison
        ' at the end returns True without parsing Reply.
        Select Case myCommandInfo.Arguments(0)
            Case "o"
                NumOfArgExpected = 2
                ' InStr is 1-based and returns 0 when the colon is absent. Left(Reply, i - 1)
                ' therefore takes everything before the first colon.
                i = InStr(Reply, Delimiter)
                If i > 0 Then
                    s = Microsoft.VisualBasic.Left(Reply, i - 1)
                    If s = "CSO" Then
                        ' Mid from i + 1 takes everything after the first colon. A reply ending in
                        ' the colon gives an empty buffer.
                        Dim buffer As String = Mid(Reply, i + 1)
                        Delimiter = ","
                        ' Only the first comma splits the fields. For "CSO:1,2,3", field one is
                        ' "1" and field two is "2,3".
                        i = InStr(buffer, Delimiter)
                        If i > 0 Then
                            s = Microsoft.VisualBasic.Left(buffer, i - 1)

                            ' Display targets are written only when the command carried exactly
                            ' one argument. The field is counted either way.
                            If myCommandInfo.NumOfArg = 1 Then
                                If CalibFormRunning = False Then
                                End If
                                If EditConfig.ReadyToReadEE Then
                                    ' The first field goes to EditConfig box 9, but only while
                                    ' EditConfig reports it is ready to read EE values.
                                    EditConfig.txtBoxes(9).Text = s
                                End If
                            End If
                            ' Field one is not tested for length, so "CSO:,5" counts an empty
                            ' first field. Only the second field must be non-empty.
                            s = Mid(buffer, i + 1)
                            NumOfArgReceived += 1

                            If Len(s) > 0 Then
                                If myCommandInfo.NumOfArg = 1 Then
                                    If CalibFormRunning = False Then
                                        ' GetInstance is reached only when an instance already
                                        ' exists, as shown by the flag at the top.
                                        CalibrationPanel.GetInstance.txtHFcutOff.Text = s
                                    End If
                                    If EditConfig.ReadyToReadEE Then
                                        EditConfig.txtBoxes(10).Text = s
                                    End If
                                End If
                                ' Reaching two here is the only path to True for letter "o", since
                                ' NumOfArgExpected is 2.
                                NumOfArgReceived += 1
                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return Pass
                            End If
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Pass
                        End If
                    Else
                        Console.WriteLine("Command is not: CS,O")
                        Return Pass
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Pass
                End If
            ' Single-field sub-command: any non-empty text after "CSS:" counts as the one expected
            ' field, and its value is not stored anywhere in the shown code.
            Case "s"
                NumOfArgExpected = 1
                i = InStr(Reply, Delimiter)
                If i > 0 Then
                    s = Microsoft.VisualBasic.Left(Reply, i - 1)
                    If s = "CSS" Then
                        Dim buffer As String = Mid(Reply, i + 1)
                        If Len(buffer) > 0 Then
                            If myCommandInfo.NumOfArg = 1 Then
                                If CalibFormRunning = False Then

                                End If
                            End If
                            NumOfArgReceived += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Pass
                        End If
                    Else
                        Console.WriteLine("Command is not: CS,S")
                        Return Pass
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Pass
                End If

            ' Flow-range reply with header "CF". The status bar label shows "FS: <value> L/min"
            ' only when CurDevIndexTmp equals CurDevInd, while the calibration panel box depends
            ' on the argument count and panel state.
            Case "f"
                NumOfArgExpected = 1
                i = InStr(Reply, Delimiter)
                If i > 0 Then
                    s = Microsoft.VisualBasic.Left(Reply, i - 1)
                    If s = "CF" Then
                        Dim buffer As String = Mid(Reply, i + 1)
                        If Len(buffer) > 0 Then
                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                MainForm.ToolStripStatusLabel12.Text = "FS: " & buffer & " L/min"
                            End If
                            If myCommandInfo.NumOfArg = 1 Then
                                If CalibFormRunning = False Then
                                    CalibrationPanel.GetInstance.txtFSrange.Text = buffer
                                End If
                            End If
                            NumOfArgReceived += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Pass
                        End If
                    Else
                        Console.WriteLine("Command is not: C,F")
                        Return Pass
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Pass
                End If

            Case "p"
                NumOfArgExpected = 1
                i = InStr(Reply, Delimiter)
                If i > 0 Then
                    s = Microsoft.VisualBasic.Left(Reply, i - 1)
                    If s = "CP" Then
                        Dim buffer As String = Mid(Reply, i + 1)
                        If Len(buffer) > 0 Then
                            ' The power-on delay is stored in the current device record before any
                            ' display update, so the record changes even if a later step fails.
                            allGiDevices(MainForm.CurDevInd).PowerOnDelay = buffer
                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                            End If
                            If myCommandInfo.NumOfArg = 1 Then
                                If CalibFormRunning = False Then
                                    ' CInt raises an exception on text that is not numeric, such
                                    ' as "abc", and that exception leaves this function. Rounding
                                    ' follows CInt, so "2.5" becomes 2.
                                    CalibrationPanel.GetInstance().numPUDelay.Value = CInt(buffer)
                                End If
                                If EditConfig.ReadyToReadEE Then

                                End If
                            End If
                            NumOfArgReceived += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Pass
                        End If
                    Else
                        Console.WriteLine("Command is not: C,P")
                        Return Pass
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Pass
                End If

            ' Low-flow cut-off reply with header "CL". The value is stored on the device, shown in
            ' the status bar as "LF CutOff: <value>%FS" when the device indices match, and placed
            ' in the panel box under the usual argument-count rule.
            Case "l"
                NumOfArgExpected = 1
                i = InStr(Reply, Delimiter)
                If i > 0 Then
                    s = Microsoft.VisualBasic.Left(Reply, i - 1)
                    If s = "CL" Then
                        Dim buffer As String = Mid(Reply, i + 1)
                        If Len(buffer) > 0 Then
                            allGiDevices(MainForm.CurDevInd).LowFlowCutOff = buffer
                            If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                                MainForm.ToolStripStatusLabel15.Text = "LF CutOff: " & buffer & "%FS"
                            End If
                            If myCommandInfo.NumOfArg = 1 Then
                                If CalibFormRunning = False Then
                                    CalibrationPanel.GetInstance.txtLowFlowCO.Text = buffer
                                End If
                            End If
                            NumOfArgReceived += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Pass
                        End If
                    Else
                        Console.WriteLine("Command is not: C,L")
                        Return Pass
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Pass
                End If

            ' Calibration timer reply with header "CT". With exactly one argument, the timer label
            ' shows the received text. Otherwise the only accepted payload is "Z", which resets
            ' the label to "0.0", and any other text fails.
            Case "t"
                NumOfArgExpected = 1
                i = InStr(Reply, Delimiter)
                If i > 0 Then
                    s = Microsoft.VisualBasic.Left(Reply, i - 1)
                    If s = "CT" Then
                        Dim buffer As String = Mid(Reply, i + 1)
                        If Len(buffer) > 0 Then
                            If myCommandInfo.NumOfArg = 1 Then
                                If CalibFormRunning = False Then
                                    CalibrationPanel.GetInstance.lblCalTimer.Text = buffer
                                End If
                            Else
                                If buffer = "Z" Then
                                    ' This path calls GetInstance without the panel-existence
                                    ' check used elsewhere, so the label is set whether or not a
                                    ' panel was already present.
                                    CalibrationPanel.GetInstance.lblCalTimer.Text = "0.0"
                                Else
                                    Console.WriteLine("Argument is not 'Z'")
                                    Return Pass
                                End If
                            End If
                            NumOfArgReceived += 1
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Pass
                        End If
                    Else
                        Console.WriteLine("Command is not: C,T")
                        Return Pass
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Pass
                End If
        End Select

        ' Pass stays False when fewer fields were counted than expected. Every early failure has
        ' already returned before reaching this point.
        If NumOfArgReceived = NumOfArgExpected Then
            Pass = True
        End If
        Return Pass
    End Function

    ''' <summary>
    ''' Handles a single-field reply with header "D". It stores the value as FD_at_STD on the
    ''' current device. When NumOfArg is 0, it also copies the value into the calibration panel's
    ''' txtHFcutOff box if a panel exists, and into EditConfig box 6 when EditConfig is ready.
    ''' </summary>
    Friend Function Process_FD_Message(ByVal Reply As String) As Boolean

        Dim s As String
        Dim i As Integer
        Dim NumOfArgReceived As Integer
        Dim NumOfArgExpected As Integer
        Dim Pass As Boolean = False
        Dim Delimiter As String = ":"
        Dim CalibFormRunning As Boolean = False

        ' Uses the calibration panel singleton, like Process_CS_Message, to decide whether panel
        ' writes happen.
        CalibFormRunning = (CalibrationPanel.panelInstance Is Nothing)

        NumOfArgExpected = 1
        i = InStr(Reply, Delimiter)
        If i > 0 Then
            s = Microsoft.VisualBasic.Left(Reply, i - 1)
            If s = "D" Then
                Dim buffer As String = Mid(Reply, i + 1)
                If Len(buffer) > 0 Then
                    ' The record is written first, and EditConfig box 6 is then filled from the
                    ' record rather than from buffer, so it shows whatever value the property
                    ' holds after assignment.
                    allGiDevices(MainForm.CurDevInd).FD_at_STD = buffer
                    ' This function and Process_DF_Message update displays when NumOfArg is 0,
                    ' whereas the CS and FP handlers require 1.
                    If myCommandInfo.NumOfArg = 0 Then
                        If CalibFormRunning = False Then
                            CalibrationPanel.GetInstance.txtHFcutOff.Text = buffer
                        End If
                        If EditConfig.ReadyToReadEE Then
                            EditConfig.txtBoxes(6).Text = allGiDevices(MainForm.CurDevInd).FD_at_STD
                        End If
                    End If
                    NumOfArgReceived += 1
                Else
                    Console.WriteLine("Data Field #3 is missing")
                    Return Pass
                End If
            Else
                Console.WriteLine("Command is not: F")
                Return Pass
            End If
        Else
            Console.WriteLine("Delimiter ':' is missing")
            Return Pass
        End If

        If NumOfArgReceived = NumOfArgExpected Then
            Pass = True
        End If
        Return Pass
    End Function

    ''' <summary>
    ''' Handles a single-field reply with header "DF". The status bar shows "Function:
    ''' &lt;value&gt;" when CurDevIndexTmp equals CurDevInd. When NumOfArg is 0 and a FUC panel
    ''' exists, the radio buttons are set from the value.
    ''' </summary>
    Friend Function Process_DF_Message(ByVal Reply As String) As Boolean

        Dim s As String
        Dim i As Integer
        Dim NumOfArgReceived As Integer
        Dim NumOfArgExpected As Integer
        Dim Pass As Boolean = False
        Dim Delimiter As String = ":"
        Dim CalibFormRunning As Boolean = False

        ' The flag here tracks the FUC panel singleton, not the calibration panel.
        CalibFormRunning = (FUC_Panel.panelInstance Is Nothing)

        NumOfArgExpected = 1
        i = InStr(Reply, Delimiter)
        If i > 0 Then
            s = Microsoft.VisualBasic.Left(Reply, i - 1)
            If s = "DF" Then
                Dim buffer As String = Mid(Reply, i + 1)
                If Len(buffer) > 0 Then
                    If MainForm.CurDevIndexTmp = MainForm.CurDevInd Then
                        MainForm.ToolStripStatusLabel10.Text = "Function: " & buffer
                    End If
                    If myCommandInfo.NumOfArg = 0 Then
                        If CalibFormRunning = False Then
                            ' Only the exact text "M" selects RadioButton1. Any other non-empty
                            ' value, including "m", selects RadioButton2.
                            If buffer = "M" Then
                                FUC_Panel.GetInstance.RadioButton1.Checked = True
                            Else
                                FUC_Panel.GetInstance.RadioButton2.Checked = True
                            End If
                        End If
                        If EditConfig.ReadyToReadEE Then

                        End If
                    End If
                    NumOfArgReceived += 1
                Else
                    Console.WriteLine("Data Field #3 is missing")
                    Return Pass
                End If
            Else
                Console.WriteLine("Command is not: F")
                Return Pass
            End If
        Else
            Console.WriteLine("Delimiter ':' is missing")
            Return Pass
        End If

        If NumOfArgReceived = NumOfArgExpected Then
            Pass = True
        End If
        Return Pass
    End Function
    ''' <summary>
    ''' Checks an FP-family reply against the letter in myCommandInfo.Arguments(0). Each of "s", "n"
    ''' and "c" expects two comma-separated fields after headers "FPS", "FPN" and "FPC"
    ''' respectively. As in Process_CS_Message, an unlisted letter returns True with nothing parsed.
    ''' </summary>
    Friend Function Process_FP_Message(ByVal Reply As String) As Boolean

        Dim s As String
        Dim i As Integer
        Dim NumOfArgReceived As Integer
        Dim NumOfArgExpected As Integer
        Dim Pass As Boolean = False
        Dim Delimiter As String = ":"
        Dim CalibFormRunning As Boolean = False

        CalibFormRunning = (FUC_Panel.panelInstance Is Nothing)
        Select Case myCommandInfo.Arguments(0)
            Case "s"
                NumOfArgExpected = 2
                i = InStr(Reply, Delimiter)
                If i > 0 Then
                    s = Microsoft.VisualBasic.Left(Reply, i - 1)
                    If s = "FPS" Then
                        Dim buffer As String = Mid(Reply, i + 1)
                        Delimiter = ","
                        i = InStr(buffer, Delimiter)
                        If i > 0 Then
                            s = Microsoft.VisualBasic.Left(buffer, i - 1)
                            ' STD_T is stored as soon as field one is split out. If field two then
                            ' turns out to be missing, the function returns False but STD_T keeps
                            ' the new value.
                            allGiDevices(MainForm.CurDevInd).STD_T = s
                            If myCommandInfo.NumOfArg = 1 Then
                                If CalibFormRunning = False Then
                                End If
                            End If
                            NumOfArgReceived += 1
                            ' Field two is everything after the first comma. For "FPS:20,101.3",
                            ' STD_T receives "20" and STD_P receives "101.3".
                            s = Mid(buffer, i + 1)

                            If Len(s) > 0 Then
                                allGiDevices(MainForm.CurDevInd).STD_P = s
                                If myCommandInfo.NumOfArg = 1 Then
                                    If CalibFormRunning = False Then
                                    End If
                                End If
                                NumOfArgReceived += 1
                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return Pass
                            End If
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Pass
                        End If
                    Else
                        Console.WriteLine("Command is not: FP,S")
                        Return Pass
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Pass
                End If

            ' The "n" reply is checked and counted the same way as "s", but neither field is
            ' stored in the shown code.
            Case "n"
                NumOfArgExpected = 2
                i = InStr(Reply, Delimiter)
                If i > 0 Then
                    s = Microsoft.VisualBasic.Left(Reply, i - 1)
                    If s = "FPN" Then
                        Dim buffer As String = Mid(Reply, i + 1)
                        Delimiter = ","
                        i = InStr(buffer, Delimiter)
                        If i > 0 Then
                            s = Microsoft.VisualBasic.Left(buffer, i - 1)

                            If myCommandInfo.NumOfArg = 1 Then
                                If CalibFormRunning = False Then
                                End If
                            End If
                            NumOfArgReceived += 1
                            s = Mid(buffer, i + 1)

                            If Len(s) > 0 Then
                                If myCommandInfo.NumOfArg = 1 Then
                                    If CalibFormRunning = False Then
                                    End If
                                End If
                                NumOfArgReceived += 1
                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return Pass
                            End If
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Pass
                        End If
                    Else
                        Console.WriteLine("Command is not: FP,N")
                        Return Pass
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Pass
                End If

            ' For "c", only the second field is kept, as Actual_P on the current device. The first
            ' field is split off and counted without being stored.
            Case "c"

                NumOfArgExpected = 2
                i = InStr(Reply, Delimiter)
                If i > 0 Then
                    s = Microsoft.VisualBasic.Left(Reply, i - 1)
                    If s = "FPC" Then
                        Dim buffer As String = Mid(Reply, i + 1)
                        Delimiter = ","
                        i = InStr(buffer, Delimiter)
                        If i > 0 Then
                            s = Microsoft.VisualBasic.Left(buffer, i - 1)

                            If myCommandInfo.NumOfArg = 1 Then
                                If CalibFormRunning = False Then
                                End If
                                If EditConfig.ReadyToReadEE Then
                                End If
                            End If
                            NumOfArgReceived += 1
                            s = Mid(buffer, i + 1)
                            If Len(s) > 0 Then
                                allGiDevices(MainForm.CurDevInd).Actual_P = s
                                If myCommandInfo.NumOfArg = 1 Then
                                    If CalibFormRunning = False Then

                                    End If
                                    If EditConfig.ReadyToReadEE Then
                                        ' EditConfig box 12 is filled from the device record after
                                        ' assignment rather than straight from the reply text.
                                        EditConfig.txtBoxes(12).Text = allGiDevices(MainForm.CurDevInd).Actual_P
                                    End If
                                End If
                                NumOfArgReceived += 1
                            Else
                                Console.WriteLine("Data Field #2 is missing")
                                Return Pass
                            End If
                        Else
                            Console.WriteLine("Data Field #1 is missing")
                            Return Pass
                        End If
                    Else
                        Console.WriteLine("Command is not: FP,C")
                        Return Pass
                    End If
                Else
                    Console.WriteLine("Delimiter ':' is missing")
                    Return Pass
                End If
        End Select

        ' A successful two-field parse gives 2 = 2 and returns True. A reply that fails any
        ' header, delimiter or field check has already returned False.
        If NumOfArgReceived = NumOfArgExpected Then
            Pass = True
        End If
        Return Pass
    End Function

#End Region

End Class
