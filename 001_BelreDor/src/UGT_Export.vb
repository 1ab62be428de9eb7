''' <summary>
''' Reads a block of device EEPROM registers and presents them as a user gas table parameter list
''' that can be shown, saved to a file or printed. Loading the form starts Timer1, which queues one
''' read command per tick for addresses 300 through 334. Timer2_Tick, once it runs, writes the
''' device header and the first 35 myIndex/myValue pairs into TextBox1 and sets EE_Loaded. Save and
''' Print both do nothing useful until EE_Loaded is True, and printing pages through a copy of the
''' text box contents. EE_Export_Active is set on load and cleared on every path that closes the
''' form.
''' </summary>
Public Class UGT_Export
    '-- User Gas Table Configuration Parameters
    Public myIndex(0 To 137) As String
    Public myValue(0 To 137) As String

    ''' <summary>
    ''' Public, so other code can see whether this export form is open. Load sets it, and Save,
    ''' Cancel and FormClosed each clear it.
    ''' </summary>
    Public EE_Export_Active As Boolean = False
    Public EE_Address As Integer
    ''' <summary>
    ''' Gates both Save and Print. LoadEEtoArray resets it, and only Timer2_Tick sets it, after the
    ''' text box has been filled.
    ''' </summary>
    Public EE_Loaded As Boolean = False
    ''' <summary>
    ''' Counts read commands issued so far and drives the percentage label.
    ''' </summary>
    Public intInd As Integer = 0
    ''' <summary>
    ''' Holds the text not yet printed. PrintPage cuts it down page by page, so Button3 refills it
    ''' from TextBox1 before each job.
    ''' </summary>
    Private StringToPrint As String

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '-- Save User Gas Table Data to File
        Dim saveFn As New SaveFileDialog
        Dim myStreamWriter As System.IO.StreamWriter
        Dim strDate As String = "dd-MM-yyyy"
        Dim DateResult As String
        Dim sNameMod As String
        Dim sNameDate As String
        Dim sN As String
        Dim Ind As Integer
        If EE_Loaded = True Then
            saveFn.Filter = "ZFM User Gas Table Files (*.UGT)|*.ugt|All Files (*.*)|*.*"
            saveFn.FilterIndex = 1
            saveFn.RestoreDirectory = True
            sNameMod = allGiDevices(MainForm.CurDevInd).SerialNumber
            sN = sNameMod
            ' Keeps only the text after the last colon of the serial number. For example
            ' "AB:12:345" becomes "12:345", then "345", and the loop ends when InStr returns 0.
            Do
                Ind = InStr(sN, ":")
                If Ind <> 0 Then
                    sN = Mid(sN, Ind + 1)
                End If
            Loop While Ind <> 0
            DateResult = Format(Date.Now, strDate)
            ' The default file name is the serial tail, the table number and a day-month-year
            ' date, joined by underscores.
            sNameDate = sN & "_" & allGiDevices(MainForm.CurDevInd).UserGasTableNumber & "_" & DateResult
            saveFn.FileName = sNameDate
            Try
                If saveFn.ShowDialog() = DialogResult.OK Then
                    Dim myStream As System.IO.Stream = saveFn.OpenFile()
                    ' If OpenFile returns Nothing, nothing is written and no message appears, but
                    ' the form still closes below.
                    If (myStream IsNot Nothing) Then
                        ' Code to write the stream goes here.
                        myStreamWriter = New System.IO.StreamWriter(myStream)
                        Using myStreamWriter
                            '-- Print data to file
                            myStreamWriter.WriteLine("Product:ZFM")
                            myStreamWriter.WriteLine("Serial Number:" & allGiDevices(MainForm.CurDevInd).SerialNumber)
                            myStreamWriter.WriteLine("Model Number:" & allGiDevices(MainForm.CurDevInd).ModelNumber)
                            myStreamWriter.WriteLine("Nominal FS Range (N2):" & allGiDevices(MainForm.CurDevInd).PrimaryGasTableN2_FS)
                            myStreamWriter.WriteLine("RFE Style:" & allGiDevices(MainForm.CurDevInd).RFE_Style)
                            myStreamWriter.WriteLine("RFE Configuration:" & allGiDevices(MainForm.CurDevInd).RFE_Config)
                            myStreamWriter.WriteLine("UGT Number:" & allGiDevices(MainForm.CurDevInd).UserGasTableNumber)
                            '
                            For Ind = 0 To 34
                                myStreamWriter.WriteLine(myIndex(Ind) & vbTab & myValue(Ind))
                            Next
                            myStreamWriter.Close()
                        End Using
                        myStream.Close()
                        MessageBox.Show("User Gas Table Calibration and Configuration Parameters Table has been Saved." & vbCrLf & "Click [OK] to continue.", "System Monitor")
                    End If
                End If
            Catch myx As Exception
                MessageBox.Show(myx.Message)
            End Try
        Else
            MessageBox.Show("User Gas Table Calibration and Configuration Parameters have not been Loaded from EEPROM!" & vbCrLf & "Please try again! Click [OK] to continue.", "System Monitor")
        End If
        ' Runs on every path, including a cancelled dialog or a failed write, so the form always
        ' closes after Save.
        EE_Export_Active = False
        Me.Close()
    End Sub

    Private Sub UGT_Export_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        EE_Export_Active = True
        Label2.Visible = False
        EE_Address = 0
        intInd = 0
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer2.Interval = 200
        TextBox1.Text = ""
        Button3.Enabled = False
        ' Val then CInt with the "##" format drops leading zeros, so "03" shows as "3". A table
        ' number of 0 shows as an empty string.
        Me.Text = "Device Configuration Parameters Export from GT:" & Format(CInt(Val(allGiDevices(MainForm.CurDevInd).UserGasTableNumber)), "##") & " " & allGiDevices(MainForm.CurDevInd).FlowingFluid
        LoadEEtoArray()
    End Sub

    ''' <summary>
    ''' Always returns True. It only arms Timer1, and the actual reads happen tick by tick
    ''' afterwards.
    ''' </summary>
    Private Function LoadEEtoArray() As Boolean
        LoadEEtoArray = True
        EE_Loaded = False
        ProgressBar1.Visible = True
        ProgressBar1.Minimum = 1
        ' A range of 1 to 35 with step 1 matches the 35 ticks that each call PerformStep, for
        ' addresses 300 to 334.
        ProgressBar1.Maximum = 35
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        Label1.Visible = True
        Label1.Text = "0 %"
        EE_Address = 300
        intInd = 0
        Timer1.Interval = 200
        Timer1.Enabled = True
        Timer1.Start()
        Label2.Visible = True
        ' Save stays disabled until Timer1 has issued its last read.
        Button1.Enabled = False
    End Function

    Private Sub PrintDocument1_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        'PrintDocument1_PrintPage method is called each time printing begins, 
        'and each time a page is ready to be printed.
        Dim printFont As Font = TextBox1.Font
        ' Find character and line fit
        Dim LinesFilled As Integer
        Dim CharsFilled As Integer
        ' tab stops
        Dim tabstops() As Single = New Single(3) {100, 100, 100, 100}
        ' set area to draw to
        Dim printRectangle As New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
        ' set area to measure
        Dim layoutSize As New SizeF(e.MarginBounds.Width, e.MarginBounds.Height - printFont.GetHeight(e.Graphics))
        ' set format
        Dim stringFormat As New StringFormat()
        stringFormat.Trimming = StringTrimming.Word
        stringFormat.SetTabStops(0, tabstops)
        ' word wrapped text, counts characters and lines that fit in the layout area
        e.Graphics.MeasureString(StringToPrint, printFont, layoutSize, stringFormat, CharsFilled, LinesFilled)
        ' only printing what exists in constraint layout area
        Dim StringForPage As String = StringToPrint.Substring(0, CharsFilled)
        ' draw what is inside the layout area now using strings and fonts
        e.Graphics.DrawString(StringForPage, printFont, Brushes.Black, printRectangle, stringFormat)
        ' more string left to print, and print another page.
        If CharsFilled < StringToPrint.Length Then
            StringToPrint = StringToPrint.Substring(CharsFilled)
            e.HasMorePages = True
        Else
            ' all the string printed
            e.HasMorePages = False
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        Dim PtnDlg As New PrintDialog ' An argument 
        '  to PrintDialog creates the control instance
        '  named PtnDlg.
        PtnDlg.Document = PrintDocument1 ' Use the instance to set the 
        '  PrintDocument1_PrintPage object
        '  into which to print.
        Dim result As DialogResult      ' Before printing, display
        'the Dialog prompt selections for user.  If user 
        '  selects an option to print, then print.
        If EE_Loaded = True Then
            ' Refilled on every print because the previous job used up StringToPrint.
            StringToPrint = TextBox1.Text
            result = PtnDlg.ShowDialog()
            If result = DialogResult.OK Then
                PrintDocument1.Print()
            End If
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Halts any reads still in progress before closing.
        Timer1.Stop()
        EE_Export_Active = False
        Me.Close()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Stopping first and restarting at the end spaces each read command 200 ms after the
        ' previous tick's work finishes.
        Timer1.Stop()
        ' Runs from 300 to 334, which is 35 read commands.
        If EE_Address < 335 Then
            ' The division is done in floating point and then converted to Integer. intInd 17
            ' gives 50 and intInd 34 gives 100, shown just before the last command is sent.
            Dim sPercent As Integer = intInd / 34 * 100
            Label1.Text = sPercent & " %"
            SendComandToTxQueue("mr," & EE_Address)
            EE_Address = EE_Address + 1
            intInd = intInd + 1
            ProgressBar1.PerformStep()
            Timer1.Start()
        Else
            ' This enables Save, but EE_Loaded is still False here, so Save reports "not loaded"
            ' until Timer2_Tick has run.
            Timer1.Enabled = False
            Button1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs once, because it stops and disables Timer2 at its end. It hides the progress display
    ''' and rebuilds the report in TextBox1.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        Dim Ind As Integer = 0
        ProgressBar1.Visible = False
        Label1.Visible = False
        Dim mystr As String = "[User Gas Table #" & allGiDevices(MainForm.CurDevInd).UserGasTableNumber & " Calibration and Configuration Parameters]" + vbCrLf
        TextBox1.AppendText(mystr)
        TextBox1.ScrollToCaret()
        '
        mystr = "Product:ZFM" + vbCrLf
        TextBox1.AppendText(mystr)
        TextBox1.ScrollToCaret()
        '
        mystr = "Serial Number:" & allGiDevices(MainForm.CurDevInd).SerialNumber + vbCrLf
        TextBox1.AppendText(mystr)
        TextBox1.ScrollToCaret()
        '
        mystr = "Model Number:" & allGiDevices(MainForm.CurDevInd).ModelNumber + vbCrLf
        TextBox1.AppendText(mystr)
        TextBox1.ScrollToCaret()
        '
        mystr = "Nominal FS Range (N2):" & allGiDevices(MainForm.CurDevInd).PrimaryGasTableN2_FS + vbCrLf
        TextBox1.AppendText(mystr)
        TextBox1.ScrollToCaret()
        '
        mystr = "RFE Style:" & allGiDevices(MainForm.CurDevInd).RFE_Style + vbCrLf
        TextBox1.AppendText(mystr)
        TextBox1.ScrollToCaret()
        '
        mystr = "RFE Configuration:" & allGiDevices(MainForm.CurDevInd).RFE_Config + vbCrLf
        TextBox1.AppendText(mystr)
        TextBox1.ScrollToCaret()
        '
        mystr = "UGT Number:" & allGiDevices(MainForm.CurDevInd).UserGasTableNumber + vbCrLf
        TextBox1.AppendText(mystr)
        TextBox1.ScrollToCaret()
        '
        For Ind = 0 To 34
            mystr = myIndex(Ind) & vbTab & myValue(Ind) & vbCrLf
            TextBox1.AppendText(mystr)
            TextBox1.ScrollToCaret()
        Next
        Label2.Visible = False
        ' Set only after every line has been appended, so Save and Print never see a partly built
        ' report.
        EE_Loaded = True
        Button3.Enabled = True
        Timer2.Stop()
        Timer2.Enabled = False
    End Sub

    Private Sub UGT_Export_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Closing from the title bar skips Button2, so Timer1 is stopped here as well to keep it
        ' from queuing reads after the form is gone.
        Timer1.Stop()
        EE_Export_Active = False
    End Sub

End Class
