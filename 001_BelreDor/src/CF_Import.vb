''' <summary>
''' Reads a configuration file written by CF_Export ("Product:MITEVIO", serial number, model
''' number, then "index[TAB]value" lines for addresses 0 to 119) and writes the values back with
''' one "mw,index,value" command per Timer1 tick, between "write,9,19870707" and "write,9,0".
''' </summary>
Public Class CF_Import
    ''' <summary>
    ''' Set by Process_WRITE_Message from the reply to "write,9,...": False after "EEPROM OPEN".
    ''' </summary>
    Friend EEPROM_Protected As Boolean = False
    Friend myIndex(119) As String
    Friend myValue(119) As String
    ''' <summary>
    ''' Number of index/value pairs in myIndex/myValue that the upload writes.
    ''' </summary>
    Friend ValueCount As Integer
    Friend FileSN, FileModel As String
    Friend FileReadError As Integer
    Friend IDConfErrorCounter As Integer
    Friend Array_Loaded As Boolean = False
    ''' <summary>
    ''' -1 while waiting for "EEPROM OPEN", then the index of the next pair to write.
    ''' </summary>
    Private intInd As Integer
    Private WaitTicks As Integer

    Private Sub CF_Import_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Timer1.Stop()
        Array_Loaded = False
        Button1.Enabled = False
        Button3.Enabled = True
        TextBox1.Text = ""
        lblError.Visible = False
        Label1.Text = ""
        Label2.Visible = False
        ProgressBar1.Visible = False
        lblSN.ForeColor = Color.Black
        lblModel.ForeColor = Color.Black
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim fileDialog As New OpenFileDialog()
        Dim ErrMsg As String
        fileDialog.Filter = "MITEVIO Configuration Files (*.MITEVIO)|*.mitevio|All Files (*.*)|*.*"
        fileDialog.FilterIndex = 1
        fileDialog.RestoreDirectory = True
        If fileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                ErrMsg = LoadConfigFile(fileDialog.FileName)
            Catch Ex As Exception
                ErrMsg = "Cannot read configuration file from disk. Original error: " & Ex.Message
            End Try
            If Len(ErrMsg) > 0 Then MsgBox(ErrMsg, MsgBoxStyle.Information, "Click [OK] to Exit")
        End If
    End Sub

    ''' <summary>
    ''' Parses the file into myIndex/myValue and shows it. Returns "" when the file is loaded, or
    ''' the reason it is refused. A serial or model number other than the meter's turns lblSN or
    ''' lblModel red and is counted in IDConfErrorCounter.
    ''' </summary>
    Friend Function LoadConfigFile(ByVal FileName As String) As String
        Dim Lines() As String = System.IO.File.ReadAllLines(FileName)
        Dim TabInd, Index As Integer
        Dim Value As String

        Array_Loaded = False
        Button1.Enabled = False
        lblSN.ForeColor = Color.Black
        lblModel.ForeColor = Color.Black
        lblError.Visible = False
        If Lines.Length < 3 OrElse Lines(0) <> "Product:MITEVIO" OrElse Not Lines(1).StartsWith("Serial Number:") OrElse Not Lines(2).StartsWith("Model Number:") Then
            Return "The selected file is not a MITEVIO Configuration File!" & vbCrLf & "Please select a file created by Export and try again!"
        End If
        FileSN = Mid(Lines(1), Len("Serial Number:") + 1)
        FileModel = Mid(Lines(2), Len("Model Number:") + 1)
        IDConfErrorCounter = 0
        If FileSN <> allGiDevices(MainForm.CurDevInd).SerialNumber Then
            IDConfErrorCounter += 1
            lblSN.ForeColor = Color.Red
        End If
        If FileModel <> allGiDevices(MainForm.CurDevInd).ModelNumber Then
            IDConfErrorCounter += 1
            lblModel.ForeColor = Color.Red
        End If

        ValueCount = 0
        FileReadError = 0
        TextBox1.Text = Lines(0) & vbCrLf & Lines(1) & vbCrLf & Lines(2) & vbCrLf & vbCrLf
        For i As Integer = 3 To Lines.Length - 1
            ' Split on the first tab only: values may hold ':' or further text. A line that is only
            ' a tab is an address that did not reply during the export.
            TabInd = InStr(Lines(i), vbTab)
            If TabInd > 1 AndAlso IsNumeric(Microsoft.VisualBasic.Left(Lines(i), TabInd - 1)) Then
                Index = CInt(Microsoft.VisualBasic.Left(Lines(i), TabInd - 1))
                Value = Mid(Lines(i), TabInd + 1)
                If Index < 0 Or Index > 119 Or ValueCount > 119 Then
                    FileReadError += 1
                ElseIf Len(Value) > 0 AndAlso Index <> 1 AndAlso Index <> 2 AndAlso Index <> 43 Then
                    ' The meter keeps its own identity: serial number (1), model number (2) and
                    ' RS-485 address (43).
                    myIndex(ValueCount) = CStr(Index)
                    myValue(ValueCount) = Value
                    ValueCount += 1
                End If
                TextBox1.AppendText(Lines(i) & vbCrLf)
            ElseIf Lines(i).Trim().Length > 0 Then
                FileReadError += 1
            End If
        Next
        If ValueCount = 0 Then Return "The selected file holds no configuration parameters!"
        If FileReadError > 0 Then
            lblError.Text = "Read Error Counter:" & FileReadError.ToString
            lblError.Visible = True
        End If
        Array_Loaded = True
        Button1.Enabled = True
        Return ""
    End Function

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim msg As String
        Dim style As MsgBoxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2
        Dim title As String = "Click [OK] to Proceed, [Cancel] to Quit"
        If Array_Loaded = False Then Exit Sub
        If FileReadError > 0 Then
            msg = "WARNING: Imported Configuration File may be corrupted! " & FileReadError & " line(s) could not be read." & vbCrLf & _
                  "Do You Want upload Calibration and Configuration Parameters to EEPROM?"
            If MsgBox(msg, style, title) = MsgBoxResult.Cancel Then Exit Sub
        End If
        If IDConfErrorCounter > 0 Then
            msg = "WARNING: Imported Configuration File was exported from a different meter (S/N: " & FileSN & ", Model: " & FileModel & ")!" & vbCrLf & _
                  "Parameters highlighted in red differ from this meter." & vbCrLf & _
                  "Do You Want upload Calibration and Configuration Parameters to EEPROM?"
            If MsgBox(msg, style, title) = MsgBoxResult.Cancel Then Exit Sub
        End If
        StartUpload()
    End Sub

    ''' <summary>
    ''' Opens the EEPROM and starts the paced writes. Timer1 waits for the "EEPROM OPEN" reply first.
    ''' </summary>
    Friend Sub StartUpload()
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = ValueCount
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
        Label1.Text = "0 %"
        Label2.Visible = True
        Button1.Enabled = False
        Button3.Enabled = False
        EEPROM_Protected = True
        ComPorts.SendComandToTxQueue("write,9,19870707")
        intInd = -1
        WaitTicks = 0
        Timer1.Interval = 400
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Timer1.Stop()
        If intInd < 0 Then
            If EEPROM_Protected = False Then
                intInd = 0
            Else
                WaitTicks += 1
                ' About 4 s without "EEPROM OPEN": nothing has been written, so just stop.
                If WaitTicks > 10 Then
                    EndUpload()
                    MessageBox.Show("EEPROM could not be opened for writing. No parameters have been changed." & vbCrLf & "Please try again! Click [OK] to continue.", "System Monitor")
                    Exit Sub
                End If
                Timer1.Start()
                Exit Sub
            End If
        End If
        If intInd < ValueCount Then
            ' A full transmit queue refuses the command; it is tried again on the next tick.
            If ComPorts.SendComandToTxQueue("mw," & myIndex(intInd) & "," & myValue(intInd)) Then
                intInd += 1
                ProgressBar1.PerformStep()
                Label1.Text = CStr(CInt(intInd / ValueCount * 100)) & " %"
            End If
            Timer1.Start()
        Else
            ' Like the mw writes, the closing write is tried again on the next tick when refused.
            If Not ComPorts.SendComandToTxQueue("write,9,0") Then
                Timer1.Start()
                Exit Sub
            End If
            EndUpload()
            MessageBox.Show("Device Calibration and Configuration Parameters have been Up Loaded to the EEPROM." & vbCrLf & "Click [OK] to continue.", "System Monitor: Success")
            Me.Close()
        End If
    End Sub

    Private Sub EndUpload()
        Timer1.Stop()
        Label2.Visible = False
        ProgressBar1.Visible = False
        Button3.Enabled = True
        Button1.Enabled = Array_Loaded
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel or closing stops the upload between ticks. An opened EEPROM is closed again.
    ''' </summary>
    Private Sub CF_Import_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Timer1.Enabled Then ComPorts.SendComandToTxQueue("write,9,0")
        EndUpload()
    End Sub
End Class
