' Host stand-in for the SerialPort.DataReceived event that the runtime raises on Windows.
' Mono's SerialPort never raises DataReceived: the bytes arrive and BytesToRead counts them, but no
' event comes, and ComPorts receives only through that event. While a port is open, this polls it
' every 15 ms and, when new bytes wait, raises the port's own DataReceived through Mono's internal
' SerialPort.OnDataReceived. On a runtime that raises the event itself (the .NET Framework) it does
' nothing. ComPorts.OpenComPort and UtilComPorts.OpenComPort start it right after Open.
Friend NotInheritable Class SerialPump

    Private Const PollInterval As Integer = 15

    ' The ports that have a running pump, so that reopening a port does not start a second one.
    Private Shared ReadOnly pumpedPorts As New List(Of Global.System.IO.Ports.SerialPort)

    Private Shared ReadOnly onDataReceived As Global.System.Reflection.MethodInfo =
        GetType(Global.System.IO.Ports.SerialPort).GetMethod("OnDataReceived",
            Global.System.Reflection.BindingFlags.NonPublic Or Global.System.Reflection.BindingFlags.Instance,
            Nothing, {GetType(Global.System.IO.Ports.SerialDataReceivedEventArgs)}, Nothing)

    Private Sub New()
    End Sub

    Friend Shared Sub Start(ByVal port As Global.System.IO.Ports.SerialPort)
        If Type.GetType("Mono.Runtime") Is Nothing OrElse onDataReceived Is Nothing Then Exit Sub
        If port Is Nothing OrElse Not port.IsOpen Then Exit Sub
        SyncLock pumpedPorts
            If pumpedPorts.Contains(port) Then Exit Sub
            pumpedPorts.Add(port)
        End SyncLock
        Dim pumpThread As New Global.System.Threading.Thread(Sub() Pump(port))
        pumpThread.IsBackground = True
        pumpThread.Name = "SerialPump " & port.PortName
        pumpThread.Start()
    End Sub

    ' Raises DataReceived when the count of waiting bytes grows past what the last handler left,
    ' as the runtime does once per arrival; a handler that reads nothing is not called again
    ' until more bytes come.
    Private Shared Sub Pump(ByVal port As Global.System.IO.Ports.SerialPort)
        Dim eventArgs As Object = Activator.CreateInstance(GetType(Global.System.IO.Ports.SerialDataReceivedEventArgs),
            Global.System.Reflection.BindingFlags.NonPublic Or Global.System.Reflection.BindingFlags.Instance,
            Nothing, New Object() {Global.System.IO.Ports.SerialData.Chars}, Nothing)
        Dim leftWaiting As Integer = 0
        Do
            Global.System.Threading.Thread.Sleep(PollInterval)
            SyncLock pumpedPorts
                If Not port.IsOpen Then
                    pumpedPorts.Remove(port)
                    Exit Do
                End If
            End SyncLock
            Try
                Dim waiting As Integer = port.BytesToRead
                If waiting = 0 Then
                    leftWaiting = 0
                ElseIf waiting <> leftWaiting Then
                    onDataReceived.Invoke(port, New Object() {eventArgs})
                    leftWaiting = If(port.IsOpen, port.BytesToRead, 0)
                End If
            Catch ex As Exception
                ' A port closed between the check and the read ends the pump on the next pass.
                leftWaiting = 0
            End Try
        Loop
    End Sub

End Class
