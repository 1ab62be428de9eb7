' Provides a single shared task panel that controls access to the main form's advanced calibration
' menu items using a stored expiry time. On load, it compares today with
' My.Settings.AFendDateTime. Before that time it enables the calibration menu items and
' EE_Access.CheckBox1. From that time onward it enables GroupBox4 instead. Button1 checks the
' license key and authorization code fields against per-day settings arrays, indexed by today's
' day of the month. A match moves the expiry to the start of the next day.
Option Explicit On
Option Infer Off

Imports System.Security.Permissions
Imports System.Threading


Public Class DT_Panel
    Inherits TaskPanelBase

    ''' <summary>
    ''' Holds the one instance that GetInstance hands out.
    ''' </summary>
    Public Shared panelInstance As DT_Panel

    Friend DateStr As String
    Friend TimeStr As String       'format is HH:mm:ss
    ''' <summary>
    ''' Set to True only as the last step of Load, after the access state and progress bar have been
    ''' applied.
    ''' </summary>
    Friend SetUpCompleted As Boolean = False

    ''' <summary>
    ''' Creates the panel on the first call and returns that same object afterwards, so every caller
    ''' shares its DateStr, TimeStr and SetUpCompleted state.
    ''' </summary>
    Public Shared Function GetInstance() As DT_Panel

        If (panelInstance Is Nothing) Then
            panelInstance = New DT_Panel
        End If

        Return panelInstance

    End Function

    ''' <summary>
    ''' Stops the one-second timer that Load starts, once focus leaves the panel.
    ''' </summary>
    Private Sub DT_Panel_Leave(sender As Object, e As EventArgs) Handles MyBase.Leave
        Timer1.Stop()
    End Sub

    Private Sub DT_Panel_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load


        ' Today carries a midnight time, which lines up with the midnight value that Button1
        ' stores in AFendDateTime.
        Dim CurrentDateTime As DateTime = DateTime.Today

        Me.SuspendLayout()

        GroupBox2.Text = "Advanced Calibration Access"
        ExececuteMethodButton.Visible = False  ' not used
        ResetValuesButton.Visible = False  ' not used

        InitializeUserControls()

        ' Set the Interval to one second.
        Timer1.Interval = 1000

        ' Set and start the Timer.
        Timer1.Enabled = True

        Timer1.Start()

        DateStr = DateTime.Now.ToString("MM/dd/yyyy")
        TimeStr = Format(Now, "HH:mm:ss")

        ' CompareTo can return any negative number when today is earlier, so the case tests for
        ' less than zero instead of matching Earlier exactly. Access stays open only while today
        ' is strictly before the stored end. For example, after activating on day 10 the end is
        ' day 11 at 00:00. On day 11 the comparison gives 0, so the Case Else branch applies.
        Select Case CurrentDateTime.CompareTo(My.Settings.AFendDateTime)
            Case Is < DateComparisonResult.TheSame
                MainForm.TemperatureSensorToolStripMenuItem.Enabled = True
                MainForm.GasFlowSpanToolStripMenuItem.Enabled = True
                MainForm.LinearizationTableToolStripMenuItem.Enabled = True
                EE_Access.CheckBox1.Enabled = True
                GroupBox4.Enabled = False
            Case Else '  later or the same date
                MainForm.TemperatureSensorToolStripMenuItem.Enabled = False
                MainForm.GasFlowSpanToolStripMenuItem.Enabled = False
                MainForm.LinearizationTableToolStripMenuItem.Enabled = False
                EE_Access.CheckBox1.Enabled = False
                GroupBox4.Enabled = True

        End Select

        Me.ResumeLayout()
        Me.Update()

        UpdateParameters()

        SetUpCompleted = True

    End Sub

    Private Sub InitializeUserControls()
        MethodNameLabel.Text = ""
        MethodNameLabel.Visible = False
    End Sub

    Private Sub ResetValuesButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ResetValuesButton.Click
        UpdateParameters()
    End Sub

    Private Sub ExececuteMethodButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ExececuteMethodButton.Click

    End Sub


    ''' <summary>
    ''' With Minimum, Maximum and Value all set to 1, the main form's bar is drawn at its full
    ''' extent. Load and ResetValuesButton both call this.
    ''' </summary>
    Private Sub UpdateParameters()
        With MainForm

            .ProgressBar1.Visible = True
            .ProgressBar1.Minimum = 1
            .ProgressBar1.Maximum = 1
            .ProgressBar1.Value = 1
            .ProgressBar1.Step = 1

        End With

    End Sub

    ''' <summary>
    ''' The values mirror the sign convention of DateTime.CompareTo. Load compares against TheSame,
    ''' which is 0.
    ''' </summary>
    Private Enum DateComparisonResult
        Earlier = -1
        Later = 1
        TheSame = 0
    End Enum

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick

    End Sub


    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim DateMark As String = "/"
        Dim NewDateTime As DateTime
        Dim TempDT As DateTime
        Dim Index As Integer
        Dim LastNum As String
        Dim TempStr As String
        Dim TempInt As Integer
        Dim Msg1 As String
        Dim title As String
        Dim style As MsgBoxStyle
        Dim response As MsgBoxResult


        TempDT = DateTime.Today

        ' Invariant culture guarantees slash separators and a two-digit month and day, and the
        ' parsing below relies on both. For example, day 15 gives MM/15/yyyy.
        DateStr = DateTime.Now.ToString("MM/dd/yyyy", System.Globalization.CultureInfo.InvariantCulture)
        TimeStr = Format(Now, "HH:mm:ss")

        ' This gives 3, the 1-based position of the first slash, because the month always has two
        ' digits.
        Index = InStr(DateStr, DateMark, CompareMethod.Binary)
        'Index = 0  or 1st character position  or > 1

        If Index > 0 Then  ' DateMark was found
            LastNum = Strings.Left(DateStr, Index - 1)
            ' TempStr becomes dd/yyyy. The month held in LastNum is replaced in the next step.
            TempStr = Mid(DateStr, Index + 1)
            ' Check if we have another DateMark 
            If Len(TempStr) > 0 Then  '  there are characters to the right of the 1st DateMark
                Index = InStr(TempStr, DateMark, CompareMethod.Binary)
                If Index > 0 Then  ' we HAVE another DateMark and there are still non-extracted characters are in the TimeStr
                    LastNum = Strings.Left(TempStr, Index - 1)
                    ' Converts the day to a zero-based index, so day 1 gives 0, day 15 gives 14
                    ' and day 31 gives 30. This lets every day of any month pass the range check.
                    TempInt = CInt(LastNum) - 1 'actual day of the month
                    If TempInt >= 0 And TempInt < 31 Then ' valid index could be 0 ...30
                        ' find out if the numbers match and activate access in Installation Application
                        If (txtLK.Text = My.Settings.AFLKString(TempInt)) And (txtAC.Text = My.Settings.AFACString(TempInt)) Then
                            txtLK.Text = ""
                            txtAC.Text = ""
                            ' Today's midnight plus 24 hours is the start of tomorrow. Access
                            ' therefore lasts for the rest of the current day, which matches the
                            ' strict comparison in Load.
                            NewDateTime = TempDT.AddHours(24)
                            My.Settings.AFendDateTime = NewDateTime
                            MainForm.TemperatureSensorToolStripMenuItem.Enabled = True
                            MainForm.GasFlowSpanToolStripMenuItem.Enabled = True
                            MainForm.LinearizationTableToolStripMenuItem.Enabled = True
                            MessageBox.Show("Access to Advanced Calibration Features has been Activated." & vbCrLf & _
                                            "Click [OK] to continue.", "Authorization: Success")
                        Else
                            style = MsgBoxStyle.OkOnly Or MsgBoxStyle.Information Or MsgBoxStyle.DefaultButton2

                            title = "Wrong License Key or Authorization Code! Click [OK] to Exit"
                            Msg1 = TempStr & vbCrLf & _
                                                "In order to use Advanced Calibration Features you must enter valid License Key and Authorization Code!" & _
                                                vbCrLf & "Please contact factory customer support representative to obtain valid License Key and Authorization Code."
                            response = MsgBox(Msg1, style, title)
                        End If
                    End If
                Else ' we don't have another DateMark and there are no any non-extracted characters are in the TimeStr
                End If
            Else '   No characters are to the right of the 1st DateMark
            End If

        Else
        End If





    End Sub

    Private Sub txtDate_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

    Private Sub txtTime_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs)

    End Sub

End Class
