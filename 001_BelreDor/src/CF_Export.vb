' Reads device configuration parameters and lets the user save or print them. Loading the form
' starts Timer1, which queues one read command per tick for addresses 0 to 119, while a progress
' bar and percentage label track the count. Timer2's tick hides the progress display and sets
' EE_Loaded, which both the save and print buttons check. Saving writes a header and the first 120
' myIndex/myValue pairs to a text file named from myValue(1) and the current time. Printing splits
' the RichTextBox text across pages through PrintDocument1.
Imports System.ComponentModel
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Drawing.Printing

Public Class CF_Export
    ''' <summary>
    ''' Sized for 415 entries (0 to 414), but only indexes 0 to 119 are written to the saved file.
    ''' </summary>
    Public myIndex(414) As String
    Public myValue(414) As String
    ''' <summary>
    ''' Set when the form loads and cleared on each path that closes the form.
    ''' </summary>
    Public EE_Export_Active As Boolean = False
    Public EE_Address As Integer
    Public EE_Loaded As Boolean = False
    Public intInd As Integer = 0
    ''' <summary>
    ''' Holds the text still to be printed; each printed page removes its share from the front.
    ''' </summary>
    Dim StringToPrint As String

    ''' <summary>
    ''' Stopping Timer1 here keeps it from queuing further read commands once the form is closing.
    ''' </summary>
    Private Sub CF_Export_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Timer1.Stop()
        EE_Export_Active = False
    End Sub

    Private Sub CF_Export_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        EE_Export_Active = True
        Label2.Visible = False

        EE_Address = 0
        intInd = 0
        Timer1.Enabled = False
        Timer2.Enabled = False
        Timer2.Interval = 200
        RichTextBox1.Text = ""
        RichTextBox1.ReadOnly = True
        RichTextBox1.Select(0, 0)
        Button3.Enabled = False
        Text = "Device Configuration Parameters Export : " & allGiDevices(MainForm.CurDevInd).SerialNumber & " " & allGiDevices(MainForm.CurDevInd).ModelNumber
        ' Starts the read sequence as soon as the form loads; printing stays disabled until Timer2
        ' ends the load phase.
        LoadEEtoArray()
    End Sub

    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click

        Timer1.Stop()
        EE_Export_Active = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' Resets the loaded flag and the progress display, writes the red title line, and starts
    ''' Timer1, whose ticks send the requests. myRes is never changed, so the result is always True.
    ''' </summary>
    Private Function LoadEEtoArray() As Boolean
        Dim myRes As Boolean = True
        Dim TitleLine As String
        EE_Loaded = False
        ProgressBar1.Visible = True
        ' The bar runs from 1 to 120, one step per requested address; a step past the maximum
        ' leaves it at 120.
        ProgressBar1.Minimum = 1
        ProgressBar1.Maximum = 120
        ProgressBar1.Value = 1
        ProgressBar1.Step = 1
        Label1.Visible = True
        Label1.Text = "0 %"

        EE_Address = 0
        intInd = 0
        Timer1.Interval = 200
        Timer1.Enabled = True
        Timer1.Start()

        Label2.Visible = True
        Button1.Enabled = False
        RichTextBox1.Text = ""
        RichTextBox1.ReadOnly = True
        RichTextBox1.Select(0, 0)

        TitleLine = "[Instrument Calibration and Configuration Parameters]" & vbCrLf
        RichTextBox1.SelectionColor = Color.Red
        RichTextBox1.AppendText(TitleLine)
        RichTextBox1.ScrollToCaret()
        Return myRes
    End Function

    ''' <summary>
    ''' Sends one request per tick. The timer is stopped first and restarted only after the command
    ''' is queued, so requests are spaced at least 200 ms apart.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim stProgress As Integer

        Timer1.Stop()
        If EE_Address < 120 Then
            ' Computed before the increment, so the label trails by one request: at intInd 60 it
            ' shows CInt(60 / 120 * 100) = 50 %.
            stProgress = CInt(intInd / 120 * 100)
            Label1.Text = CStr(stProgress) & " %"
            SendComandToTxQueue("mr," & CStr(EE_Address))

            EE_Address = EE_Address + 1
            intInd = intInd + 1
            ProgressBar1.PerformStep()
            Timer1.Start()
        Else
            Timer1.Enabled = False
            Button1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Ends the load phase by hiding the progress display, setting EE_Loaded and enabling Print; it
    ''' stops itself, so it runs once per start.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ProgressBar1.Visible = False
        Label1.Visible = False
        RichTextBox1.Select(0, 0)
        RichTextBox1.Focus()
        Label2.Visible = False
        EE_Loaded = True
        Button3.Enabled = True
        Timer2.Stop()
        Timer2.Enabled = False
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Dim saveFile1 As New SaveFileDialog()

        If EE_Loaded = True Then
            saveFile1.Filter = "MITEVIO Configuration Files (*.MITEVIO)|*.mitevio|All Files (*.*)|*.*"
            saveFile1.FilterIndex = 1
            saveFile1.RestoreDirectory = True
            Dim FN As String
            Dim ST As Integer
            Dim sFac As String
            Dim FUDate As Date
            Dim ParInd As Integer
            ' The default name keeps only the text after the last colon of myValue(1). For
            ' "A:B:C12", InStr finds each colon in turn and Mid drops everything through it,
            ' leaving "C12", to which "_" and a dd-MM-yyyy-HHmm timestamp are appended.
            FN = myValue(1)
            sFac = FN
            Do
                ST = InStr(sFac, ":")
                If ST <> 0 Then
                    sFac = Mid(sFac, ST + 1)
                End If
            Loop Until ST = 0

            Dim formatstring As String = "dd-MM-yyyy-HHmm"
            FUDate = Date.Now

            Dim dateString As String = Format(FUDate, formatstring)
            FN = sFac & "_" & dateString
            saveFile1.FileName = FN
            ' Any exception from opening or writing the file is shown in a message box rather than
            ' passed on.
            Try
                If saveFile1.ShowDialog() = DialogResult.OK Then
                    Dim fs As Stream = saveFile1.OpenFile()
                    If fs IsNot Nothing Then
                        Using WriteFile As New StreamWriter(fs) 'save to text file
                            WriteFile.WriteLine("Product:" & "MITEVIO")
                            WriteFile.WriteLine("Serial Number:" & allGiDevices(MainForm.CurDevInd).SerialNumber)
                            WriteFile.WriteLine("Model Number:" & allGiDevices(MainForm.CurDevInd).ModelNumber)
                            ' One line per parameter, with the index and value separated by a tab,
                            ' for slots 0 to 119.
                            For ParInd = 0 To 119
                                WriteFile.WriteLine(myIndex(ParInd) & vbTab & myValue(ParInd))
                            Next
                            WriteFile.Close()
                        End Using
                        fs.Close()
                        MessageBox.Show("Device Calibration and Configuration Parameters have been Saved." & vbCrLf & "Click [OK] to continue.", "System Monitor: Success")
                    End If
                Else 'saveFile.ShowDialog() <> DialogResult.OK
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        Else
            MessageBox.Show("Device Calibration and Configuration Parameters have not been Loaded from EEPROM!" & vbCrLf & "Please try again! Click [OK] to continue.", "System Monitor")
        End If
        ' The form closes after a save, a cancel or the not-loaded message alike.
        EE_Export_Active = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Prints as much of StringToPrint as fits in the margins and keeps the rest for the next page.
    ''' The measuring height is one line shorter than the margins, so MeasureString does not count a
    ''' line that would be cut off at the bottom.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        Dim chars, lines As Integer
        Dim myFont As Font
        Dim sf As New StringFormat
        Dim sCurrentPage As String
        Dim tabstop_props As Single() = New Single(3) {}
        tabstop_props(0) = 100
        tabstop_props(1) = 100
        tabstop_props(2) = 100
        tabstop_props(3) = 100
        myFont = RichTextBox1.Font
        Dim rect As New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
        Dim recF As New SizeF(e.MarginBounds.Width, (e.MarginBounds.Height - myFont.GetHeight(e.Graphics)))

        sf.Trimming = StringTrimming.Word


        sf.SetTabStops(0.0F, tabstop_props)

        e.Graphics.MeasureString(StringToPrint, myFont, recF, sf, chars, lines)
        sCurrentPage = StringToPrint.Substring(0, chars)
        e.Graphics.DrawString(sCurrentPage, myFont, Brushes.Black, rect, sf)
        ' When characters remain, setting HasMorePages makes PrintDocument raise this event again
        ' with the shortened string.
        If chars < StringToPrint.Length Then
            StringToPrint = StringToPrint.Substring(chars)
            e.HasMorePages = True
        Else
            e.HasMorePages = False
        End If
    End Sub
    ''' <summary>
    ''' StringToPrint is refilled from the RichTextBox before each print because paging consumes it.
    ''' Nothing happens while the parameters are not loaded.
    ''' </summary>
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Dim printDialog1 As New PrintDialog()
        printDialog1.Document = Me.PrintDocument1
        If EE_Loaded Then
            StringToPrint = RichTextBox1.Text
            If printDialog1.ShowDialog() = DialogResult.OK Then
                PrintDocument1.Print()
            End If
        End If
    End Sub
End Class
