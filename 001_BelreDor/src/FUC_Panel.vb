''' <summary>
''' A task panel that reads device values and sets a status LED index by queuing text commands
''' through SendComandToTxQueue. GetInstance keeps one shared panel. Loading the panel hides
''' GroupBox4 and the method label, then queues the initial read commands and sets SetUpCompleted.
''' The reset-values button repeats that read. The execute button queues a set command only when the
''' chosen index differs from the current device's MotorStatusRegister, and sizes MainForm's
''' progress bar to the number of commands queued.
''' </summary>
Public Class FUC_Panel
    Inherits TaskPanelBase
    '===================================================================================================
    Public Shared panelInstance As FUC_Panel
    ''' <summary>
    ''' The first call builds the panel, and every later call returns that same object.
    ''' </summary>
    Public Shared Shadows Function GetInstance() As FUC_Panel
        If panelInstance Is Nothing Then
            panelInstance = New FUC_Panel
        End If
        Return panelInstance
        '---------------------------------------------------------------------
    End Function
    '================================================================================================
    Friend SetUpCompleted As Boolean = False
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub FUC_Panel_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.SuspendLayout()
        Me.GroupBox2.Name = "Status LED & Maintenance Timer"
        GroupBox4.Visible = False
        InitializeUserControls()
        Me.ResumeLayout()
        Me.Update()
        Me.UpdateParameters()
        ' The flag turns true only after the initial commands are queued, so anything checking it
        ' during Load still sees False.
        SetUpCompleted = True
    End Sub
    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub
    Private Sub UpdateParameters()
        ' The range of 1 to 3 matches the three commands queued below.
        MainForm.ProgressBar1.Visible = True
        MainForm.ProgressBar1.Minimum = 1
        MainForm.ProgressBar1.Maximum = 3
        MainForm.ProgressBar1.Value = 1
        MainForm.ProgressBar1.Step = 1

        SendComandToTxQueue("c,p")
        SendComandToTxQueue("c,t")

        SendComandToTxQueue("s")

    End Sub

   
    Private Sub ExececuteMethodButton_Click(ByVal sender As System.Object, _
                                            ByVal e As System.EventArgs) _
                                        Handles ExececuteMethodButton.Click
        Dim cntr As Integer = 0
        Dim stsLedIndex As String
        ' Maps the checked radio button to "0" through "4", and falls back to "5" when none of the
        ' five is checked. For example, RadioButton3 gives "2".
        If RadioButton1.Checked Then
            stsLedIndex = "0"
        ElseIf RadioButton2.Checked Then
            stsLedIndex = "1"
        ElseIf RadioButton3.Checked Then
            stsLedIndex = "2"
        ElseIf RadioButton4.Checked Then
            stsLedIndex = "3"
        ElseIf RadioButton5.Checked Then
            stsLedIndex = "4"
        Else
            stsLedIndex = "5"
        End If

        ' If the register already holds "2" and RadioButton3 is checked, nothing is sent, cntr
        ' stays 0, and the progress bar is left alone.
        If allGiDevices(MainForm.CurDevInd).MotorStatusRegister <> stsLedIndex Then
            SendComandToTxQueue("s," & stsLedIndex)
            cntr += 1
        End If

        ' With one queued command, the minimum and maximum are both 1.
        If cntr > 0 Then
            MainForm.ProgressBar1.Visible = True
            MainForm.ProgressBar1.Minimum = 1
            MainForm.ProgressBar1.Maximum = cntr
            MainForm.ProgressBar1.Value = 1
            MainForm.ProgressBar1.Step = 1
        End If


    End Sub

    Private Sub btnRead_Click(sender As System.Object, e As System.EventArgs) Handles btnRead.Click
        SendComandToTxQueue("c,t")
    End Sub

    Private Sub btnReset_Click(sender As System.Object, e As System.EventArgs) Handles btnReset.Click
        Dim boxResult As MsgBoxResult
        Dim boxStyle As MsgBoxStyle
        Dim msgBoxMsg As String
        Dim msgBoxTitle As String

        msgBoxMsg = "WARNING: Proceeding with this will reset ZFM Maintenance Pilot Timer!" & vbNewLine & "Do You Want Reset ZFM Maintenance Pilot Timer?"
        ' DefaultButton2 makes Cancel the default, so pressing Enter does not reset the timer.
        boxStyle = MsgBoxStyle.OkCancel Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2
        msgBoxTitle = "Click [OK] to Proceed, [Cancel] to Quit"
        boxResult = MsgBox(msgBoxMsg, boxStyle, msgBoxTitle)
        If boxResult = MsgBoxResult.Ok Then
            SendComandToTxQueue("c,t,z")
        End If
    End Sub

End Class
