''' <summary>
''' Shows an alarm log file (*.DAL) that MainForm writes through ALsw: one record per line,
''' "date time[TAB] Event: [TAB]value", or "Device: N[TAB]date time[TAB] Event: [TAB]value" when
''' all devices are logged.
''' </summary>
Public Class EL_FromFile

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fileDialog As New OpenFileDialog()
        fileDialog.Filter = "DPM Alarm Log Files (*.DAL)|*.dal|All Files (*.*)|*.*"
        fileDialog.FilterIndex = 1
        fileDialog.RestoreDirectory = True
        If fileDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Try
                If LoadAlarmLog(fileDialog.FileName) = 0 Then
                    MessageBox.Show("No alarm log records found in: " & fileDialog.FileName, "System Monitor")
                End If
            Catch Ex As Exception
                MessageBox.Show("Cannot read alarm log file from disk. Original error: " & Ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills the grid with the records of the file and returns how many there are. Lines that are
    ''' not alarm records (another field count, or an event field not ending in ':') are skipped.
    ''' </summary>
    Friend Function LoadAlarmLog(ByVal FileName As String) As Integer
        Dim Fields() As String
        Dim Device As String
        DataGridView1.Rows.Clear()
        For Each LogLine As String In System.IO.File.ReadAllLines(FileName)
            Fields = LogLine.Split(ControlChars.Tab)
            Device = ""
            If Fields.Length = 4 AndAlso Fields(0).StartsWith("Device:") Then
                Device = Fields(0).Substring(7).Trim()
                Fields = New String() {Fields(1), Fields(2), Fields(3)}
            End If
            If Fields.Length = 3 AndAlso Fields(1).Trim().EndsWith(":") Then
                DataGridView1.Rows.Add(Device, Fields(0), Fields(1).Trim().TrimEnd(":"c), Fields(2))
            End If
        Next
        Me.Text = "Alarm Log: " & FileName
        Return DataGridView1.Rows.Count
    End Function
End Class
