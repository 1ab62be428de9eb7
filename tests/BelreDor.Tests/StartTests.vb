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
        ' Form1_Load reached its end: the tool tip is set and the motor status grid is built.
        Assert.NotNull(host.OnUi(Function() form.lblValue(12)))
        ' The status line names the port state (OPEN or CLOSED) or says that no port was found.
        ProgramHost.WaitFor(Function() host.OnUi(Function() form.rtbStatus.Text & form.ToolStripStatusLabel1.Text).Length > 0)
    End Sub
End Class
