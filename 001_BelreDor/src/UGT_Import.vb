' Imports a user gas table file into the EEPROM of the meter selected in MainForm.CurDevInd. Open
' File parses the file into 35 parameter values in UGT_Export.myValue and seven ID fields. It
' checks the ID fields against the device's entry in allGiDevices and lists everything in
' TextBox1. Only a parse that ends without an exception and passes the product check sets
' Array_Loaded, which enables Upload and Print. Upload may ask for confirmation, then starts
' Timer1, whose ticks queue one "mw,address,value" command per parameter through ComPorts, for
' addresses 300 to 334, and close the form at the end. Print copies the listing into
' StringToPrint, which the page handler uses up one page at a time.
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Timers
Imports System.Drawing.Printing


''' <summary>
''' The open, upload, timer and print handlers run as separate events and pass data to each other
''' only through these fields.
''' </summary>
Public Class UGT_Import

    ''' <summary>
    ''' Reset to 300 before each parse and each upload; during upload the timer moves it one address
    ''' per parameter and stops once it reaches 335 (300 + 35).
    ''' </summary>
    Public EE_Address As Integer            'Actual EEPROM address
    ''' <summary>
    ''' Index into UGT_Export.myValue during upload; it runs 0 to 34 while EE_Address runs 300 to
    ''' 334, so the two stay exactly 300 apart.
    ''' </summary>
    Public intInd As Integer                'File value index 
    ''' <summary>
    ''' Counts lines with neither a tab nor a colon seen while fewer than 35 values had been read,
    ''' including the Nothing that ReadLine returns at end of file.
    ''' </summary>
    Public FileReadError As Integer
    ''' <summary>
    ''' Gate for Upload and Print; set True only at the end of a parse that got past the product
    ''' check.
    ''' </summary>
    Public Array_Loaded As Boolean = False
    Friend EEPROM_ImportActive As Boolean = False       'Active when first "mw,..." command is sent and changes to inactive when last "mw,..." command is replayed by Rx Thread
    ''' <summary>
    ''' Text still waiting to be printed; each printed page removes the part it drew.
    ''' </summary>
    Private StringToPrint As String
    ''' <summary>
    ''' Character codes passed to Chr to build the tab and CR LF separators used in the listing and
    ''' message boxes.
    ''' </summary>
    Private Const vbKeyTab As Integer = 9, vbKeyLineFeed As Integer = 10, vbKeyReturn As Integer = 13
    Public EE_AddressLimit As Integer
    Public EE_AddressMaximum As Integer
    ''' <summary>
    ''' ID fields in the order they appear in the file: 0 product, 1 serial number, 2 model, 3
    ''' nominal full scale, 4 RFE style, 5 RFE configuration, 6 table number.
    ''' </summary>
    Public UGT_ID_Field(7) As String
    ''' <summary>
    ''' Number of ID fields 1 to 5 that differ from the device; any nonzero count brings up a
    ''' warning before upload.
    ''' </summary>
    Friend IDConfErrorCounter As Integer

    ''' <summary>
    ''' Puts the form in its no-file state, so Upload and Print stay off until Open File succeeds.
    ''' </summary>
    Private Sub UGT_Import_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Button4.Enabled = False
        EE_Address = 300
        FileReadError = 0
        Dim i As Integer
        For i = 0 To 6
            UGT_ID_Field(i) = ""
        Next i
        IDConfErrorCounter = 0
        lblError.Visible = False
        Label2.Visible = False
        ProgressBar1.Visible = False

        Array_Loaded = False
        Button1.Enabled = False
        TextBox1.Text = ""
        lblSN.ForeColor = Color.Black
        lblModel.ForeColor = Color.Black
        lblNFS.ForeColor = Color.Black
        lblRFE.ForeColor = Color.Black
        lblRFEConfig.ForeColor = Color.Black
        ' 334 is the address of the 35th parameter when counting from 300.
        EE_AddressMaximum = 300 + 30 + 4         'Last eeprom address to load UGT ID parameters
        ComPorts.SendComandToTxQueue("mr,1")        'Read Build Number
        Me.Text = "User Gas Table #" & allGiDevices(MainForm.CurDevInd).UserGasTableNumber & " Calibration and Configuration Parameters: Import"

    End Sub

    ''' <summary>
    ''' Stopping Timer1 before closing halts an upload between two mw commands: commands already
    ''' queued stay queued, the rest are never sent.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Label2.Visible = False
        Timer1.Stop()
        Timer1.Enabled = False
        ProgressBar1.Visible = False
        Button3.Enabled = True
        EEPROM_ImportActive = False
        Me.Close()

    End Sub

    ''' <summary>
    ''' Each line with a tab is a parameter value, each tab-less line with a colon is an ID field,
    ''' and any other line counts as a read error while fewer than 35 values have been read.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Dim FieldDivider As String = vbTab     'Field Divider in the File
        Dim TestString As String = ":"      'End of calibration point string
        Dim endOfGasTable As Boolean = False
        Dim strQuote As String = Chr(34)

        Dim str As String
        Dim myString As String
        Dim myStringField As String
        Dim myStringIDField As String
        Dim valueCounter As Integer
        Dim iDCounter As Integer
        Dim EndOfLineInd As Integer
        Dim EndOfIDFieldInd As Integer
        Dim yesno As String             'Box answers
        Dim msg As String
        Dim title As String
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult
        Dim myStream As Stream = Nothing
        Dim fileDialog As New OpenFileDialog()
        Dim PGTFileStringArray() As String

        lblSN.ForeColor = Color.Black
        lblModel.ForeColor = Color.Black
        lblNFS.ForeColor = Color.Black
        lblRFE.ForeColor = Color.Black
        lblRFEConfig.ForeColor = Color.Black

        EE_Address = 300
        FileReadError = 0
        fileDialog.InitialDirectory = "c:\"
        fileDialog.Filter = "ZFM User Gas Table Files (*.UGT)|*.ugt|All Files (*.*)|*.*"
        fileDialog.FilterIndex = 1
        fileDialog.RestoreDirectory = True

        Dim i As Integer
        For i = 0 To 6
            UGT_ID_Field(i) = ""
        Next i
        IDConfErrorCounter = 0
        ' What an earlier file loaded is no longer whole: Upload and Print wait for this one.
        Array_Loaded = False
        Button1.Enabled = False
        Button4.Enabled = False

        valueCounter = 0
        iDCounter = 0
        If fileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                myStream = fileDialog.OpenFile()
                If (myStream IsNot Nothing) Then
                    Using sr As New System.IO.StreamReader(myStream)
                        Do
                            myString = sr.ReadLine
                            ' InStr is 1-based and returns 0 when the text is absent; for
                            ' "300<tab>12.5" it returns 4.
                            EndOfLineInd = InStr(myString, FieldDivider)        'Find the field divider index
                            If EndOfLineInd = 0 Then
                                ' EndOfIDFieldInd is recomputed only on tab-less lines, and only
                                ' those lines reach the branch below that reads it.
                                EndOfIDFieldInd = InStr(myString, TestString)   'Check if reached "End Of Gas Table" string from last file line
                                ' Once set, the flag stays set for the rest of the file, and
                                ' because the check below runs on the same line, the first colon
                                ' line is itself stored as an ID field.
                                If EndOfIDFieldInd > 0 Then endOfGasTable = True    'Allow to read ID Fields
                                Debug.Print("Test End Of Gas Table String = " & EndOfIDFieldInd)
                            End If
                            If EndOfLineInd > 0 Then
                                'Read value from the matching line 
                                myStringField = Mid(myString, EndOfLineInd + 1)       'Read field string from EndOfLineInd till the end of the line in the file
                                UGT_Export.myValue(valueCounter) = myStringField     'Save field "valueCounter" string from the file into the array "myValue"
                                ' Advanced here only to count lines; it is reset to 300 before the
                                ' listing.
                                EE_Address = EE_Address + 1
                                valueCounter = valueCounter + 1
                            Else
                                If EndOfIDFieldInd > 0 Then         'Got "End of Gas Table Paramtres" string from the file during current Button3.Click iteration sequence
                                    If endOfGasTable Then     'Got End of Gas Table from the last file line - Allow to read ID Fields
                                        ' Everything after the first colon becomes the field,
                                        ' spaces included: "Product:ZFM" gives "ZFM", but
                                        ' "Product: ZFM" gives " ZFM", which fails the exact
                                        ' product check.
                                        myStringIDField = Mid(myString, EndOfIDFieldInd + 1) 'Save the rest of the line as ID field
                                        UGT_ID_Field(iDCounter) = myStringIDField
                                        iDCounter += 1
                                    End If
                                Else
                                    ' At end of file ReadLine returns Nothing, both InStr calls
                                    ' give 0 and the body lands here once more: after 35 values
                                    ' nothing happens, after 34 slot 34 is marked ERROR.
                                    If valueCounter < 35 Then       'Counted less than Total PGT Parameters
                                        ' valueCounter is not advanced here, so the next tab line
                                        ' writes into this same slot.
                                        UGT_Export.myValue(valueCounter) = "ERROR"
                                        FileReadError = FileReadError + 1
                                    End If
                                End If
                            End If
                        Loop While (myString IsNot Nothing)
                    End Using
                    TextBox1.Text = ""
                    Dim mystr As String = ""
                    ' Fields are handled in order, so the product check on field 0 can exit before
                    ' any label is turned red.
                    For iDCounter = 0 To 6
                        Select Case iDCounter
                            Case 0
                                mystr = "Product:" & Chr(vbKeyTab) & UGT_ID_Field(iDCounter) & Chr(vbKeyReturn) & Chr(vbKeyLineFeed)
                                ' The product must be exactly "ZFM". Otherwise the sub exits
                                ' with Array_Loaded and the Upload and Print buttons still off,
                                ' and Finally still closes the stream.
                                If UGT_ID_Field(iDCounter) <> "ZFM" Then
                                    style = MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2      'Cancel is the initial answer
                                    title = "Imported file is not compatible with ZFM product! Click [OK] to Exit"
                                    msg = "In order to use this procedure you must import only User Gus Table Files created for ZFM meters!" & Chr(vbKeyReturn) & Chr(vbKeyLineFeed) & "Please select correct UGT file and try again!" ' Define message.
                                    response = MsgBox(msg, style, title)           ' Display message.
                                    If myStream IsNot Nothing Then  'if file is open
                                        myStream.Close()             'Close the file
                                    End If

                                    Exit Sub
                                End If
                            Case 1
                                mystr = "Serial Number:" & Chr(vbKeyTab) & UGT_ID_Field(iDCounter) & Chr(vbKeyReturn) & Chr(vbKeyLineFeed)
                                ' Comparisons are exact string matches, so a difference in case or
                                ' spacing counts as a mismatch.
                                If UGT_ID_Field(iDCounter) <> allGiDevices(MainForm.CurDevInd).SerialNumber Then
                                    IDConfErrorCounter = IDConfErrorCounter + 1
                                    lblSN.ForeColor = Color.Red    'Highlight mismatched parameter in red
                                End If
                            Case 2
                                mystr = "Model Number:" & Chr(vbKeyTab) & UGT_ID_Field(iDCounter) & Chr(vbKeyReturn) & Chr(vbKeyLineFeed)
                                If UGT_ID_Field(iDCounter) <> allGiDevices(MainForm.CurDevInd).ModelNumber Then
                                    IDConfErrorCounter = IDConfErrorCounter + 1
                                    lblModel.ForeColor = Color.Red    'Highlight mismatched parameter in red
                                End If
                            Case 3
                                mystr = "Nominal FS Range (N2):" & Chr(vbKeyTab) & UGT_ID_Field(iDCounter) & Chr(vbKeyReturn) & Chr(vbKeyLineFeed)
                                If UGT_ID_Field(iDCounter) <> allGiDevices(MainForm.CurDevInd).PrimaryGasTableN2_FS Then
                                    IDConfErrorCounter = IDConfErrorCounter + 1
                                    lblNFS.ForeColor = Color.Red    'Highlight mismatched parameter in red
                                End If
                            Case 4
                                mystr = "RFE Style:" & Chr(vbKeyTab) & UGT_ID_Field(iDCounter) & Chr(vbKeyReturn) & Chr(vbKeyLineFeed)
                                If UGT_ID_Field(iDCounter) <> allGiDevices(MainForm.CurDevInd).RFE_Style Then
                                    IDConfErrorCounter = IDConfErrorCounter + 1
                                    lblRFE.ForeColor = Color.Red    'Highlight mismatched parameter in red
                                End If
                            Case 5
                                mystr = "RFE Configuration:" & Chr(vbKeyTab) & UGT_ID_Field(iDCounter) & Chr(vbKeyReturn) & Chr(vbKeyLineFeed)
                                If UGT_ID_Field(iDCounter) <> allGiDevices(MainForm.CurDevInd).RFE_Config Then
                                    IDConfErrorCounter = IDConfErrorCounter + 1
                                    lblRFEConfig.ForeColor = Color.Red    'Highlight mismatched parameter in red
                                End If
                            Case 6
                                ' The table number is only listed here; Upload compares it as a
                                ' number.
                                mystr = "UGT Number:" & Chr(vbKeyTab) & UGT_ID_Field(iDCounter) & Chr(vbKeyReturn) & Chr(vbKeyLineFeed)
                        End Select
                        TextBox1.AppendText(mystr)
                        TextBox1.ScrollToCaret()
                    Next iDCounter
                    mystr = Chr(vbKeyReturn) & Chr(vbKeyLineFeed)
                    TextBox1.AppendText(mystr)
                    TextBox1.ScrollToCaret()

                    EE_Address = 300
                    ' Lists all 35 slots next to the address each will be written to, 300 through
                    ' 334.
                    For i = 0 To 34

                        If UGT_Export.myValue(i) = "ERROR" Then
                            TextBox1.ForeColor = Color.Red
                        End If
                        mystr = CStr(EE_Address) & Chr(vbKeyTab) & UGT_Export.myValue(i) & Chr(vbKeyReturn) & Chr(vbKeyLineFeed)
                        TextBox1.AppendText(mystr)
                        TextBox1.ScrollToCaret()
                        TextBox1.ForeColor = Color.Black
                        EE_Address = EE_Address + 1
                    Next i

                    ' The count is shown only when errors were found; Upload asks again before
                    ' writing such a table.
                    If FileReadError > 0 Then
                        lblError.Visible = True
                        lblError.Text = "Read Error Counter:" & FileReadError.ToString  'ZFM Variable Address Read Eror
                    End If

                    ' Reached only after the product check passed; an exception skips this,
                    ' leaving Upload and Print disabled.
                    Array_Loaded = True
                    Button1.Enabled = True
                    Button4.Enabled = True
                End If      'File open end 
            Catch Ex As Exception
                ' The message is the only trace of a read failure; Array_Loaded stays False.
                MessageBox.Show("Cannot read primary calibration file from disk. Original error: " & Ex.Message)
            Finally
                If myStream IsNot Nothing Then  'if file is open
                    myStream.Close()             'Close the file
                End If
            End Try
        End If      'ShowDialog = Ok
    End Sub

    ''' <summary>
    ''' Runs up to three confirmations in order (read errors, ID mismatches, table number), and a
    ''' Cancel on any of them leaves before anything is sent to the device.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim yesno As String             'Box answers
        Dim msg As String
        Dim title As String
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult
        If Array_Loaded = True Then
            If FileReadError > 0 Then
                msg = "WARNING: Imported PGT File may be corrupted! There are one or more errors found in the User Gas Table red from the imported PGT file!" & Chr(vbKeyReturn) & Chr(vbKeyLineFeed) & "Proceeding with corrupted data can cause not accurate meter reading and lead to unpredicted meter behavior!" & Chr(vbKeyReturn) & Chr(vbKeyLineFeed) & "Do You Want upload User Gas Table Calibration and Configuration Parameters to EEPROM?"
                style = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2      'Cancel is the initial answer
                title = "Click [OK] to Proceed, [Cancel] to Quit"
                response = MsgBox(msg, style, title)           ' Display message.
                If response = MsgBoxResult.Cancel Then          ' User chose Cancel.
                    Exit Sub
                End If
            End If

            If IDConfErrorCounter > 0 Then
                msg = "WARNING: Imported UGT File was originally exported from device with different ID parameters! Some source meter ID parameters (highlighted in red) are different from target meter configuration!" & Chr(vbKeyReturn) & Chr(vbKeyLineFeed) & "Make sure meter actual Nominal Full Scale Range, RFE model and RFE Configuration are compatible with corresponding parameters from imported UGT file!" & Chr(vbKeyReturn) & Chr(vbKeyLineFeed) & "Do You Want upload User Gas Table Calibration and Configuration Parameters to EEPROM?"
                style = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2      'Cancel is the initial answer
                title = "Click [OK] to Proceed, [Cancel] to Quit"
                response = MsgBox(msg, style, title)           ' Display message.
                If response = MsgBoxResult.Cancel Then          ' User chose Cancel.
                    Exit Sub
                End If
            End If
            ' The table numbers are compared as numbers; Val turns an empty or non-numeric one into 0.
            If CInt(Val(UGT_ID_Field(6))) <> CInt(Val(allGiDevices(MainForm.CurDevInd).UserGasTableNumber)) Then
                ' For example, a file field of " 3" and a device number of "3" both give 3, so no
                ' warning appears.
                msg = "WARNING: Imported PGT File was originally exported from User Gas Table #" & UGT_ID_Field(6) & ". Your meter current active User Gas Table is #" & allGiDevices(MainForm.CurDevInd).UserGasTableNumber & "." & Chr(vbKeyReturn) & Chr(vbKeyLineFeed) & "Do You Want upload User Gas Table Calibration and Configuration Parameters to UGT#" & allGiDevices(MainForm.CurDevInd).UserGasTableNumber & "?"
                style = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2      'Cancel is the initial answer
                title = "Click [OK] to Proceed, [Cancel] to Quit"
                response = MsgBox(msg, style, title)           ' Display message.
                If response = MsgBoxResult.Cancel Then          ' User chose Cancel.
                    Exit Sub
                End If
            End If
            ProgressBar1.Visible = True
            ' Range 1 to 35 with step 1; one PerformStep per write fills the bar by the last
            ' write.
            ProgressBar1.Minimum = 1
            ProgressBar1.Maximum = 35        'Total No of parameters
            ProgressBar1.Value = 1
            ProgressBar1.Step = 1
            Label1.Visible = True
            Label1.Text = "0 %"
            EE_Address = 300
            ' Index into myValue, kept 300 below EE_Address by the timer.
            intInd = 0           'file value index
            Label2.Visible = True
            ' Open File stays disabled during the write so a new parse cannot replace myValue; the
            ' end of the upload and Cancel both enable it again.
            Button3.Enabled = False
            ' 400 ms between commands, so 35 writes take at least 14 seconds.
            Timer1.Interval = 400
            Timer1.Enabled = True
            Timer1.Start()
        Else
            ' Upload reached without a parsed file does nothing but report it.
            MessageBox.Show("User Gus Table Calibration and Configuration Parameters have not been Loaded from *.UGT file!" & Chr(vbKeyReturn) & Chr(vbKeyLineFeed) & "Please try [Open File] again! Click [OK] to continue.", "System Monitor")
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Each tick queues one write and restarts the timer; stopping first keeps a further tick from
    ''' arriving while this one runs, so the 400 ms gap counts from the end of each handler.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim tempI As Integer
        Dim percent As Integer

        Timer1.Stop()
        If EE_Address < 300 + 35 Then
            ' / divides as floating point and CInt rounds: intInd 0 gives 0 %, 17 gives 50 %, 34
            ' gives 100 %.
            percent = CInt(intInd / (35 - 1) * 100)
            Label1.Text = CStr(percent) & " %"
            If EE_Address >= 300 Then
                ' Produces commands such as "mw,300," followed by the value text from slot 0,
                ' exactly as read from the file.
                ComPorts.SendComandToTxQueue("mw," & CStr(EE_Address) & "," & UGT_Export.myValue(intInd))
            End If
            EE_Address = EE_Address + 1
            intInd = intInd + 1
            ProgressBar1.PerformStep()
            Timer1.Start()
        Else
            ' Reached on the tick after address 334 is queued; the message only reports that all
            ' commands were queued.
            Label2.Visible = False
            Timer1.Enabled = False
            ProgressBar1.Visible = False
            Button3.Enabled = True
            MessageBox.Show("Device User Gus Table Calibration and Configuration Parameters have been Up Loaded to the EEPROM." & Chr(vbKeyReturn) & Chr(vbKeyLineFeed) & "Click [OK] to continue.", "System Monitor: Success")
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' StringToPrint is copied at click time, so printing works on a snapshot of the listing.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Dim myPrintDialog As New PrintDialog()

        ' Hook-up Print Dialog with the Print Document
        myPrintDialog.Document = PrintDocument1

        ' Without a loaded file the click does nothing, even after the print dialog was attached.
        If Array_Loaded = True Then
            StringToPrint = TextBox1.Text
            If myPrintDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                PrintDocument1.Print()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called by PrintDocument1 once per page until HasMorePages is False; each call prints what
    ''' fits and keeps the rest.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim printFont As Font = TextBox1.Font
        Dim charactersPrinted As Integer
        Dim linesPrinted As Integer
        Dim sf As New StringFormat()
        ' With a first offset of 0, the four intervals of 100 place tab stops at 100, 200, 300 and
        ' 400 units, lining up the address and value columns.
        Dim tab_stops As Single() = New Single() {100, 100, 100, 100}
        Dim bounds As RectangleF = New RectangleF( _
                                    e.MarginBounds.Left, _
                                    e.MarginBounds.Top, _
                                    e.MarginBounds.Width, _
                                    e.MarginBounds.Height)
        ' One line shorter than the margin box, so MeasureString does not count a bottom line that
        ' DrawString would clip.
        Dim layout_area As SizeF = New SizeF( _
                                    e.MarginBounds.Width, _
                                    e.MarginBounds.Height - _
                                    printFont.GetHeight(e.Graphics))
        sf.Trimming = StringTrimming.Word
        sf.SetTabStops(0, tab_stops)
        ' charactersPrinted gets how many characters of StringToPrint fit in the layout area with
        ' word trimming.
        e.Graphics.MeasureString(StringToPrint, printFont, _
                                 layout_area, sf, _
                                 charactersPrinted, linesPrinted)

        ' Draw the text and remove what was printed from StringToPrint.
        Dim page_string As String = StringToPrint.Substring(0, _
                                    charactersPrinted)
        e.Graphics.DrawString(page_string, printFont, _
                              Brushes.Black, bounds, sf)

        ' See if there's more to print.
        If charactersPrinted < StringToPrint.Length Then
            ' The rest becomes the text for the next page.
            StringToPrint = StringToPrint.Substring(charactersPrinted)
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If

    End Sub

End Class
