''' <summary>
''' Data log viewer. Only LoadFromFileToolStripMenuItem_Click, which no control calls, shows it.
''' </summary>
Public Class DL_FromFile

End Class
