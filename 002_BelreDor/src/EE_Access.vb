''' <summary>
''' Provides a form for direct EEPROM access by building text commands and passing them to
''' SendComandToTxQueue: "mr,&lt;address&gt;" reads a location and
''' "mw,&lt;address&gt;,&lt;value&gt;" writes one. Reads can be started from the Read button, the
''' Enter key or a click on the address control. Writes come from the Write button or the Enter key
''' in the value box. The write controls in GroupBox2 stay disabled until the user ticks CheckBox1
''' and accepts a warning dialog, so the checkbox state and the group's Enabled state are kept in
''' step by every handler.
''' </summary>
Public Class EE_Access
    Public EE_Access_Active As Boolean = False
    Private Sub EE_Access_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Each time the form loads, direct writes start locked: the confirmation box is cleared
        ' and the write group is disabled until the user confirms again.
        CheckBox1.Checked = False
        GroupBox2.Enabled = False
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        EE_Access_Active = False
        CheckBox1.Checked = False
        GroupBox2.Enabled = False
        Me.Close()
    End Sub
    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        ' Reads accept addresses below 120; for example 57 sends the command text "mr,57", while
        ' 120 shows the range message instead.
        If numAddress.Value < 120 Then
            SendComandToTxQueue("mr," & numAddress.Value)
        Else
            MessageBox.Show("EE Address Value is out of the range [0-119]: " & numAddress.Value & vbCrLf _
               & "Please correct EE Address and try again!")
        End If

    End Sub
    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        Dim msg_txt As String
        Dim style_txt As MsgBoxStyle
        Dim title_txt As String
        Dim response As MsgBoxResult
        msg_txt = "WARNING: Proceeding with this may cause loosing of the device original Calibration Parameters and Setting!" _
                 & vbCrLf & "Do You Want Open Direct Write Access to EEPROM Memory?"
        ' DefaultButton2 makes Cancel the default button, so pressing Enter on the warning
        ' declines write access.
        style_txt = MsgBoxStyle.OkCancel + MsgBoxStyle.Information + MsgBoxStyle.DefaultButton2
        title_txt = "Click [OK] to Proceed, [Cancel] to Quit"
        ' The warning appears only when the box becomes checked; unchecking goes straight to
        ' disabling the write group.
        If CheckBox1.Checked Then
            response = MsgBox(msg_txt, style_txt, title_txt)
            If response = MsgBoxResult.Ok Then   ' User chose Yes.
                GroupBox2.Enabled = True

            Else
                ' Clearing the box here raises CheckedChanged again, which takes the Else branch
                ' and disables the group once more.
                CheckBox1.Checked = False  ' User chose No.
                GroupBox2.Enabled = False
            End If
        Else
            GroupBox2.Enabled = False
        End If
    End Sub
    Private Sub numAddress_KeyPress(sender As Object, e As KeyPressEventArgs) Handles numAddress.KeyPress
        Dim ch As Integer = Asc(e.KeyChar)
        ' Digits and backspace pass through unchanged. Enter (13) sends a read for the current
        ' value, and any other key sets ch to 0 so the key is swallowed below; typing "x", for
        ' example, is suppressed.
        If Not IsNumeric(Chr(ch)) And ch <> 8 Then  '8 is backspace
            If ch = 13 Then
                If numAddress.Value >= 0 And numAddress.Value < 120 Then
                    SendComandToTxQueue("mr," & numAddress.Value)
                Else
                    MessageBox.Show("EE Address Value is out of the range [0-119]: " & numAddress.Value & vbCrLf _
                            & "Please correct EE Address and try again!")
                End If
            Else
                ch = 0
            End If
        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub btnWrite_Click(sender As Object, e As EventArgs) Handles btnWrite.Click
        ' Writes are limited to addresses 40 to 119, a narrower range than reads: 39 is rejected
        ' and 40 is accepted.
        If numAddWrite.Value > 39 And numAddWrite.Value < 120 Then
            If Len(txtWriteVal.Text) > 0 Then
                ' The value text goes into the command with no check except that it is non-empty;
                ' address 45 with text 12 gives "mw,45,12".
                SendComandToTxQueue("mw," & numAddWrite.Value & "," & txtWriteVal.Text)
            Else
                MessageBox.Show("Argument Value can not be empty! Not Valid Value: " & txtWriteVal.Text & vbCrLf _
                   & "Please correct Argument Value and try again!")
            End If
        Else
            MessageBox.Show("EE Address Value is out of the range [40 - 119]: " & numAddWrite.Value & vbCrLf _
                & "Please correct EE Address and try again!")
        End If
    End Sub
    Private Sub txtWriteVal_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtWriteVal.KeyPress
        Dim ch As Integer = Asc(e.KeyChar)
        ' Enter in the value box runs the same checks and sends the same write as the Write
        ' button.
        If ch = 13 Then
            If numAddWrite.Value > 39 And numAddWrite.Value < 120 Then
                If Len(txtWriteVal.Text) > 0 Then
                    SendComandToTxQueue("mw," & numAddWrite.Value & "," & txtWriteVal.Text)
                Else
                    MessageBox.Show("Argument Value can not be empty! Not Valid Value: " & txtWriteVal.Text & vbCrLf _
                        & "Please correct Argument Value and try again!")
                End If
            Else

                MessageBox.Show("EE Address Value is out of the range [40 - 119]: " & numAddWrite.Value & vbCrLf _
                    & "Please correct EE Address and try again!")
            End If

        End If
        If ch = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub numAddress_Click(sender As Object, e As EventArgs) Handles numAddress.Click
        ' Clicking the address control also sends a read of its current value, with the same 0 to
        ' 119 check as the Enter key.
        If numAddress.Value >= 0 And numAddress.Value < 120 Then
            SendComandToTxQueue("mr," & numAddress.Value)
        Else
            MessageBox.Show("EE Address Value is out of the range [0-119] " & numAddress.Value & vbCrLf _
                            & "Please correct EE Address and try again!")
        End If
    End Sub

End Class
