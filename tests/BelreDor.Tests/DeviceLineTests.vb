''' <summary>
''' Checks that Read Flow stores a parsed numeric flow for the current device, and that asking a
''' silent address puts an error code into the fifth status label.
''' </summary>
<Collection("Program")>
Public Class DeviceLineTests
    Private ReadOnly host As ProgramHost

    Public Sub New(host As ProgramHost)
        Me.host = host
    End Sub

    <Fact>
    Public Sub FlowReplyFromTheMeterReachesItsParser()
        Dim form = host.Form
        host.OnUi(Sub()
                      ' Clearing MassFlow first makes the wait below meaningful: a value left from
                      ' an earlier read would pass it at once.
                      BelreDor.ComPorts.allPiDevices(form.CurDevInd).MassFlow = Nothing
                      form.ReadFlowToolStripMenuItem.PerformClick()
                  End Sub)
        ProgramHost.WaitFor(Function() host.OnUi(Function() BelreDor.ComPorts.allPiDevices(form.CurDevInd).MassFlow) IsNot Nothing)
        Assert.True(IsNumeric(host.OnUi(Function() BelreDor.ComPorts.allPiDevices(form.CurDevInd).MassFlow)))
    End Sub

    <Fact>
    Public Sub SilentAddressEndsInTheTimeoutPath()
        Dim form = host.Form
        ' The text before the click lets the wait fire on any change.
        Dim before As String = host.OnUi(Function() form.ToolStripStatusLabel5.Text)
        host.OnUi(Sub()
                      form.strCurrentAddress = "13"
                      form.ReadFlowToolStripMenuItem.PerformClick()
                  End Sub)
        ProgramHost.WaitFor(Function() host.OnUi(Function() form.ToolStripStatusLabel5.Text) <> before, 8000)
        Assert.Matches("EC:[1-9]", host.OnUi(Function() form.ToolStripStatusLabel5.Text))
        ' Returns to address 11, which the other tests sharing this host use.
        host.OnUi(Sub() form.strCurrentAddress = "11")
    End Sub
End Class
