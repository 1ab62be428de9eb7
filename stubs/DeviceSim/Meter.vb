' Stand-in for one gas mass-flow meter on the bus: its firmware state (register table, units, gas,
' alarms, totalizers, timers, event registers, relay, display, signal conditioner, ModBus settings,
' pulse output, flow and valve) and its answer to each command of the text protocol, in the form
' the program's parsers (ComPorts*.vb) accept. Every reply is computed from the state; writes change
' what later reads return; the flow follows the setpoint and the totals grow with time.
Friend Class Meter

    Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private Shared ReadOnly Started As DateTime = DateTime.Now
    Private ReadOnly rnd As New Random()

    Friend Address As String
    ' Set from the control channel: the meter goes silent (not on the bus).
    Friend Absent As Boolean

    Private ReadOnly regs As New Dictionary(Of Integer, String)
    ' Settings answered as "<TAG>:<value>" (display, signal conditioner, ModBus, pulse output, ...).
    Private ReadOnly settings As New Dictionary(Of String, String)
    Private ReadOnly alarms As New Dictionary(Of String, Alarm)
    Private ReadOnly totals(2) As Totalizer
    Private ReadOnly mixtures As New List(Of String())

    ' Gas and units
    Private gasIndex As Integer = 3
    Private gasTableLetter As String = ""
    Private massUnit As String = "SL/min"
    Private volUnit As String = "L/min"
    Private pressUnit As String = "PSIA"
    Private tempUnit As String = "C"

    ' Modes
    Private controlMode As String = "1"
    Private backdoor As Boolean
    Private eepromOpen As Boolean
    Private controlStopped As Boolean
    Private dacCode As Integer
    Private modBusPresent As Boolean = True

    ' Process
    Private setpoint As Double = 0
    Private controlling As Boolean
    Private manualValve As Boolean
    Private valveTarget As Double = 100
    Private valvePos As Double = 100
    Private valveHomed As Boolean
    Private valveMoving As Boolean
    Private valveClosing As Boolean
    Private lineFlow As Double = 75
    Private flowPct As Double = 75
    Private zeroOffset As Double = 0.35
    Private ambientPsia As Double = 14.696
    Private gasTempK As Double = 296.15
    Private analogSignal As Double = 2.5
    Private ReadOnly span0 As Double
    Private maintenanceBase As Double = 1234.5
    Private maintenanceZeroAt As DateTime = Started
    Private powerUpOffsetH As Double = 1.0
    Private lastUpdate As DateTime = DateTime.Now

    ' Event registers (hex in the replies)
    Private aeCurrent As Integer = 0
    Private aeLatched As Integer = &H100
    Private aeMask As Integer = &H1FF
    Private aeLatch As Integer = 0
    Private deBits As Integer = 0
    Private deLatched As Integer = 0
    Private deMask As Integer = &H7FF
    Private deLatch As Integer = 0

    ' Analog-input calibration helper: after mw,1000,1 the first 10 read,0 give the high reference,
    ' the next 10 the low one; any other command ends it.
    Private calReads As Integer = -1

    ' ModBus counters: messages this meter answered.
    Private messages As Integer

    Private Class Alarm
        Friend Tag As String
        Friend Mode As String
        Friend High As String
        Friend Low As String
        Friend Delay As String
        Friend Latch As String
        Friend PowerUpDelay As String
        Friend Latched As String = "N"
        Friend Sub New(tag As String, mode As String, high As String, low As String, delay As String, latch As String, pu As String)
            Me.Tag = tag : Me.Mode = mode : Me.High = high : Me.Low = low : Me.Delay = delay : Me.Latch = latch : PowerUpDelay = pu
        End Sub
    End Class

    Private Class Totalizer
        Friend Mode As String = "D"
        Friend StartFlow As String = "5.0"
        Friend Limit As String = "1000"
        Friend PODelay As String = "0"
        Friend AutoReset As String = "0"
        Friend ARDelay As String = "0"
        Friend Locked As String = "0"
        Friend Reading As Double
    End Class

    Friend Sub New(ByVal busAddress As String)
        Address = NormalAddress(busAddress)
        For i As Integer = 0 To 400
            regs(i) = "0"
        Next
        regs(1) = "ZFM100-00" & (1230 + HexValue(Address)).ToString(Inv)
        regs(2) = "ZFM-100-N2-SLPM"
        regs(8) = "SIM-MFG-01"
        regs(16) = "10" : regs(20) = "100.0" : regs(21) = "1" : regs(22) = "2"
        regs(25) = "22.0" : regs(26) = "23.5" : regs(28) = "SIM TECH" : regs(29) = "SIM LAB"
        regs(30) = "01-Jan-24" : regs(31) = "01-Jan-25" : regs(32) = "1"
        ' The primary table, 16 points: counts at odd 39..69, fractions at even 40..70 (59 = 32000, the span).
        For k As Integer = 0 To 15
            regs(39 + 2 * k) = (3200 * k).ToString(Inv)
            regs(40 + 2 * k) = (k / 15.0).ToString("0.000", Inv)
        Next
        regs(71) = "Nitrogen" : regs(72) = "100.0" : regs(73) = "70.0" : regs(74) = "14.696"
        regs(75) = "1.16375" : regs(76) = "FACTORY" : regs(77) = "01-Jan-24" : regs(78) = "0"
        For k As Integer = 0 To 15
            regs(79 + 2 * k) = (CInt(40000 * k / 15)).ToString(Inv)
            regs(80 + 2 * k) = (k / 15.0).ToString("0.000", Inv)
        Next
        regs(126) = "1.0" : regs(127) = "1" : regs(128) = "0"
        regs(147) = "52000" : regs(160) = "0" : regs(208) = "296.15"
        Dim drc() As String = {"0.9975", "0.01", "0.0", "0.075", "0.075", "0.0"}
        For k As Integer = 0 To 5
            regs(222 + k) = drc(k)
        Next
        regs(300) = "Nitrogen" : regs(301) = "100.0" : regs(304) = "1.1637" : regs(305) = "NITROGEN PGT"
        regs(306) = "FACTORY" : regs(308) = "01-Jan-24" : regs(309) = "01-Jan-25" : regs(310) = "1.0" : regs(311) = "23.0"
        For k As Integer = 0 To 10
            regs(313 + 2 * k) = (4000 * k).ToString(Inv)
            regs(314 + 2 * k) = (k / 10.0).ToString("0.000", Inv)
        Next
        span0 = Val(regs(59))

        alarms("fa") = New Alarm("FA", "E", "100.0", "10.0", "5", "0", "10")
        alarms("ta") = New Alarm("TA", "D", "313.15", "273.15", "5", "0", "10")
        alarms("pa") = New Alarm("PA", "D", "50.0", "10.0", "5", "0", "30")
        totals(1) = New Totalizer With {.Mode = "E"}
        totals(2) = New Totalizer With {.Limit = "5000"}

        Dim defaults(,) As String = {
            {"L", "Y"}, {"LP", "1"}, {"LC", "64"}, {"LO", "300"},
            {"LM", "S"}, {"LT", "60"}, {"LB", "64"}, {"LS", "00FF"}, {"LD", "1"}, {"LA", "10"}, {"LE", "0.5"},
            {"SCM", "E"}, {"SCP", "D"}, {"SCR", "10"}, {"SCF", "10"}, {"SCT", "10"}, {"SCA", "0.25,0.75"}, {"SCD", "0.25,0.75"},
            {"MBB", "9600"}, {"MBP", "0"}, {"MBS", "1"}, {"MBA", CStr(Math.Max(1, Math.Min(247, HexValue(Address))))},
            {"AIM", "0"}, {"AID", "10"}, {"AIB", "0.5"}, {"AOM", "0"}, {"PC", "0"}, {"R", "D"},
            {"P", "D"}, {"PF", "5.0"}, {"PU", "1.0"}, {"PT", "100"},
            {"CS", "21.11,14.696"}, {"CN", "0.0,14.696"},
            {"ZT", "10"}, {"ZDM", "E"}, {"ZDT", "5"}, {"ZDC", "0"}, {"ZDR", "1.0"}}
        For k As Integer = 0 To defaults.GetLength(0) - 1
            settings(defaults(k, 0)) = defaults(k, 1)
        Next
    End Sub

    ' ----- addresses -----

    Friend Shared Function SameAddress(ByVal a As String, ByVal b As String) As Boolean
        Dim x As Integer = HexValue(a), y As Integer = HexValue(b)
        If x >= 0 AndAlso y >= 0 Then Return x = y
        Return String.Equals(a.Trim(), b.Trim(), StringComparison.OrdinalIgnoreCase)
    End Function

    Private Shared Function HexValue(ByVal text As String) As Integer
        Dim v As Integer
        If Integer.TryParse(text.Trim(), NumberStyles.HexNumber, Inv, v) Then Return v
        Return -1
    End Function

    Private Shared Function NormalAddress(ByVal text As String) As String
        Dim v As Integer = HexValue(text)
        If v >= 0 Then Return v.ToString("X2")
        Return text.Trim()
    End Function

    ' ----- test side channel -----

    Friend Sub Control(ByVal key As String, ByVal value As String)
        Update()
        Select Case key.ToLowerInvariant()
            Case "flow" : lineFlow = Val(value)
            ' "setpoint -" ends control by setpoint: the line's flow passes again.
            Case "setpoint" : controlling = (value <> "-") : setpoint = Val(value)
            Case "temp" : gasTempK = Val(value)
            Case "press" : ambientPsia = Val(value)
            Case "ai" : analogSignal = Val(value)
            Case "absent" : Absent = (value = "1" OrElse value.ToLowerInvariant() = "true")
            Case "diag" : deBits = HexValue(value.Replace("0x", "")) : deLatched = deLatched Or deBits
            Case "gastable" : gasTableLetter = If(value = "-", "", value)
            Case "oled" : settings("L") = value
            Case "modbus" : modBusPresent = (value = "1" OrElse value.ToUpperInvariant() = "Y")
            Case "uptime" : powerUpOffsetH = Val(value) - (DateTime.Now - Started).TotalHours
            Case Else
                Dim n As Integer
                If Integer.TryParse(key, n) Then regs(n) = value
        End Select
    End Sub

    ' ----- dynamics -----

    ' Advances the valve, flow, totals and alarms to now.
    Private Sub Update()
        Dim now As DateTime = DateTime.Now
        Dim dt As Double = Math.Min((now - lastUpdate).TotalSeconds, 60)
        lastUpdate = now
        If dt <= 0 Then Exit Sub

        If manualValve OrElse controlling Then
            valveTarget = If(manualValve, valveTarget, setpoint)
        Else
            valveTarget = If(controlStopped, valvePos, 100)
        End If
        Dim stepPct As Double = 20 * dt
        valveMoving = Math.Abs(valveTarget - valvePos) > 0.01
        valveClosing = valveTarget < valvePos
        If Math.Abs(valveTarget - valvePos) <= stepPct Then
            valvePos = valveTarget
        Else
            valvePos += Math.Sign(valveTarget - valvePos) * stepPct
        End If
        If valvePos > 0 Then valveHomed = False

        ' Under control (setpoint or manual valve) the flow follows the valve; else the line's flow passes.
        Dim target As Double = If(manualValve OrElse controlling, valvePos, lineFlow * valvePos / 100.0)
        flowPct += (target - flowPct) * (1 - Math.Exp(-dt / 0.5))

        Dim flowNow As Double = ReportedPct()
        Dim current As Integer = 0
        For n As Integer = 1 To 2
            Dim t As Totalizer = totals(n)
            If t.Mode = "E" AndAlso flowNow >= Val(t.StartFlow) Then
                t.Reading += FullScale() * flowNow / 100.0 * dt / 60.0
            End If
            If Val(t.Limit) > 0 AndAlso t.Reading > Val(t.Limit) Then current = current Or (1 << (2 + n))
        Next
        ' AE bits 0 high flow, 1 low flow, 2 flow between the limits; bits in the latch register stay
        ' set until ae,r.
        Select Case AlarmState(alarms("fa"), flowNow)
            Case "H" : current = current Or 1
            Case "L" : current = current Or 2
            Case "N" : current = current Or 4
        End Select
        If flowNow > 100 Then current = current Or &H40
        AlarmState(alarms("ta"), gasTempK)
        AlarmState(alarms("pa"), ambientPsia)
        aeCurrent = current
        aeLatched = aeLatched Or (current And aeLatch)
    End Sub

    Private Function AlarmState(ByVal a As Alarm, ByVal value As Double) As String
        If a.Mode <> "E" Then Return "D"
        Dim state As String = "N"
        If value > Val(a.High) Then
            state = "H"
        ElseIf value < Val(a.Low) Then
            state = "L"
        End If
        If a.Latch = "1" AndAlso a.Latched <> "N" AndAlso state = "N" Then Return a.Latched
        a.Latched = state
        Return state
    End Function

    ' The flow as the sensor reports it: the span register scales it (so a span write shows in f).
    Private Function ReportedPct() As Double
        Dim spanNow As Double = Val(regs(59))
        Dim scale As Double = If(span0 > 0 AndAlso spanNow > 0, spanNow / span0, 1)
        Return Math.Max(0, flowPct * scale + zeroOffset)
    End Function

    Private Function FullScale() As Double
        Return Val(regs(20))
    End Function

    ' Converts a flow in standard litres per minute to a unit like "SL/min", "SmL/sec", "kg/hr", "%FS".
    Private Function InUnit(ByVal litresPerMinute As Double, ByVal pct As Double, ByVal unit As String) As Double
        Dim u As String = unit.Replace(" ", "")
        If u.ToUpperInvariant().Contains("%FS") Then Return pct
        If u.ToUpperInvariant() = "USER" Then
            Dim perMin As Double = litresPerMinute * Val(regs(126))
            Dim timeBase() As Double = {1 / 60.0, 1, 60, 1440}
            Dim tb As Integer = CInt(Val(regs(127)))
            Return perMin * timeBase(Math.Max(0, Math.Min(3, tb)))
        End If
        Dim slash As Integer = u.IndexOf("/"c)
        If slash < 0 Then Return litresPerMinute
        Dim amount As String = u.Substring(0, slash)
        Dim per As String = u.Substring(slash + 1).ToLowerInvariant()
        Dim perMinute As Double
        Select Case per
            Case "sec", "s" : perMinute = 1 / 60.0
            Case "hr", "h" : perMinute = 60
            Case "day", "d" : perMinute = 1440
            Case Else : perMinute = 1
        End Select
        Dim factors As New Dictionary(Of String, Double) From {
            {"uL", 1000000.0}, {"mL", 1000.0}, {"L", 1}, {"m3", 0.001}, {"f3", 1 / 28.3168}, {"cm3", 1000.0},
            {"g", 1.2506}, {"kg", 0.0012506}, {"lb", 0.0027571}, {"mg", 1250.6}}
        If (amount.StartsWith("S") OrElse amount.StartsWith("N")) AndAlso factors.ContainsKey(amount.Substring(1)) Then amount = amount.Substring(1)
        Dim f As Double = If(factors.ContainsKey(amount), factors(amount), 1)
        Return litresPerMinute * f * perMinute
    End Function

    Private Function MassFlowText() As String
        Dim pct As Double = ReportedPct() + (rnd.NextDouble() - 0.5) * 0.04
        Return Fmt(InUnit(FullScale() * pct / 100.0, pct, massUnit), "0.00")
    End Function

    Private Function VolFlowText() As String
        Dim pct As Double = ReportedPct() + (rnd.NextDouble() - 0.5) * 0.04
        ' Volume flow at the gas temperature against 21.1 C standard.
        Dim actual As Double = FullScale() * pct / 100.0 * gasTempK / 294.25 * 14.696 / ambientPsia
        Return Fmt(InUnit(actual, pct, volUnit), "0.00")
    End Function

    Private Shared Function Fmt(ByVal v As Double, ByVal pattern As String) As String
        Return v.ToString(pattern, Inv)
    End Function

    Private Shared Function Hex4(ByVal v As Integer) As String
        Return (v And &HFFFF).ToString("X4")
    End Function

    ' The program compares unit text literally: centred in 7 characters, the extra space on the left.
    Private Shared Function Pad7(ByVal unit As String) As String
        If unit.ToUpperInvariant() = "USER" Then Return "USER  "
        If unit.Length >= 7 Then Return unit
        Dim room As Integer = 7 - unit.Length
        Dim left As Integer = room - room \ 2
        Return New String(" "c, left) & unit & New String(" "c, room - left)
    End Function

    Private Function GasName(ByVal index As Integer) As String
        If index >= 0 AndAlso index < Gases.Names.Length Then Return Gases.Names(index)
        If index >= 200 AndAlso index - 200 < mixtures.Count Then Return mixtures(index - 200)(2)
        Return "Gas " & index.ToString(Inv)
    End Function

    Private Function MotorRegister() As Integer
        Dim reg As Integer = &H1E00
        If valveMoving Then
            reg = reg Or &H2 Or &H60
            If valveClosing Then reg = reg Or &H10
        End If
        If valveHomed Then reg = reg Or &H4
        Return reg
    End Function

    Private Function ValveRegister() As Integer
        Dim reg As Integer = 0
        If valvePos <= 0.5 Then reg = reg Or &H10
        If valvePos >= 99.5 Then reg = reg Or &H20
        If controlStopped Then reg = reg Or If(valvePos <= 0.5, &H40, &H80)
        Return reg
    End Function

    Private Function AlarmEvents() As Integer
        Return aeCurrent Or aeLatched
    End Function

    ' ----- commands -----

    ''' <summary>Runs one command and returns the reply payload (never empty).</summary>
    Friend Function Handle(ByVal commandLine As String) As String
        Update()
        messages += 1
        Dim parts() As String = commandLine.Split(","c)
        Dim cmd As String = parts(0).Trim()
        Dim args As New List(Of String)
        For k As Integer = 1 To parts.Length - 1
            args.Add(parts(k))
        Next
        ' An empty trailing field is not an argument (the program counts it so too).
        While args.Count > 0 AndAlso args(args.Count - 1) = "" AndAlso cmd <> "mw"
            args.RemoveAt(args.Count - 1)
        End While
        If cmd <> "read" Then calReads = -1
        Dim reply As String
        Try
            reply = Run(cmd, args, commandLine)
        Catch ex As Exception
            reply = "ERR:" & cmd
        End Try
        If String.IsNullOrEmpty(reply) Then reply = "ERR:" & cmd
        Return reply
    End Function

    Private Function Arg(ByVal args As List(Of String), ByVal i As Integer) As String
        Return If(i < args.Count, args(i), "")
    End Function

    Private Function Run(ByVal cmd As String, ByVal args As List(Of String), ByVal line As String) As String
        Select Case cmd
            Case "f"
                Return MassFlowText() & "," & VolFlowText()
            Case "pi"
                Return MassFlowText() & "," & VolFlowText() & "," & Fmt(totals(1).Reading, "0.00") & "," & Fmt(totals(2).Reading, "0.00") & "," &
                    Fmt(gasTempK - 273.15, "0.0") & "," & Fmt(ambientPsia, "0.000") & "," & AlarmLetter("fa") & "," & AlarmLetter("ta") & "," &
                    AlarmLetter("pa") & "," & Hex4(AlarmEvents() And aeMask) & "," & Hex4((deBits Or deLatched) And deMask)
            Case "di"
                Dim gas As String = If(gasTableLetter <> "", gasTableLetter, gasIndex.ToString(Inv))
                Return "DI:" & gas & "," & GasName(gasIndex) & "," & Fmt(FullScale(), "0.0") & "," & Pad7(massUnit) & "," & Pad7(volUnit) & "," &
                    totals(1).Mode & "," & totals(2).Mode & "," & regs(32) & "," & If(modBusPresent, "0", "1")
            Case "mr" : Return MemoryRead(CInt(Val(Arg(args, 0))))
            Case "mw" : Return MemoryWrite(line)
            Case "g"
                If args.Count > 0 Then gasIndex = CInt(Val(args(0)))
                Return "G:" & gasIndex.ToString(Inv) & "," & GasName(gasIndex)
            Case "u"
                If args.Count >= 2 AndAlso args(0).ToUpperInvariant() = "USER" Then
                    massUnit = "USER"
                    regs(126) = args(1)
                    If args.Count > 2 Then regs(127) = args(2)
                    If args.Count > 3 Then regs(128) = args(3)
                    Return "U:USER," & regs(126) & "," & regs(127) & "," & regs(128)
                End If
                If args.Count = 1 Then massUnit = args(0).Trim()
                Return "U:" & Pad7(massUnit)
            Case "vu"
                If args.Count > 0 Then volUnit = args(0).Trim()
                Return "VU:" & volUnit
            Case "pu"
                If args.Count > 0 Then pressUnit = args(0).Trim()
                Return "PU:" & pressUnit
            Case "tu"
                If args.Count > 0 Then tempUnit = args(0).Trim().ToUpperInvariant()
                Return "TU:" & tempUnit
            Case "vp"
                If args.Count > 0 Then
                    manualValve = True
                    valveTarget = Math.Max(0, Math.Min(100, Val(args(0))))
                End If
                Return "VP:" & If(manualValve, "M", "A") & "," & Fmt(Math.Max(0, Math.Min(100, valvePos)), "0.0")
            Case "ap"
                Return "AP:" & Fmt(ambientPsia + 0.05 * ReportedPct() / 100.0, "0.00")
            Case "ai" : Return AnalogInput(args)
            Case "ao"
                Select Case Arg(args, 0)
                    Case "m"
                        If args.Count > 1 Then settings("AOM") = args(1) : regs(160) = args(1)
                        Return "AOM:" & settings("AOM")
                    Case "s"
                        Return "AOS:" & If((AlarmEvents() And aeMask And &HFF) <> 0, "Y", "N")
                End Select
                Return "AO" & Arg(args, 0).ToUpperInvariant() & ":" & Arg(args, 1)
            Case "pc" : Return Setting("PC", args, 0)
            Case "tc" : Return "TC" & Arg(args, 0).ToUpperInvariant() & ":OK"
            Case "cm" : Return ControlOrMixture(args)
            Case "s"
                If args.Count > 0 Then
                    setpoint = Math.Max(0, Math.Min(100, Val(args(0))))
                    controlling = True
                    manualValve = False
                End If
                Return "S:" & Hex4(MotorRegister()) & "," & (ValveRegister()).ToString("X2")
            Case "c" : Return Clock(args)
            Case "t" : Return Total(args)
            Case "fa", "ta", "pa" : Return AlarmCommand(cmd, args)
            Case "ae" : Return EventCommand("AE", args)
            Case "de" : Return EventCommand("DE", args)
            Case "r"
                If args.Count > 0 AndAlso args(0) <> "s" Then settings("R") = args(0)
                Return "R:" & settings("R")
            Case "l"
                If args.Count = 0 Then Return "L:" & settings("L")
                If args(0) = "s" AndAlso args.Count > 1 Then args(1) = Hex4(HexValue(args(1).Replace("0x", "").Replace("0X", "")))
                Return Setting("L" & args(0).ToUpperInvariant(), args, 1)
            Case "sc" : Return Setting("SC" & Arg(args, 0).ToUpperInvariant(), args, 1)
            Case "mb"
                Select Case Arg(args, 0)
                    Case "d" : Return "MBD:" & messages & ",0," & messages & ",0"
                    Case "r" : messages = 0 : Return "MBR:Done"
                End Select
                Return Setting("MB" & Arg(args, 0).ToUpperInvariant(), args, 1)
            Case "p" : Return PulseOutput(args)
            Case "z" : Return Zero(args)
            Case "read" : Return ReadChannel(CInt(Val(Arg(args, 0))))
            Case "write" : Return WriteAction(args)
        End Select
        Return "ERR:" & cmd
    End Function

    ' "<TAG>:<value>"; a set form stores the arguments from index 'first' on.
    Private Function Setting(ByVal tag As String, ByVal args As List(Of String), ByVal first As Integer) As String
        If args.Count > first Then settings(tag) = String.Join(",", args.Skip(first))
        If Not settings.ContainsKey(tag) Then settings(tag) = "0"
        Return tag & ":" & settings(tag)
    End Function

    Private Function MemoryRead(ByVal index As Integer) As String
        Select Case index
            Case 43 : Return Address
            Case 129 : Return mixtures.Count.ToString(Inv)
            Case 160 : Return settings("AOM")
            Case 1000 : Return "BD:" & If(backdoor, "Y", "N")
        End Select
        Dim value As String = Nothing
        If regs.TryGetValue(index, value) AndAlso value <> "" Then Return value
        Return "0"
    End Function

    Private Function MemoryWrite(ByVal line As String) As String
        ' Everything after the second comma is the value, commas and spaces included.
        Dim first As Integer = line.IndexOf(","c)
        Dim second As Integer = line.IndexOf(","c, first + 1)
        Dim indexText As String = If(second > 0, line.Substring(first + 1, second - first - 1), line.Substring(first + 1))
        Dim value As String = If(second > 0, line.Substring(second + 1), "")
        Dim index As Integer = CInt(Val(indexText))
        Dim reply As String = "MW," & index.ToString(Inv) & "," & value
        Select Case index
            Case 43
                If HexValue(value) > 0 Then Address = NormalAddress(value)
            Case 129
            Case 160 : settings("AOM") = value
            Case 1000 : backdoor = (Val(value) <> 0) : If backdoor Then calReads = 0
        End Select
        If index <> 1000 AndAlso index <> 129 Then regs(index) = value
        Return reply
    End Function

    Private Function AnalogInput(ByVal args As List(Of String)) As String
        Select Case Arg(args, 0)
            Case "m" : Return Setting("AIM", args, 1)
            Case "d" : Return Setting("AID", args, 1)
            Case "b" : Return Setting("AIB", args, 1)
        End Select
        Return "AI" & Arg(args, 0).ToUpperInvariant() & ":0"
    End Function

    Private Function ControlOrMixture(ByVal args As List(Of String)) As String
        If args.Count = 0 Then Return "CM:" & controlMode
        If args(0) = "d" Then
            If mixtures.Count > 0 Then mixtures.RemoveAt(mixtures.Count - 1)
            Return "CMD:" & mixtures.Count.ToString(Inv)
        End If
        Dim n As Integer = CInt(Val(args(0)))
        If n < 200 Then
            controlMode = args(0)
            Return "CM:" & controlMode
        End If
        Dim i As Integer = n - 200
        If args.Count >= 4 Then
            Dim mix() As String = {args(1), args(2), args(3)}
            If i < mixtures.Count Then
                mixtures(i) = mix
            Else
                mixtures.Add(mix)
                i = mixtures.Count - 1
            End If
            Return "CM" & (200 + i).ToString(Inv) & "W:" & mix(2)
        End If
        If i >= mixtures.Count Then Return "CM" & n.ToString(Inv) & ":NONE"
        If args.Count > 1 AndAlso args(1) = "c" Then Return "CM" & n.ToString(Inv) & "C:" & mixtures(i)(0) & "," & mixtures(i)(1)
        Return "CM" & n.ToString(Inv) & ":" & mixtures(i)(2)
    End Function

    Private Function Clock(ByVal args As List(Of String)) As String
        Select Case Arg(args, 0)
            Case "p"
                Return "CP:" & Fmt(powerUpOffsetH + (DateTime.Now - Started).TotalHours, "0.00")
            Case "t"
                If Arg(args, 1) = "z" Then
                    maintenanceBase = 0
                    maintenanceZeroAt = DateTime.Now
                    Return "CT:Z"
                End If
                Return "CT:" & Fmt(maintenanceBase + (DateTime.Now - maintenanceZeroAt).TotalHours, "0.0")
            Case "s" : Return Setting("CS", args, 1)
            Case "n" : Return Setting("CN", args, 1)
        End Select
        Return "C" & Arg(args, 0).ToUpperInvariant() & ":0"
    End Function

    Private Function Total(ByVal args As List(Of String)) As String
        Dim n As Integer = CInt(Val(Arg(args, 0)))
        If n < 1 OrElse n > 2 Then Return "ERR:t"
        Dim t As Totalizer = totals(n)
        Dim tag As String = "T" & n.ToString(Inv)
        Dim sub1 As String = Arg(args, 1)
        Select Case sub1
            Case "s"
                Return tag & "S:" & t.Mode & "," & t.StartFlow & "," & t.Limit & "," & t.PODelay & "," & t.AutoReset & "," & t.ARDelay
            Case "E", "D", "e", "d"
                t.Mode = sub1.ToUpperInvariant()
                Return tag & ":" & t.Mode
            Case "c"
                If args.Count > 2 Then t.StartFlow = args(2)
                If args.Count > 3 Then t.Limit = args(3)
                Return tag & "C:" & t.StartFlow & "," & t.Limit
            Case "p"
                If args.Count > 2 Then t.PODelay = args(2)
                Return tag & "P:" & t.PODelay
            Case "i"
                If args.Count > 2 Then t.ARDelay = args(2)
                Return tag & "I:" & t.ARDelay
            Case "a"
                If args.Count > 2 Then t.AutoReset = args(2)
                Return tag & "A:" & t.AutoReset
            Case "r"
                Return tag & "R:" & Fmt(t.Reading, "0.00")
            Case "l"
                If args.Count > 2 Then t.Locked = args(2)
                Return tag & "L:" & t.Locked
            Case "z"
                If t.Locked = "1" Then Return tag & "Z:LOCKED"
                t.Reading = 0
                aeLatched = aeLatched And Not (1 << (2 + n))
                aeCurrent = aeCurrent And Not (1 << (2 + n))
                Return tag & "Z"
            Case "b"
                If t.Locked = "1" Then Return tag & "B:LOCKED"
                Return tag & "B"
        End Select
        Return "ERR:t"
    End Function

    Private Function AlarmLetter(ByVal cmd As String) As String
        Dim a As Alarm = alarms(cmd)
        If a.Mode <> "E" Then Return If(cmd = "fa", "N", "D")
        Select Case cmd
            Case "fa" : Return AlarmState(a, ReportedPct())
            Case "ta" : Return AlarmState(a, gasTempK)
        End Select
        Return AlarmState(a, ambientPsia)
    End Function

    Private Function AlarmCommand(ByVal cmd As String, ByVal args As List(Of String)) As String
        Dim a As Alarm = alarms(cmd)
        Dim sub1 As String = Arg(args, 0)
        Select Case sub1
            Case "s"
                Return a.Tag & "S:" & a.Mode & "," & a.High & "," & a.Low & "," & a.Delay & "," & a.Latch & "," & a.PowerUpDelay
            Case "E", "D"
                a.Mode = sub1
                Return a.Tag & ":" & a.Mode
            Case "c"
                If args.Count > 1 Then a.High = args(1)
                If args.Count > 2 Then a.Low = args(2)
                Return a.Tag & "C:" & a.High & "," & a.Low
            Case "a"
                If args.Count > 1 Then a.Delay = args(1)
                Return a.Tag & "A:" & a.Delay
            Case "p"
                If args.Count > 1 Then a.PowerUpDelay = args(1)
                Return a.Tag & "P:" & a.PowerUpDelay
            Case "l"
                If args.Count > 1 Then a.Latch = args(1)
                Return a.Tag & "L:" & a.Latch
            Case "r"
                Return a.Tag & "R:" & AlarmLetter(cmd)
        End Select
        Return "ERR:" & cmd
    End Function

    Private Function EventCommand(ByVal tag As String, ByVal args As List(Of String)) As String
        Dim isAE As Boolean = (tag = "AE")
        Dim sub1 As String = Arg(args, 0)
        Select Case sub1
            Case ""
                If isAE Then Return "AE:" & Hex4(AlarmEvents() And aeMask)
                Return "DE:" & Hex4((deBits Or deLatched) And deMask)
            Case "m", "l"
                If args.Count > 1 Then
                    Dim v As Integer = HexValue(args(1).Replace("0x", "").Replace("0X", ""))
                    If v >= 0 Then
                        If isAE AndAlso sub1 = "m" Then aeMask = v
                        If isAE AndAlso sub1 = "l" Then aeLatch = v
                        If Not isAE AndAlso sub1 = "m" Then deMask = v
                        If Not isAE AndAlso sub1 = "l" Then deLatch = v
                    End If
                End If
                Dim value As Integer
                If sub1 = "m" Then value = If(isAE, aeMask, deMask) Else value = If(isAE, aeLatch, deLatch)
                Return tag & sub1.ToUpperInvariant() & ":" & Hex4(value)
            Case "r"
                If isAE Then aeLatched = 0 Else deLatched = 0
                Return tag & "R:0"
        End Select
        Return "ERR:" & tag.ToLowerInvariant()
    End Function

    Private Function PulseOutput(ByVal args As List(Of String)) As String
        Dim sub1 As String = Arg(args, 0)
        Select Case sub1
            Case "s" : Return "PS:" & settings("P") & "," & settings("PF") & "," & settings("PU") & "," & settings("PT")
            Case "q"
                ' Pulses waiting: the totalizer volume not yet paid out, capped as the firmware's queue.
                Dim perPulse As Double = Math.Max(0.001, Val(settings("PU")))
                Dim queued As Integer = If(settings("P") = "E", CInt(Math.Min(999, (totals(1).Reading / perPulse) Mod 1000)), 0)
                Return "PQ:" & queued.ToString(Inv)
            Case "E", "D"
                settings("P") = sub1
                Return "P:" & sub1
        End Select
        Return Setting("P" & sub1.ToUpperInvariant(), args, 1)
    End Function

    Private Function Zero(ByVal args As List(Of String)) As String
        Dim sub1 As String = Arg(args, 0)
        Select Case sub1.ToLowerInvariant()
            Case "n"
                zeroOffset = 0
                Return "ZN"
            Case "w" : Return "ZW"
            Case "a"
                If args.Count > 1 AndAlso Val(args(1)) > 0 Then ambientPsia = Val(args(1))
                Return "ZA:" & Fmt(ambientPsia, "0.000")
            Case "s"
                Return "ZS:512," & Fmt(zeroOffset * 100, "0") & "," & If(zeroOffset = 0, "D", "I")
            Case "v" : Return "ZV,512"
            Case "t" : Return Setting("ZT", args, 1)
            Case "d"
                Dim tag As String = "ZD" & Arg(args, 1).ToUpperInvariant()
                Dim rest As New List(Of String)(args.Skip(1))
                Return Setting(tag, rest, 1)
        End Select
        Return "ERR:z"
    End Function

    ' Analog-input signal: volts, or mA for type 3 (4-20 mA).
    Private Function AnalogCounts(ByVal signal As Double) As Integer
        Dim countsPerUnit As Double
        Select Case settings("AIM")
            Case "1" : countsPerUnit = 400
            Case "3" : countsPerUnit = 200
            Case Else : countsPerUnit = 800
        End Select
        Return CInt(20 + countsPerUnit * signal) + rnd.Next(-2, 3)
    End Function

    Private Function ReadChannel(ByVal n As Integer) As String
        Select Case n
            Case 0
                Dim signal As Double = analogSignal
                If calReads >= 0 AndAlso calReads < 20 Then
                    Dim highs() As Double = {5.0, 10.0, 5.0, 20.0}
                    Dim lows() As Double = {0.025, 0.05, 1.0, 4.0}
                    Dim type As Integer = Math.Max(0, Math.Min(3, CInt(Val(settings("AIM")))))
                    signal = If(calReads < 10, highs(type), lows(type))
                    calReads += 1
                End If
                Return "ADC0:" & settings("AIM") & "," & AnalogCounts(signal).ToString(Inv)
            Case 1
                Dim pct As Double
                Select Case settings("AIM")
                    Case "1" : pct = analogSignal / 10 * 100
                    Case "2" : pct = (analogSignal - 1) / 4 * 100
                    Case "3" : pct = (analogSignal - 4) / 16 * 100
                    Case Else : pct = analogSignal / 5 * 100
                End Select
                Return "ADC1:" & Fmt(pct, "0.0")
            Case 6
                Return "ADC6:" & Fmt(ambientPsia, "0.000") & "," & CInt(ambientPsia * 50000 + rnd.Next(-20, 21)).ToString(Inv)
            Case 7
                Return "ADC7:" & CInt(ReportedPct() / 100.0 * Val(regs(59))).ToString(Inv)
            Case 8
                Dim counts As Integer = CInt(Val(regs(147)) + (gasTempK - Val(regs(208))) / 0.01) + rnd.Next(-20, 21)
                Dim kelvin As Double = Val(regs(208)) + (counts - Val(regs(147))) * 0.01
                Return "GST:" & counts.ToString(Inv) & "," & Fmt(kelvin, "0.00")
            Case 12
                Return CInt(ReportedPct() / 100.0 * Val(regs(59))).ToString(Inv)
            Case 13
                Return "RD13:" & Fmt(gasTempK - 273.15 + 12.5, "0.0")
            Case 14
                Return "CNL:" & Hex4(MotorRegister()) & ",DAC:" & Hex4(dacCode)
        End Select
        Return "RD" & n.ToString(Inv) & ":" & (1000 + 37 * n).ToString(Inv)
    End Function

    Private Function WriteAction(ByVal args As List(Of String)) As String
        Dim n As String = Arg(args, 0)
        Dim v As String = Arg(args, 1)
        Select Case n
            Case "9"
                eepromOpen = (v = "19870707" OrElse v = "10962" OrElse v = "19840208")
                Return If(eepromOpen, "EEPROM OPEN", "EEPROM CLOSED")
            Case "1"
                If v = "1" Then
                    manualValve = False
                    controlling = False
                    controlStopped = True
                    valvePos = 0
                    valveTarget = 0
                    valveHomed = True
                End If
            Case "4"
                controlStopped = (v.ToUpperInvariant() = "Y")
                If Not controlStopped Then valveHomed = False
            Case "0"
                dacCode = CInt(Val(v))
        End Select
        Return "WR:" & n & "," & v
    End Function

End Class
