<Collection("Program")>
Public Class StartTests
    Private ReadOnly host As ProgramHost

    Public Sub New(host As ProgramHost)
        Me.host = host
    End Sub

    <Fact>
    Public Sub MainWindowOpensAndShowsPortStatus()
        Dim form = host.Form
        Assert.True(host.OnUi(Function() form.Visible))
        Assert.True(host.OnUi(Function() form.FormLoaded))
        ' MainForm_Load reached its end: the tool tip is set and the motor status grid is built.
        Assert.NotNull(host.OnUi(Function() form.lblValue(12)))
        ' The status line names the saved port and its state, or the program says that no port was found.
        Dim status As String = host.OnUi(Function() form.ToolStripStatusLabel4.Text & form.rtbStatus.Text)
        Assert.Matches("Handshake: .*(OPEN|CLOSED)|No COM ports found", status)
    End Sub
End Class
