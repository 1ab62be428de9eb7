''' <summary>
''' Holds only the controls that Process_PS_Message (ComPorts.ProcessInfoReplies.vb) fills. No tree
''' node opens this panel and no "ps" reply is dispatched, so it has no behaviour of its own.
''' </summary>
Partial Public Class DataLog_Panel
    Public Shared panelInstance As DataLog_Panel

    ''' <summary>
    ''' One row per step, indices 0 to 15 (step nn of a "PSPnn" reply is index nn - 1, bit i of the
    ''' "PSA" mask is chkMask(i)). A VB bound of 16 gives 17 slots, as in SEM_Panel.
    ''' </summary>
    Friend SPText(16) As TextBox
    Friend TimeText(16) As TextBox
    Friend chkMask(16) As CheckBox

    Public Sub New()
        InitializeComponent()
        For i As Integer = 0 To 15
            chkMask(i) = New CheckBox
            chkMask(i).AutoSize = True
            chkMask(i).Location = New System.Drawing.Point(3, 3 + i * 24)
            chkMask(i).Text = "Step " & (i + 1)
            SPText(i) = New TextBox
            SPText(i).Location = New System.Drawing.Point(90, 3 + i * 24)
            SPText(i).Size = New System.Drawing.Size(120, 20)
            TimeText(i) = New TextBox
            TimeText(i).Location = New System.Drawing.Point(220, 3 + i * 24)
            TimeText(i).Size = New System.Drawing.Size(120, 20)
            Panel1.Controls.Add(chkMask(i))
            Panel1.Controls.Add(SPText(i))
            Panel1.Controls.Add(TimeText(i))
        Next
    End Sub

    Public Shared Function GetInstance() As DataLog_Panel
        If panelInstance Is Nothing Then
            panelInstance = New DataLog_Panel
        End If
        Return panelInstance
    End Function

End Class
