''' <summary>
''' Holds only the controls that Process_FT_Message (ComPorts.SignalProcessingReplies.vb) fills. No
''' tree node opens this panel and no "ft" reply is dispatched, so it has no behaviour of its own.
''' </summary>
Partial Public Class FFT_DSP_Panel
    Public Shared panelInstance As FFT_DSP_Panel

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As FFT_DSP_Panel
        If panelInstance Is Nothing Then
            panelInstance = New FFT_DSP_Panel
        End If
        Return panelInstance
    End Function

End Class
