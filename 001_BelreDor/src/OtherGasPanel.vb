''' <summary>
''' Holds only the controls that Process_OG_Message (ComPorts.KFactorOtherGas.vb) fills. No tree
''' node opens this panel and no "og" reply is dispatched, so it has no behaviour of its own.
''' </summary>
Partial Public Class OtherGasPanel
    Public Shared panelInstance As OtherGasPanel

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared Function GetInstance() As OtherGasPanel
        If panelInstance Is Nothing Then
            panelInstance = New OtherGasPanel
        End If
        Return panelInstance
    End Function

End Class
