''' <summary>
''' User gas table linearization screen. Nothing shows it; Process_F_Message reads EELoaded on
''' every "f" reply and, while it is set, writes the flow into TextBox1 and lblFlowEU.
''' </summary>
Public Class ULTCalibration
    Friend EELoaded As Boolean = False
End Class
