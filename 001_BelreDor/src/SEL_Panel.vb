''' <summary>
''' Holds only the controls that Process_SL_Message (ComPorts.EventLogReplies.vb) fills. No tree
''' node opens this panel and no "sl" reply is dispatched, so it has no behaviour of its own.
''' </summary>
Partial Public Class SEL_Panel
    Public Shared panelInstance As SEL_Panel

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As SEL_Panel
        If panelInstance Is Nothing Then
            panelInstance = New SEL_Panel
        End If
        Return panelInstance
    End Function

End Class
