''' <summary>
''' Settings of the main serial port (UserPort1) and of the communication control values. MainForm
''' creates one instance, fills it from My.Settings before it is ever shown, and reads its controls
''' directly. OK raises the events MainForm handles (SetPortParameters, SetControlParameters) and
''' stores the values in My.Settings; Cancel or the close box puts back the values the dialog was
''' opened with.
''' </summary>
Public Class PortSettingsDialog

    Friend Event UserInterfaceData(ByVal action As String, ByVal formText As String, ByVal textColor As Color)
    Friend Event UserInterfacePortSettings(ByVal userPort As String, ByVal userBitRate As Integer, ByVal userHandshake As IO.Ports.Handshake, ByVal userInterfaceType As Boolean, ByVal userTxRxMonitor As Boolean)
    Friend Event UserInterfaceControlSettings(ByVal userErrorRep As Boolean, ByVal userNumOfErrors As Integer, ByVal userPVSampleInt As Integer, ByVal userLogSampleInt As Integer, ByVal userRxTimeOut As Integer, ByVal userPIlogMask As Integer)

    ' Baseline of the port values last applied (SavePortParameters). Nothing until then, so the
    ' first apply always counts as a change.
    Friend oldPortName As String
    Private oldBitRate As Integer
    Private oldHandshake As IO.Ports.Handshake
    Private oldInterfaceType As String
    Private oldTxRxMonitor As Boolean

    ' Baseline of the control values last applied (SaveControlParameters).
    Private controlsSaved As Boolean
    Private oldErrorRep As Boolean
    Private oldNumOfErrors As Integer
    Private oldPVSampleInt As Integer
    Private oldLogSampleInt As Integer
    Private oldRxTimeOut As Integer
    Private oldPIlogMask As Integer

    ' Values shown when the dialog was opened, put back on Cancel.
    Private shownValues() As Object
    Private shownChecks() As Boolean

    Public Sub New()
        InitializeComponent()

        Me.cmbBitRate.Items.AddRange(New Object() {1200, 2400, 4800, 9600, 19200, 38400, 57600, 115200})
        For Each hs As IO.Ports.Handshake In [Enum].GetValues(GetType(IO.Ports.Handshake))
            Me.cmbHandshaking.Items.Add(hs)
        Next
        Me.cmbInterfaceType.Items.AddRange(New Object() {"RS-232", "RS-485"})

        ' Every combo holds a selection from the start, since MainForm reads SelectedItem before
        ' the dialog is ever shown. The port list may be empty.
        SelectBitRate(9600)
        SelectHandshaking(IO.Ports.Handshake.None)
        SelectInterfaceType(True)
        DisplayComPorts()
    End Sub

    ''' <summary>Reloads cmbPort from ComPorts.myPortNames, in the same order.</summary>
    Friend Sub DisplayComPorts()
        Dim current As String = CStr(Me.cmbPort.SelectedItem)

        Me.cmbPort.Items.Clear()
        If ComPorts.myPortNames IsNot Nothing Then
            For Each name As String In ComPorts.myPortNames
                Me.cmbPort.Items.Add(name)
            Next
        End If
        If Me.cmbPort.Items.Count > 0 Then
            Me.cmbPort.SelectedIndex = Math.Max(0, IndexOfPort(current))
        End If
    End Sub

    ''' <summary>Selects the named port (case ignored), or the first port if it is absent.</summary>
    Friend Sub SelectComPort(ByVal portName As String)
        If Me.cmbPort.Items.Count = 0 Then DisplayComPorts()
        If Me.cmbPort.Items.Count > 0 Then
            Me.cmbPort.SelectedIndex = Math.Max(0, IndexOfPort(portName))
        End If
    End Sub

    Private Function IndexOfPort(ByVal portName As String) As Integer
        For i As Integer = 0 To Me.cmbPort.Items.Count - 1
            If String.Compare(CStr(Me.cmbPort.Items(i)), portName, True) = 0 Then Return i
        Next
        Return -1
    End Function

    Friend Sub SelectBitRate(ByVal bitRate As Integer)
        If Not Me.cmbBitRate.Items.Contains(bitRate) Then Me.cmbBitRate.Items.Add(bitRate)
        Me.cmbBitRate.SelectedItem = bitRate
    End Sub

    Friend Sub SelectHandshaking(ByVal handshake As IO.Ports.Handshake)
        Me.cmbHandshaking.SelectedItem = handshake
    End Sub

    ''' <summary>True selects RS-485 (the bus), False selects RS-232.</summary>
    Friend Sub SelectInterfaceType(ByVal rs485 As Boolean)
        Me.cmbInterfaceType.SelectedItem = If(rs485, "RS-485", "RS-232")
    End Sub

    ''' <summary>The PI log column mask: bit 0 is CheckBox2 up to bit 10, CheckBox12.</summary>
    Friend Function GetPIlogMask() As Integer
        Dim boxes() As CheckBox = PIlogBoxes()
        Dim mask As Integer = 0
        For i As Integer = 1 To 11
            If boxes(i).Checked Then mask = mask Or (1 << (i - 1))
        Next
        Return mask
    End Function

    Private Function PIlogBoxes() As CheckBox()
        Return New CheckBox() {CheckBox1, CheckBox2, CheckBox3, CheckBox4, CheckBox5, CheckBox6, _
                               CheckBox7, CheckBox8, CheckBox9, CheckBox10, CheckBox11, CheckBox12}
    End Function

    ''' <summary>True while the port selections differ from those last applied.</summary>
    Friend ReadOnly Property ParameterChanged() As Boolean
        Get
            Return String.Compare(Me.oldPortName, CStr(Me.cmbPort.SelectedItem), True) <> 0 _
                OrElse Me.oldBitRate <> CInt(Me.cmbBitRate.SelectedItem) _
                OrElse Me.oldHandshake <> DirectCast(Me.cmbHandshaking.SelectedItem, IO.Ports.Handshake) _
                OrElse Me.oldInterfaceType <> CStr(Me.cmbInterfaceType.SelectedItem) _
                OrElse Me.oldTxRxMonitor <> Me.chkMonitor.Checked
        End Get
    End Property

    ''' <summary>True while the control values differ from those last applied.</summary>
    Friend ReadOnly Property ControlParameterChanged() As Boolean
        Get
            Return Not Me.controlsSaved _
                OrElse Me.oldErrorRep <> Me.chkErrorRep.Checked _
                OrElse Me.oldNumOfErrors <> CInt(Me.numErrEventLimit.Value) _
                OrElse Me.oldPVSampleInt <> CInt(Val(Me.txtSampleInterval.Text)) _
                OrElse Me.oldLogSampleInt <> CInt(Val(Me.txtLogSampleInterval.Text)) _
                OrElse Me.oldRxTimeOut <> CInt(Val(Me.txtRxTimeOut.Text)) _
                OrElse Me.oldPIlogMask <> GetPIlogMask()
        End Get
    End Property

    Friend Sub SavePortParameters()
        Me.oldPortName = CStr(Me.cmbPort.SelectedItem)
        Me.oldBitRate = CInt(Me.cmbBitRate.SelectedItem)
        Me.oldHandshake = DirectCast(Me.cmbHandshaking.SelectedItem, IO.Ports.Handshake)
        Me.oldInterfaceType = CStr(Me.cmbInterfaceType.SelectedItem)
        Me.oldTxRxMonitor = Me.chkMonitor.Checked
    End Sub

    Friend Sub SaveControlParameters()
        Me.controlsSaved = True
        Me.oldErrorRep = Me.chkErrorRep.Checked
        Me.oldNumOfErrors = CInt(Me.numErrEventLimit.Value)
        Me.oldPVSampleInt = CInt(Val(Me.txtSampleInterval.Text))
        Me.oldLogSampleInt = CInt(Val(Me.txtLogSampleInterval.Text))
        Me.oldRxTimeOut = CInt(Val(Me.txtRxTimeOut.Text))
        Me.oldPIlogMask = GetPIlogMask()
    End Sub

    Private Sub PortSettingsDialog_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.VisibleChanged
        If Not Me.Visible Then Exit Sub
        Me.shownValues = New Object() {Me.cmbPort.SelectedItem, Me.cmbBitRate.SelectedItem, Me.cmbHandshaking.SelectedItem, _
            Me.cmbInterfaceType.SelectedItem, Me.chkOpenComPortOnStartup.Checked, Me.chkMonitor.Checked, Me.chkErrorRep.Checked, _
            Me.numErrEventLimit.Value, Me.txtSampleInterval.Text, Me.txtLogSampleInterval.Text, Me.txtRxTimeOut.Text}
        Dim boxes() As CheckBox = PIlogBoxes()
        ReDim Me.shownChecks(boxes.Length - 1)
        For i As Integer = 0 To boxes.Length - 1
            Me.shownChecks(i) = boxes(i).Checked
        Next
    End Sub

    Private Sub PortSettingsDialog_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles MyBase.FormClosing
        If Me.DialogResult = DialogResult.OK OrElse Me.shownValues Is Nothing Then Exit Sub
        ' Cancel or the close box: put back what was shown, so SavePreferences at exit does not
        ' store edits that were never applied.
        If Me.shownValues(0) IsNot Nothing Then Me.cmbPort.SelectedItem = Me.shownValues(0)
        Me.cmbBitRate.SelectedItem = Me.shownValues(1)
        Me.cmbHandshaking.SelectedItem = Me.shownValues(2)
        Me.cmbInterfaceType.SelectedItem = Me.shownValues(3)
        Me.chkOpenComPortOnStartup.Checked = CBool(Me.shownValues(4))
        Me.chkMonitor.Checked = CBool(Me.shownValues(5))
        Me.chkErrorRep.Checked = CBool(Me.shownValues(6))
        Me.numErrEventLimit.Value = CDec(Me.shownValues(7))
        Me.txtSampleInterval.Text = CStr(Me.shownValues(8))
        Me.txtLogSampleInterval.Text = CStr(Me.shownValues(9))
        Me.txtRxTimeOut.Text = CStr(Me.shownValues(10))
        Dim boxes() As CheckBox = PIlogBoxes()
        For i As Integer = 0 To boxes.Length - 1
            boxes(i).Checked = Me.shownChecks(i)
        Next
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim pvSampleInt As Integer = CInt(Val(Me.txtSampleInterval.Text))
        Dim logSampleInt As Integer = CInt(Val(Me.txtLogSampleInterval.Text))
        Dim rxTimeOut As Integer = CInt(Val(Me.txtRxTimeOut.Text))

        ' The reply time-out becomes a timer interval, which must be at least 1.
        If pvSampleInt < 1 OrElse logSampleInt < 1 OrElse rxTimeOut < 1 Then
            MessageBox.Show("The sample intervals and the reply time-out must be whole numbers above 0.", Me.Text)
            Exit Sub
        End If
        Me.txtSampleInterval.Text = CStr(pvSampleInt)
        Me.txtLogSampleInterval.Text = CStr(logSampleInt)
        Me.txtRxTimeOut.Text = CStr(rxTimeOut)

        ' MainForm applies the port values only while ParameterChanged is True, and then calls
        ' SavePortParameters itself; the same for the control values.
        RaiseEvent UserInterfacePortSettings(CStr(Me.cmbPort.SelectedItem), CInt(Me.cmbBitRate.SelectedItem), _
            DirectCast(Me.cmbHandshaking.SelectedItem, IO.Ports.Handshake), CStr(Me.cmbInterfaceType.SelectedItem) <> "RS-232", Me.chkMonitor.Checked)
        RaiseEvent UserInterfaceControlSettings(Me.chkErrorRep.Checked, CInt(Me.numErrEventLimit.Value), pvSampleInt, logSampleInt, rxTimeOut, GetPIlogMask())

        If Me.cmbPort.SelectedIndex > -1 Then My.Settings.ComPort = CStr(Me.cmbPort.SelectedItem)
        My.Settings.BitRate = CInt(Me.cmbBitRate.SelectedItem)
        My.Settings.Handshaking = DirectCast(Me.cmbHandshaking.SelectedItem, IO.Ports.Handshake)
        My.Settings.InterfaceType = CStr(Me.cmbInterfaceType.SelectedItem) <> "RS-232"
        My.Settings.OpenComPortOnStartup = Me.chkOpenComPortOnStartup.Checked
        My.Settings.TxRxMonitor = Me.chkMonitor.Checked
        My.Settings.ErrorRep = Me.chkErrorRep.Checked
        My.Settings.NumOfErrors = CInt(Me.numErrEventLimit.Value)
        My.Settings.PVSampleInt = pvSampleInt
        My.Settings.LogSampleInt = logSampleInt
        My.Settings.RxTimeOut = rxTimeOut
        My.Settings.PIlogMask = GetPIlogMask()
        My.Settings.PIlogHeader = Me.CheckBox1.Checked
        My.Settings.Save()

        RaiseEvent UserInterfaceData("DisplayCurrentSettings", "", Color.Black)

        Me.DialogResult = DialogResult.OK
    End Sub

End Class
