' Stand-in for the flow meters at the far end of the program's serial line (RS-485 bus or RS-232).
' Holds the simulator's end of the pseudo-terminal line that stubs/line/start-line.sh makes, reads
' CR-terminated frames and answers each for the meter it is addressed to:
'   "!<addr>,<command>"  RS-485: the meter with that address answers "!<addr>,<reply>" + CR;
'                        00 is broadcast (every meter acts, none answers); an unknown address is silent.
'   "<command>"          RS-232: the first meter answers "<reply>" + CR.
' Usage: DeviceSim.exe --port PATH [--delay MS] [--control FIFO] ADDR [ADDR ...]
' The control FIFO takes lines "<addr|*> <key> <value>" that a test uses to change what a meter
' senses (see Meter.Control). Every frame and reply is logged to stdout.
Module Program

    Private ReadOnly meters As New List(Of Meter)
    Private replyDelay As Integer = 50
    Private output As FileStream
    Private ReadOnly busLock As New Object

    Function Main(ByVal args() As String) As Integer
        Dim portPath As String = Nothing
        Dim controlPath As String = Nothing
        Dim i As Integer = 0
        While i < args.Length
            Select Case args(i)
                Case "--port"
                    i += 1 : portPath = args(i)
                Case "--delay"
                    i += 1 : replyDelay = CInt(args(i))
                Case "--control"
                    i += 1 : controlPath = args(i)
                Case Else
                    meters.Add(New Meter(args(i)))
            End Select
            i += 1
        End While
        If portPath Is Nothing Then
            Console.WriteLine("usage: DeviceSim.exe --port PATH [--delay MS] [--control FIFO] ADDR [ADDR ...]")
            Return 2
        End If
        If meters.Count = 0 Then meters.Add(New Meter("01"))

        ' Two streams on the one pty: the reader blocks in Read while replies are written.
        Dim input As New FileStream(portPath, FileMode.Open, FileAccess.Read, FileShare.ReadWrite, 1)
        output = New FileStream(portPath, FileMode.Open, FileAccess.Write, FileShare.ReadWrite, 1)
        If controlPath IsNot Nothing Then
            Dim controlThread As New Thread(Sub() ReadControl(controlPath))
            controlThread.IsBackground = True
            controlThread.Start()
        End If
        Console.WriteLine("READY port={0} meters={1} delay={2}ms", portPath, String.Join(",", meters.Select(Function(m) m.Address)), replyDelay)

        Dim line As New StringBuilder
        Dim buffer(255) As Byte
        Do
            Dim count As Integer = input.Read(buffer, 0, buffer.Length)
            If count <= 0 Then
                ' No writer on the program's end yet (or it closed): wait and read again.
                Thread.Sleep(20)
                Continue Do
            End If
            For k As Integer = 0 To count - 1
                Dim c As Char = ChrW(buffer(k))
                Select Case c
                    Case ControlChars.Cr, ControlChars.Lf
                        If line.Length > 0 Then HandleFrame(line.ToString())
                        line.Clear()
                    Case ControlChars.Back
                        If line.Length > 0 Then line.Length -= 1
                    Case Else
                        If AscW(c) >= 32 Then line.Append(c)
                End Select
            Next
        Loop
    End Function

    Private Sub HandleFrame(ByVal frame As String)
        Console.WriteLine("<- " & frame)
        SyncLock busLock
            If frame.StartsWith("!") Then
                Dim comma As Integer = frame.IndexOf(","c)
                If comma < 0 Then Exit Sub
                Dim address As String = frame.Substring(1, comma - 1)
                Dim command As String = frame.Substring(comma + 1)
                If Meter.SameAddress(address, "00") Then
                    ' A meter made absent is off the bus: it hears no broadcast either.
                    For Each m As Meter In meters
                        If Not m.Absent Then m.Handle(command)
                    Next
                    Console.WriteLine("   (broadcast, no reply)")
                    Exit Sub
                End If
                Dim target As Meter = meters.FirstOrDefault(Function(m) Meter.SameAddress(address, m.Address) AndAlso Not m.Absent)
                If target Is Nothing Then
                    Console.WriteLine("   (no meter at " & address & ")")
                    Exit Sub
                End If
                Dim replyAddress As String = target.Address
                Dim payload As String = target.Handle(command)
                Send("!" & replyAddress & "," & payload)
            Else
                Dim target As Meter = meters.FirstOrDefault(Function(m) Not m.Absent)
                If target Is Nothing Then Exit Sub
                Send(target.Handle(frame))
            End If
        End SyncLock
    End Sub

    ' One reply line per command, after the turnaround delay, in one write.
    Private Sub Send(ByVal reply As String)
        Thread.Sleep(replyDelay)
        Dim bytes() As Byte = Encoding.ASCII.GetBytes(reply & vbCr)
        output.Write(bytes, 0, bytes.Length)
        output.Flush()
        Console.WriteLine("-> " & reply)
    End Sub

    ' Side channel for tests: "<addr|*> <key> <value>" per line; "delay <ms>" sets the turnaround.
    Private Sub ReadControl(ByVal path As String)
        Do
            Try
                Using reader As New StreamReader(path)
                    Dim text As String = reader.ReadLine()
                    While text IsNot Nothing
                        Dim parts() As String = text.Trim().Split(New Char() {" "c}, 3, StringSplitOptions.RemoveEmptyEntries)
                        SyncLock busLock
                            If parts.Length = 2 AndAlso parts(0) = "delay" Then
                                replyDelay = CInt(parts(1))
                            ElseIf parts.Length = 3 Then
                                For Each m As Meter In meters
                                    If parts(0) = "*" OrElse Meter.SameAddress(parts(0), m.Address) Then m.Control(parts(1), parts(2))
                                Next
                            End If
                        End SyncLock
                        Console.WriteLine("control: " & text)
                        text = reader.ReadLine()
                    End While
                End Using
            Catch ex As Exception
                Console.WriteLine("control: " & ex.Message)
                Thread.Sleep(500)
            End Try
        Loop
    End Sub

End Module
