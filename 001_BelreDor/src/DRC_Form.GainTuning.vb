Partial Public Class DRC_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Values the restore buttons write back to both the boxes and the device, one per K/G field.
    ''' </summary>
    Friend K0F_Hold As String, K1F_Hold As String, G0F_Hold As String, G1F_Hold As String, K2F_Hold As String, G2F_Hold As String
    ''' <summary>
    ''' Over-limit peak and time readings; they choose the bucket and the step size for the gain
    ''' suggestions.
    ''' </summary>
    Friend MaxOverLimitPFS_Current As Double, MinOverLimitPFS_Current As Double, MaxOverLimitTime_Current As Integer, MinOverLimitTime_Current As Integer
    ''' <summary>
    ''' Outputs of DecreaseCurrentGain and IncreaseCurrentGain.
    ''' </summary>
    Friend strNewK0 As String, dbNewGain As Double
    ''' <summary>
    ''' labels and lblData are declared with upper bound 6, so each holds seven Label slots, indexes
    ''' 0 to 6. Each slot starts as Nothing until a Label is assigned to it.
    ''' </summary>
    Private labels(6) As Label
    Friend lblData(6) As Label
    Private FormCompLoaded As Boolean
    ''' <summary>
    ''' None of these Boolean fields has an initialiser, so each starts as False until some code
    ''' sets it.
    ''' </summary>
    Friend ReadyToReadEE As Boolean, blDRC_Running As Boolean, blDRC_AUTO As Boolean, blDRConHold As Boolean
    Friend blDRC_GotToTheEnd As Boolean, blAT_Success As Boolean
    Private DRC_AT_Run_Counter As Integer
    Friend AT_RunNumFailedPoints As Integer
    Friend DifMax As Double, DifMin As Double
    Friend Find As Integer
    Friend MaxSpan As Integer
    ''' <summary>
    ''' Flow has upper bound 181, so it holds 182 Double entries, indexes 0 to 181, each starting at
    ''' 0.
    ''' </summary>
    Friend Flow(181) As Double
    ''' <summary>
    ''' Only these two colour fields are given starting values: colorNormal is black and
    ''' colorOutRange is red.
    ''' </summary>
    Friend colorNormal As Color = Color.Black, colorOutRange As Color = Color.Red
    Friend ibookmark As Integer
    ''' <summary>
    ''' Button2, Button4 and Button6, and Button8 through them, put these back into txtK0/txtG0,
    ''' txtK1/txtG1 and txtK2/txtG2 and send them with numbers 222 to 227. Being Strings, they go
    ''' out exactly as stored. One still Nothing shows as an empty box, and its command ends right
    ''' after the comma.
    ''' </summary>
    Friend K0_Hold As String, K1_Hold As String, G0_Hold As String, G1_Hold As String, K2_Hold As String, G2_Hold As String
    Friend K0_Last As Double, G0_Last As Double
    Friend MaxOverLimitPFS_Last As Double, MinOverLimitPFS_Last As Double, MaxOverLimitTime_Last As Integer, MinOverLimitTime_Last As Integer

    ''' <summary>
    ''' These two boxes are WithEvents so that the Handles clauses of txtG1_KeyPress and
    ''' txtK1_KeyPress can attach to them. txtG1 is also the only input that DecreaseCurrentGain and
    ''' IncreaseCurrentGain read for the gain.
    ''' </summary>
    Friend WithEvents txtG1 As System.Windows.Forms.TextBox
    Friend WithEvents txtK1 As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Suggests a lower G1 from the largest over-limit reading. The longer MaxOverLimitTime_Current
    ''' is, the smaller the cut and the closer strNewK0 gets to 1. Results are only stored in
    ''' strNewK0 and dbNewGain; nothing is sent from here.
    ''' </summary>
    Private Sub DecreaseCurrentGain()
        ' Buckets are inclusive upper bounds (5, 10, 15, 20, then anything above) tested in order,
        ' so the first match wins.
        If MaxOverLimitTime_Current <= 5 Then
            ' strNewK0 is fixed text for each bucket. It rises by 0.005 over the first four
            ' buckets ("0.9800" to "0.9950"), then by 0.0025 to "0.9975" above 20.
            strNewK0 = "0.9800"
            ' The bands compare the absolute value, so a reading of -3.5 lands in the same band as
            ' +3.5. The bands are: below 3; from 3 up to but not including 4; and 4 or more.
            If System.Math.Abs(MaxOverLimitPFS_Current) < 3 Then
                ' Example: G1 = 2.0 with |MaxOverLimitPFS_Current| = 2.5 gives 2.0 - 0.4 = 1.6 and
                ' strNewK0 "0.9800".
                dbNewGain = Val(txtG1.Text) - (Val(txtG1.Text) * (0.2))
            ElseIf System.Math.Abs(MaxOverLimitPFS_Current) < 4 Then
                ' A reading from 3 to just under 4 halves G1 in this bucket. G1 = 2.0 gives 2.0 -
                ' 1.0 = 1.0.
                dbNewGain = Val(txtG1.Text) - (Val(txtG1.Text) * (0.5))
            Else
                ' G1 minus G1 times 1 is 0 for any G1 Val can return, so the 0.25 fallback below
                ' replaces it. A reading of 4 or more in this bucket therefore always suggests
                ' 0.25, whatever G1 is.
                dbNewGain = Val(txtG1.Text) - (Val(txtG1.Text) * (1))
            End If
            ' Only this bucket falls back to 0.25. That value is nonzero, so the 0.125 check at
            ' the end never replaces it.
            If dbNewGain = 0 Then
                ' This also catches a G1 of 0 in the two lower bands, so any zero result in this
                ' bucket ends at 0.25.
                dbNewGain = 0.25
            End If
        ElseIf MaxOverLimitTime_Current <= 10 Then
            ' MaxOverLimitTime_Current is an Integer, so this bucket covers 6 to 10. The first
            ' bucket also takes 0 and any negative time.
            strNewK0 = "0.9850"
            If System.Math.Abs(MaxOverLimitPFS_Current) < 3 Then
                ' Cuts here are half those of the first bucket: 10%, 25% and 50% against 20%, 50%
                ' and 100%. G1 = 2.0 with |reading| = 3.5 gives 2.0 - 0.5 = 1.5 and strNewK0
                ' "0.9850".
                dbNewGain = Val(txtG1.Text) - (Val(txtG1.Text) * (0.1))
            ElseIf System.Math.Abs(MaxOverLimitPFS_Current) < 4 Then
                dbNewGain = Val(txtG1.Text) - (Val(txtG1.Text) * (0.25))
            Else
                dbNewGain = Val(txtG1.Text) - (Val(txtG1.Text) * (0.5))
            End If
        ElseIf MaxOverLimitTime_Current <= 15 Then
            strNewK0 = "0.9900"
            If System.Math.Abs(MaxOverLimitPFS_Current) < 3 Then
                ' Example: G1 = 4.0 with |reading| = 1 gives 4.0 - 0.2 = 3.8 and strNewK0
                ' "0.9900". Times 11 to 15 land here.
                dbNewGain = Val(txtG1.Text) - (Val(txtG1.Text) * (0.05))
            ElseIf System.Math.Abs(MaxOverLimitPFS_Current) < 4 Then
                dbNewGain = Val(txtG1.Text) - (Val(txtG1.Text) * (0.1))
            Else
                dbNewGain = Val(txtG1.Text) - (Val(txtG1.Text) * (0.25))
            End If
        ElseIf MaxOverLimitTime_Current <= 20 Then
            ' Times 16 to 20 land here, with cuts of 2.5%, 5% and 10%.
            strNewK0 = "0.9950"
            If System.Math.Abs(MaxOverLimitPFS_Current) < 3 Then
                ' Example: G1 = 4.0 with |reading| = 2 gives 4.0 - 0.1 = 3.9.
                dbNewGain = Val(txtG1.Text) - (Val(txtG1.Text) * (0.025))
            ElseIf System.Math.Abs(MaxOverLimitPFS_Current) < 4 Then
                dbNewGain = Val(txtG1.Text) - (Val(txtG1.Text) * (0.05))
            Else
                dbNewGain = Val(txtG1.Text) - (Val(txtG1.Text) * (0.1))
            End If
        Else
            ' Above 20 the cuts are the smallest, from 1% to 5%.
            If System.Math.Abs(MaxOverLimitPFS_Current) < 3 Then
                ' Example: time 30, G1 = 2.0 and |reading| = 5 give 2.0 - 0.1 = 1.9, since 5 is in
                ' the 4-or-more band.
                dbNewGain = Val(txtG1.Text) - (Val(txtG1.Text) * (0.01))
            ElseIf System.Math.Abs(MaxOverLimitPFS_Current) < 4 Then
                dbNewGain = Val(txtG1.Text) - (Val(txtG1.Text) * (0.025))
            Else
                dbNewGain = Val(txtG1.Text) - (Val(txtG1.Text) * (0.05))
            End If
            ' Only this bucket sets strNewK0 after the gain. The order makes no difference, since
            ' neither step reads the other.
            strNewK0 = "0.9975"
        End If
        ' Above 5, a zero result comes only from a G1 of zero, and Val also returns 0 for text that
        ' does not start with a number. In the buckets above 5, a fixed 0.125 is used instead.
        If dbNewGain = 0 Then
            ' Example: txtG1 holding "abc" makes Val return 0, so every band gives 0. A bucket
            ' above 5 then ends at 0.125 with that bucket's strNewK0. A negative G1 gives a
            ' nonzero result and is kept as computed.
            dbNewGain = 0.125
        End If
    End Sub
    ''' <summary>
    ''' Mirror of DecreaseCurrentGain for under-limit readings. It is driven by
    ''' MinOverLimitTime_Current and MinOverLimitPFS_Current and uses the same strNewK0 for each
    ''' bucket.
    ''' </summary>
    Private Sub IncreaseCurrentGain()
        ' The buckets match DecreaseCurrentGain, but the zero test on G1 comes before the
        ' arithmetic instead of after it. A nonzero G1 times 1 plus a positive percentage stays
        ' nonzero, so no path here ends at zero.
        If MinOverLimitTime_Current <= 5 Then
            strNewK0 = "0.9800"
            ' A percentage of zero stays zero, so a zero G1 gets a fixed starting gain instead.
            ' That gain shrinks as the time bucket grows: 0.25, 0.2, 0.15, 0.1, 0.075.
            If Val(txtG1.Text) = 0 Then
                ' Val of empty or non-numeric text is also 0, so an empty box takes this fixed
                ' 0.25 as well.
                dbNewGain = 0.25
            Else
                If System.Math.Abs(MinOverLimitPFS_Current) < 3 Then
                    ' Example: G1 = 0.5 with |reading| = 2 gives 0.5 + 0.1 = 0.6 and strNewK0
                    ' "0.9800".
                    dbNewGain = Val(txtG1.Text) + (Val(txtG1.Text) * (0.2))
                ElseIf System.Math.Abs(MinOverLimitPFS_Current) < 4 Then
                    dbNewGain = Val(txtG1.Text) + (Val(txtG1.Text) * (0.5))
                Else
                    ' A reading of 4 or more doubles G1 in this bucket. G1 = 1.5 gives 3.0.
                    dbNewGain = Val(txtG1.Text) + (Val(txtG1.Text) * (1))
                End If
            End If
        ElseIf MinOverLimitTime_Current <= 10 Then
            strNewK0 = "0.9850"
            If Val(txtG1.Text) = 0 Then
                dbNewGain = 0.2
            Else
                If System.Math.Abs(MinOverLimitPFS_Current) < 3 Then
                    dbNewGain = Val(txtG1.Text) + (Val(txtG1.Text) * (0.1))
                ElseIf System.Math.Abs(MinOverLimitPFS_Current) < 4 Then
                    ' Example: G1 = 2.0 with |reading| = 3 gives 2.0 + 0.5 = 2.5. A reading of 3
                    ' is not below 3, so it takes the middle band.
                    dbNewGain = Val(txtG1.Text) + (Val(txtG1.Text) * (0.25))
                Else
                    dbNewGain = Val(txtG1.Text) + (Val(txtG1.Text) * (0.5))
                End If
            End If
        ElseIf MinOverLimitTime_Current <= 15 Then
            strNewK0 = "0.9900"
            If Val(txtG1.Text) = 0 Then
                ' Times 11 to 15 with a zero G1 get 0.15, the third step in the fallback series.
                dbNewGain = 0.15
            Else
                If System.Math.Abs(MinOverLimitPFS_Current) < 3 Then
                    ' Example: G1 = 1.0 with |MinOverLimitPFS_Current| = 2 gives 1.0 + 0.05 = 1.05
                    ' and strNewK0 "0.9900".
                    dbNewGain = Val(txtG1.Text) + (Val(txtG1.Text) * (0.05))
                ElseIf System.Math.Abs(MinOverLimitPFS_Current) < 4 Then
                    dbNewGain = Val(txtG1.Text) + (Val(txtG1.Text) * (0.1))
                Else
                    dbNewGain = Val(txtG1.Text) + (Val(txtG1.Text) * (0.25))
                End If
            End If
        ElseIf MinOverLimitTime_Current <= 20 Then
            strNewK0 = "0.9950"
            If Val(txtG1.Text) = 0 Then
                dbNewGain = 0.1
            Else
                If System.Math.Abs(MinOverLimitPFS_Current) < 3 Then
                    dbNewGain = Val(txtG1.Text) + (Val(txtG1.Text) * (0.025))
                ElseIf System.Math.Abs(MinOverLimitPFS_Current) < 4 Then
                    dbNewGain = Val(txtG1.Text) + (Val(txtG1.Text) * (0.05))
                Else
                    ' Example: G1 = 1.0 with |reading| = 4 gives 1.0 + 0.1 = 1.1 and strNewK0
                    ' "0.9950".
                    dbNewGain = Val(txtG1.Text) + (Val(txtG1.Text) * (0.1))
                End If
            End If
        Else
            ' Times of 21 and up land here. strNewK0 is the same text as in the matching bucket of
            ' DecreaseCurrentGain.
            strNewK0 = "0.9975"
            If Val(txtG1.Text) = 0 Then
                dbNewGain = 0.075
            Else
                If System.Math.Abs(MinOverLimitPFS_Current) < 3 Then
                    dbNewGain = Val(txtG1.Text) + (Val(txtG1.Text) * (0.01))
                ElseIf System.Math.Abs(MinOverLimitPFS_Current) < 4 Then
                    dbNewGain = Val(txtG1.Text) + (Val(txtG1.Text) * (0.025))
                Else
                    ' Example: G1 = 2.0 with |reading| = 6 gives 2.0 + 0.1 = 2.1.
                    dbNewGain = Val(txtG1.Text) + (Val(txtG1.Text) * (0.05))
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Asc turns the KeyChar into a code, and Chr turns that code back into a one-character string
    ''' for IsNumeric. The three tests are joined with And rather than AndAlso, so all of them are
    ''' evaluated on every key.
    ''' </summary>
    Private Sub txtK1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtK1.KeyPress
        ' Digits, backspace (8) and period (46) reach the box unchanged. Enter (13) sends the
        ' current text, and any other key is swallowed.
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        'Accept numbers, backspace, period
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            ' Enter only reaches this test because it fails the digit check. Any other rejected
            ' key falls to the Else and is cancelled.
            If KeyAscii = 13 Then
                ' Bounds are inclusive. The check is made on Val of the text, but the raw box text
                ' is what goes into the "mw,223," command.
                If Val(txtK1.Text) >= 0 And Val(txtK1.Text) <= 1.0 Then
                    ' K1 goes out with "mw,223,", between K0's 222 and K2's 224. Example: ".5"
                    ' passes, because Val gives 0.5, and is queued as "mw,223,.5".
                    ComPorts.SendComandToTxQueue("mw,223," & txtK1.Text)
                Else
                    ' When the value is out of range, the text stays in the box and nothing is
                    ' queued. "1.5" shows this message, with the text as typed.
                    MessageBox.Show("DRC K1 Value is out of the range [0-1.0]: " & txtK1.Text & vbNewLine & "Please correct K1 settings and try again!")
                End If
            Else
                'Cancel the non-number
                KeyAscii = 0
            End If
        End If
        ' KeyAscii is 0 only for rejected keys. Enter keeps 13, so it is not marked handled.
        If KeyAscii = 0 Then
            ' Marking the event handled stops the TextBox from inserting the rejected character.
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' This has the same structure as txtK1_KeyPress. G1 goes out with "mw,226,", and the upper
    ''' bound is 10.0 instead of 1.0.
    ''' </summary>
    Private Sub txtG1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtG1.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        'Accept numbers, backspace, period
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            If KeyAscii = 13 Then
                ' G values allow the range 0 to 10.0 and K values 0 to 1.0. The same handler
                ' pattern repeats for every field, each with its own register number.
                If Val(txtG1.Text) >= 0 And Val(txtG1.Text) <= 10.0 Then
                    ' Example: "10" passes because the upper bound is inclusive, and queues
                    ' "mw,226,10". "10.5" shows the message instead.
                    ComPorts.SendComandToTxQueue("mw,226," & txtG1.Text)
                Else
                    MessageBox.Show("DRC G1 Value is out of the range [0-10.0]: " & txtG1.Text & vbNewLine & "Please correct G1 settings and try again!")
                End If
            Else
                'Cancel the non-number
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' This has the same structure as txtK1_KeyPress, with range 0 to 1.0. Only the box and the
    ''' "mw,228," prefix differ.
    ''' </summary>
    Private Sub txtK0F_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtK0F.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        'Accept numbers, backspace, period
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            If KeyAscii = 13 Then
                ' Example: "0" passes because the lower bound is inclusive, and queues "mw,228,0".
                If Val(txtK0F.Text) >= 0 And Val(txtK0F.Text) <= 1.0 Then
                    ComPorts.SendComandToTxQueue("mw,228," & txtK0F.Text)
                Else
                    MessageBox.Show("DRC K0F Value is out of the range [0-1.0]: " & txtK0F.Text & vbNewLine & "Please correct K0F settings and try again!")
                End If
            Else
                'Cancel the non-number
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' G0F accepts 0 to 10.0 and goes out with "mw,231,".
    ''' </summary>
    Private Sub txtG0F_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtG0F.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        'Accept numbers, backspace, period
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            If KeyAscii = 13 Then
                If Val(txtG0F.Text) >= 0 And Val(txtG0F.Text) <= 10.0 Then
                    ComPorts.SendComandToTxQueue("mw,231," & txtG0F.Text)
                Else
                    MessageBox.Show("DRC G0F Value is out of the range [0-10.0]: " & txtG0F.Text & vbNewLine & "Please correct G0F settings and try again!")
                End If
            Else
                'Cancel the non-number
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The box is set before the send because the command is built from the box text, which keeps
    ''' the display and the device value the same. Each K/G pair is written together: K0F/G0F are
    ''' 228/231, K1F/G1F 229/232 and K2F/G2F 230/233.
    ''' </summary>
    Private Sub Button1F_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1F.Click
        ' "0.0" is the text that is sent, so the queued commands are "mw,228,0.0" and then
        ' "mw,231,0.0".
        txtK0F.Text = "0.0"
        txtG0F.Text = "0.0"
        ' The K command is queued before the G command in every Clear and Restore button.
        ComPorts.SendComandToTxQueue("mw,228," & txtK0F.Text)
        ComPorts.SendComandToTxQueue("mw,231," & txtG0F.Text)
    End Sub
    Private Sub Button2F_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2F.Click
        ' Restored values are sent without the range check that the KeyPress handlers apply.
        txtK0F.Text = K0F_Hold
        ' If K0F_Hold or G0F_Hold was never assigned, the box is emptied and the command ends
        ' right after the comma.
        txtG0F.Text = G0F_Hold
        ComPorts.SendComandToTxQueue("mw,228," & txtK0F.Text)
        ComPorts.SendComandToTxQueue("mw,231," & txtG0F.Text)
    End Sub
    ''' <summary>
    ''' This clears the K1F/G1F pair in the same way as Button1F.
    ''' </summary>
    Private Sub Button3F_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3F.Click
        txtK1F.Text = "0.0"
        txtG1F.Text = "0.0"
        ComPorts.SendComandToTxQueue("mw,229," & txtK1F.Text)
        ComPorts.SendComandToTxQueue("mw,232," & txtG1F.Text)
    End Sub
    ''' <summary>
    ''' This restores K1F_Hold and G1F_Hold into their boxes and sends them with 229 and 232.
    ''' </summary>
    Private Sub Button4F_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4F.Click
        txtK1F.Text = K1F_Hold
        txtG1F.Text = G1F_Hold
        ComPorts.SendComandToTxQueue("mw,229," & txtK1F.Text)
        ComPorts.SendComandToTxQueue("mw,232," & txtG1F.Text)
    End Sub
    ''' <summary>
    ''' This clears the K2F/G2F pair in the same way as Button1F.
    ''' </summary>
    Private Sub Button5F_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5F.Click
        txtK2F.Text = "0.0"
        txtG2F.Text = "0.0"
        ComPorts.SendComandToTxQueue("mw,230," & txtK2F.Text)
        ComPorts.SendComandToTxQueue("mw,233," & txtG2F.Text)
    End Sub
    ''' <summary>
    ''' This restores K2F_Hold and G2F_Hold and sends them with 230 and 233.
    ''' </summary>
    Private Sub Button6F_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6F.Click
        txtK2F.Text = K2F_Hold
        txtG2F.Text = G2F_Hold
        ComPorts.SendComandToTxQueue("mw,230," & txtK2F.Text)
        ComPorts.SendComandToTxQueue("mw,233," & txtG2F.Text)
    End Sub
    ''' <summary>
    ''' K1F accepts 0 to 1.0 and goes out with "mw,229,".
    ''' </summary>
    Private Sub txtK1F_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtK1F.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        'Accept numbers, backspace, period
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            If KeyAscii = 13 Then
                If Val(txtK1F.Text) >= 0 And Val(txtK1F.Text) <= 1.0 Then
                    ComPorts.SendComandToTxQueue("mw,229," & txtK1F.Text)
                Else
                    MessageBox.Show("DRC K1F Value is out of the range [0-1.0]: " & txtK1F.Text & vbNewLine & "Please correct K1F settings and try again!")
                End If
            Else
                'Cancel the non-number
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' G1F accepts 0 to 10.0 and goes out with "mw,232,".
    ''' </summary>
    Private Sub txtG1F_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtG1F.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        'Accept numbers, backspace, period
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            If KeyAscii = 13 Then
                If Val(txtG1F.Text) >= 0 And Val(txtG1F.Text) <= 10.0 Then
                    ComPorts.SendComandToTxQueue("mw,232," & txtG1F.Text)
                Else
                    MessageBox.Show("DRC G1F Value is out of the range [0-10.0]: " & txtG1F.Text & vbNewLine & "Please correct G1F settings and try again!")
                End If
            Else
                'Cancel the non-number
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' K2F accepts 0 to 1.0 and goes out with "mw,230,".
    ''' </summary>
    Private Sub txtK2F_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtK2F.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        'Accept numbers, backspace, period
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            If KeyAscii = 13 Then
                If Val(txtK2F.Text) >= 0 And Val(txtK2F.Text) <= 1.0 Then
                    ComPorts.SendComandToTxQueue("mw,230," & txtK2F.Text)
                Else
                    MessageBox.Show("DRC K2F Value is out of the range [0-1.0]: " & txtK2F.Text & vbNewLine & "Please correct K2F settings and try again!")
                End If
            Else
                'Cancel the non-number
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' G2F accepts 0 to 10.0 and goes out with "mw,233,".
    ''' </summary>
    Private Sub txtG2F_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtG2F.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        'Accept numbers, backspace, period
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            If KeyAscii = 13 Then
                If Val(txtG2F.Text) >= 0 And Val(txtG2F.Text) <= 10.0 Then
                    ComPorts.SendComandToTxQueue("mw,233," & txtG2F.Text)
                Else
                    MessageBox.Show("DRC G2F Value is out of the range [0-10.0]: " & txtG2F.Text & vbNewLine & "Please correct G2F settings and try again!")
                End If
            Else
                'Cancel the non-number
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The main fields use 222 to 224 for K0 to K2 and 225 to 227 for G0 to G2. K0 accepts 0 to 1.0
    ''' and goes out with "mw,222,".
    ''' </summary>
    Private Sub txtK0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtK0.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        'Accept numbers, backspace, period
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            If KeyAscii = 13 Then
                If Val(txtK0.Text) >= 0 And Val(txtK0.Text) <= 1.0 Then
                    ComPorts.SendComandToTxQueue("mw,222," & txtK0.Text)
                Else
                    MessageBox.Show("DRC K0 Value is out of the range [0-1.0]: " & txtK0.Text & vbNewLine & "Please correct K0 settings and try again!")
                End If
            Else
                'Cancel the non-number
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' G0 accepts 0 to 10.0 and goes out with "mw,225,".
    ''' </summary>
    Private Sub txtG0_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtG0.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        'Accept numbers, backspace, period
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            If KeyAscii = 13 Then
                If Val(txtG0.Text) >= 0 And Val(txtG0.Text) <= 10.0 Then
                    ComPorts.SendComandToTxQueue("mw,225," & txtG0.Text)
                Else
                    MessageBox.Show("DRC G0 Value is out of the range [0-10.0]: " & txtG0.Text & vbNewLine & "Please correct G0 settings and try again!")
                End If
            Else
                'Cancel the non-number
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' K2 accepts 0 to 1.0 and goes out with "mw,224,".
    ''' </summary>
    Private Sub txtK2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtK2.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        'Accept numbers, backspace, period
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            If KeyAscii = 13 Then
                If Val(txtK2.Text) >= 0 And Val(txtK2.Text) <= 1.0 Then
                    ComPorts.SendComandToTxQueue("mw,224," & txtK2.Text)
                Else
                    MessageBox.Show("DRC K2 Value is out of the range [0-1.0]: " & txtK2.Text & vbNewLine & "Please correct K2 settings and try again!")
                End If
            Else
                'Cancel the non-number
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' G2 accepts 0 to 10.0 and goes out with "mw,227,".
    ''' </summary>
    Private Sub txtG2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtG2.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        'Accept numbers, backspace, period
        If Not IsNumeric(Chr(KeyAscii)) And Not KeyAscii = 8 And Not KeyAscii = 46 Then
            If KeyAscii = 13 Then
                If Val(txtG2.Text) >= 0 And Val(txtG2.Text) <= 10.0 Then
                    ComPorts.SendComandToTxQueue("mw,227," & txtG2.Text)
                Else
                    MessageBox.Show("DRC G2 Value is out of the range [0-10.0]: " & txtG2.Text & vbNewLine & "Please correct G2 settings and try again!")
                End If
            Else
                'Cancel the non-number
                KeyAscii = 0
            End If
        End If
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' This clears the main K0/G0 pair to "0.0" and sends it with 222 and 225, in the same way as
    ''' Button1F does for its pair.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        txtK0.Text = "0.0"
        txtG0.Text = "0.0"
        ComPorts.SendComandToTxQueue("mw,222," & txtK0.Text)
        ComPorts.SendComandToTxQueue("mw,225," & txtG0.Text)
    End Sub
    ''' <summary>
    ''' This restores K0_Hold and G0_Hold into their boxes and sends them with 222 and 225.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        txtK0.Text = K0_Hold
        txtG0.Text = G0_Hold
        ComPorts.SendComandToTxQueue("mw,222," & txtK0.Text)
        ComPorts.SendComandToTxQueue("mw,225," & txtG0.Text)
    End Sub
    ''' <summary>
    ''' This clears K1/G1 and sends them with 223 and 226. After this, txtG1 reads as 0, so
    ''' IncreaseCurrentGain would take its fixed fallback gain.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        txtK1.Text = "0.0"
        txtG1.Text = "0.0"
        ComPorts.SendComandToTxQueue("mw,223," & txtK1.Text)
        ComPorts.SendComandToTxQueue("mw,226," & txtG1.Text)
    End Sub
    ''' <summary>
    ''' This restores K1_Hold and G1_Hold and sends them with 223 and 226.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        txtK1.Text = K1_Hold
        txtG1.Text = G1_Hold
        ComPorts.SendComandToTxQueue("mw,223," & txtK1.Text)
        ComPorts.SendComandToTxQueue("mw,226," & txtG1.Text)
    End Sub
    ''' <summary>
    ''' This clears K2/G2 and sends them with 224 and 227.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        txtK2.Text = "0.0"
        txtG2.Text = "0.0"
        ComPorts.SendComandToTxQueue("mw,224," & txtK2.Text)
        ComPorts.SendComandToTxQueue("mw,227," & txtG2.Text)
    End Sub
    ''' <summary>
    ''' This restores K2_Hold and G2_Hold and sends them with 224 and 227.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        txtK2.Text = K2_Hold
        txtG2.Text = G2_Hold
        ComPorts.SendComandToTxQueue("mw,224," & txtK2.Text)
        ComPorts.SendComandToTxQueue("mw,227," & txtG2.Text)
    End Sub
    ' Clear All and Restore All do what the Clear and Restore buttons of every group do.
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Each main pair is followed by its F pair, so twelve commands are queued in this order:
        ' 222, 225, 228, 231, 223, 226, 229, 232, 224, 227, 230, 233.
        Button1_Click(sender, e) : Button1F_Click(sender, e)
        Button3_Click(sender, e) : Button3F_Click(sender, e)
        Button5_Click(sender, e) : Button5F_Click(sender, e)
    End Sub
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        ' The queue order matches Button7, but with the Hold values. Each box is set just before
        ' its own send.
        Button2_Click(sender, e) : Button2F_Click(sender, e)
        Button4_Click(sender, e) : Button4F_Click(sender, e)
        Button6_Click(sender, e) : Button6F_Click(sender, e)
    End Sub
    Private Sub btnPrintForm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintForm.Click
        ' PrintForm1 prints the form's client area only, without the title bar and borders.
        PrintForm1.Print(Me, Microsoft.VisualBasic.PowerPacks.Printing.PrintForm.PrintOption.ClientAreaOnly)
    End Sub
    ' Prints the chart alone: its picture on one page.
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' The bitmap takes the chart's size at the moment of the click, so the printout matches
        ' the screen at that time.
        Dim chartPicture As New Bitmap(Chart1.Width, Chart1.Height)
        Chart1.DrawToBitmap(chartPicture, New Rectangle(0, 0, Chart1.Width, Chart1.Height))
        Dim chartDocument As New System.Drawing.Printing.PrintDocument
        ' The lambda captures chartPicture. DrawImage with a Point draws the bitmap unscaled from
        ' the top-left corner of the page margins.
        AddHandler chartDocument.PrintPage, Sub(s As Object, pe As System.Drawing.Printing.PrintPageEventArgs) pe.Graphics.DrawImage(chartPicture, pe.MarginBounds.Location)
        Try
            ' PrintDocument prints to the default printer without showing a dialog. Any exception
            ' from printing is shown as a message box instead of being passed on.
            chartDocument.Print()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
