''' <summary>
''' Lets the user view and change a device's flow alarm settings by queueing text commands that
''' start with "fa". On load it shows the execute button, clears the method label and the latch
''' checkbox, sets up the main form's progress bar and queues the "fa,s" and "fa,r" queries. On
''' execute it compares each on-screen value with the cached record at
''' allGiDevices(MainForm.CurDevInd) and queues a command only for values that differ, validating
''' the limit pair first. GetInstance hands out one shared instance.
''' </summary>
Public Class FlowAlarmPanel
    Inherits TaskPanelBase

    Public Shared panelInstance As FlowAlarmPanel

    Private searchResults As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
    Private directory As String
    Private recurse As Boolean
    Private wildCards() As String
    Friend SetUpCompleted As Boolean = False

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Creates the panel only while panelInstance is Nothing; because the field is Public, other
    ''' code can replace or clear it.
    ''' </summary>
    Public Shared Function GetInstance() As FlowAlarmPanel

        ' Re-use the existing instance of this panel, or create a new one.
        If panelInstance Is Nothing Then
            panelInstance = New FlowAlarmPanel()
        End If

        Return panelInstance

    End Function

    Private Sub FlowAlarmPanel_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        Me.SuspendLayout()

        GroupBox2.Text = "Flow Alarm"

        ' Make the execute button visible.
        Me.ExececuteMethodButton.Visible = True
        InitializeUserControls()

        Me.ResumeLayout()
        Me.Update()

        ' The queries are queued after layout resumes and the panel is repainted, and
        ' SetUpCompleted stays False until they are queued.
        UpdateParameters()
        SetUpCompleted = True
    End Sub

    Private Sub InitializeUserControls()

        MethodNameLabel.Text = String.Empty
        MethodNameLabel.Visible = False


        CheckBox3.Checked = False

    End Sub
    Private Sub UpdateParameters()
        MainForm.ProgressBar1.Visible = True
        ' The range is 1 to 3 with a step of 1 and a start of 1, which leaves two steps, the same
        ' as the number of queries queued below.
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 3
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1
        SendComandToTxQueue("fa,s")
        SendComandToTxQueue("fa,r")  'Send Flow Alarm Querry


    End Sub

    Private Sub txtAlarmHFL_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmHFL.KeyPress
        ' retrieve the key
        Dim nKey As Integer = Asc(e.KeyChar)
        ' allow digits, backspace and decimal point only

        If Not IsNumeric(Chr(nKey)) And nKey <> 8 And nKey <> 46 Then
            nKey = 0
        End If
        If nKey = 0 Then
            ' suppress the keystroke 
            e.Handled = True
        End If
    End Sub

    Private Sub txtAlarmLFL_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAlarmLFL.KeyPress
        ' retrieve the key
        Dim nKey As Integer = Asc(e.KeyChar)
        ' allow digits, backspace and decimal point only

        If Not IsNumeric(Chr(nKey)) And nKey <> 8 And nKey <> 46 Then
            nKey = 0
        End If
        If nKey = 0 Then
            ' suppress the keystroke 
            e.Handled = True
        End If
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExececuteMethodButton.Click

        Dim FA_State As String
        Dim HALimit, LALimit As String


        ' The limits are handled first, and a rejected pair exits the whole handler, so none of
        ' the other changed settings are sent.
        If (LimitsChanged() = True) Then
            ' Val reads only the leading number ("12.5x" gives 12.5, an empty field gives 0), and
            ' the invariant culture keeps '.' as the decimal separator in the command on any
            ' locale.
            HALimit = Val(txtAlarmHFL.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            LALimit = Val(txtAlarmLFL.Text).ToString(System.Globalization.CultureInfo.InvariantCulture)
            If (CheckLimits(HALimit, LALimit) = True) Then
                ' Sends the value Val parsed from the text, not the text as typed.
                SendComandToTxQueue(("fa,c," & (HALimit & ("," & LALimit))))
            Else
                Exit Sub
            End If
        End If

        If RadioButton1.Checked = True Then
            FA_State = "E"
        Else : FA_State = "D"

        End If

        ' After a mode change to enabled, "fa,r" is queued so the device reports its flow alarm
        ' state again.
        If allGiDevices(MainForm.CurDevInd).FlowAlarmMode <> FA_State Then
            SendComandToTxQueue(("fa," & FA_State))
            If FA_State = "E" Then
                SendComandToTxQueue("fa,r")  'Send Flow Alarm Querry
            End If
        End If
        ' The cached delay goes through Val, so a cached "5" with the spinner at 5 queues nothing.
        If (NumericUpDown1.Value) <> Val(allGiDevices(MainForm.CurDevInd).FlowAlarmDelay) Then
            SendComandToTxQueue(("fa,a," & (NumericUpDown1.Value)))
        End If

        If (NumericUpDown2.Value) <> Val(allGiDevices(MainForm.CurDevInd).FlowAlarmPoverUpDelay) Then
            SendComandToTxQueue(("fa,p," & (NumericUpDown2.Value)))
        End If


        ' FA_State is reused here and holds the latch flag as "0" or "1".
        If CheckBox3.Checked <> allGiDevices(MainForm.CurDevInd).FlowAlarmLatch Then
            If (CheckBox3.Checked = False) Then
                FA_State = "0"
            Else
                FA_State = "1"
            End If
            SendComandToTxQueue(("fa,l," & FA_State))
        End If

    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        ' Reset does not write the fields directly; it reruns UpdateParameters, which re-queues
        ' both queries and restarts the progress bar.
        UpdateParameters()

    End Sub

    ''' <summary>
    ''' Returns True if either Val-parsed field differs from the cached high or low limit; the two
    ''' are checked independently.
    ''' </summary>
    Private Function LimitsChanged() As Boolean
        Dim HALimit, LALimit As Double
        LimitsChanged = False

        HALimit = Val(txtAlarmHFL.Text)
        LALimit = Val(txtAlarmLFL.Text)

        If HALimit <> allGiDevices(MainForm.CurDevInd).HighFlowAlarmLimit Then
            LimitsChanged = True
        End If
        If LALimit <> allGiDevices(MainForm.CurDevInd).LowFlowAlarmLimit Then
            LimitsChanged = True
        End If
    End Function

    Private Function CheckLimits(ByVal HiLimit As String, ByVal LowLimit As String) As Boolean
        Dim HALimit, LALimit As Double
        CheckLimits = True
        HALimit = Val(HiLimit)
        LALimit = Val(LowLimit)
        ' The high limit must be at most 110, the low limit at most 109.9, and the low strictly
        ' below the high. For example, 111/20 fails the first test, 50/50 fails the second, and
        ' 80/20 passes.
        If ((HALimit > 110.0) Or (LALimit > (109.9))) Then
            MessageBox.Show(("Flow Alarm Limits Values more than 110 %FS: " _
                            & (HiLimit & ("   " _
                            & (LowLimit & vbCrLf & "Please correct settings and try again!")))))
            CheckLimits = False
            Exit Function

        ElseIf LALimit >= HALimit Then
            MessageBox.Show(("Value of the High Alarm Limit has to be more than Values of the Low Alarm Limit: " _
                     & (HiLimit & ("   " _
                     & (LowLimit & vbCrLf & "Please correct settings and try again!")))))
            CheckLimits = False
            Exit Function

        End If
    End Function

End Class
