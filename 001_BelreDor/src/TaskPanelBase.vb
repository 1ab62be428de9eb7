''' <summary>
''' Base of every Device Settings panel: a group box holding the execute and reset buttons, a
''' caption label and a description box below. The derived panels place their own controls in
''' GroupBox2 and handle the two buttons.
''' </summary>
Partial Public Class TaskPanelBase

End Class
