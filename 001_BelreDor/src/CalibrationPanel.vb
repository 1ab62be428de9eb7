''' <summary>
''' Holds only the controls that Process_CS_Message and Process_FD_Message
''' (ComPorts.CalibrationReplies.vb) fill. No tree node opens this panel and neither reply is
''' dispatched, so it has no behaviour of its own.
''' </summary>
Partial Public Class CalibrationPanel
    Public Shared panelInstance As CalibrationPanel

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As CalibrationPanel
        If panelInstance Is Nothing Then
            panelInstance = New CalibrationPanel
        End If
        Return panelInstance
    End Function

End Class
