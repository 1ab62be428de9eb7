' Parses the text replies a meter sends back over the serial link, stores the values in per-device
' records and mirrors them on whichever forms and panels are open. Each reply is split at its
' first colon into a command name and an argument. Process_CM_Message branches on that name.
' Process_MB_Message branches on myCommandInfo.Arguments(0), the letter of the command that was
' sent, so myCommandInfo must still describe that command when its reply arrives. Values go into
' allGiDevices or allPiDevices at index MainForm.CurDevInd, which has to point at the replying
' device. Both methods return True only for an accepted reply; rejected replies are logged to the
' console and return False.
Imports System.Runtime.InteropServices

Partial Public Class ComPorts

	''' <summary>
	''' Signature for a handler that takes an action string, the text to show on a form and the
	''' colour to show it in.
	''' </summary>
	Friend Delegate Sub UserInterfaceDataEventHandler(ByVal action As String, ByVal formText As String, ByVal textColor As Color)

	''' <summary>
	''' Signature for a writer that takes the text to send and returns a Boolean result.
	''' </summary>
	Friend Delegate Function WriteToComPortDelegate(ByVal textToWrite As String) As Boolean

	''' <summary>
	''' Handles the replies "CM:&lt;mode&gt;", "AOM:&lt;0|1|2&gt;", "AOS:&lt;N|Y&gt;" and the Gas
	''' Mixture Editor's "CM2xx:", "CM2xxC:", "CM2xxW:" and "CMD:". The text
	''' before the first colon is the command name. Everything after that colon, including any
	''' further colons, is the argument.
	''' </summary>
	Friend Function Process_CM_Message(ByVal Reply As String) As Boolean
		Dim statusText As String
		Dim delimPos As Integer
		Dim panelClosed As Boolean
		Dim delimiter As String
		Dim result As Boolean = False
		delimiter = ":"
		panelClosed = False
		statusText = "CM: No Data"
		Dim argument As String
		' Captured once at entry; OptOutPanel controls are touched only when an instance existed
		' at that moment.
		panelClosed = OptOutPanel.panelInstance Is Nothing
		' InStr is 1-based and returns 0 when there is no colon: for "CM:2", delimPos is 3, Left
		' gives "CM" and Mid from position 4 gives "2".
		delimPos = InStr(Reply, delimiter)
		If delimPos > 0 Then
			statusText = Left(Reply, delimPos - 1)
			If statusText = "CM" Then
				argument = Mid(Reply, delimPos + 1)
				If Len(argument) > 0 Then
					' H/W RS485 Address (HW_RS485Find) probes an address with "cm": a CM reply
					' means a meter answers there, during a search or after an address change.
					If HW_RS485Find.SearchAddress_Active Then
						HW_RS485Find.AddressFound = True
						HW_RS485Find.lblReply.Text = Reply
					ElseIf HW_RS485Find.NewAddressCheck_Request Then
						HW_RS485Find.AddressChanged_Success = True
						HW_RS485Find.lblNotify1.ForeColor = Color.Green
						HW_RS485Find.lblNotify1.Text = "Success: new address is " & HW_RS485Find.txtNewAddress.Text
						HW_RS485Find.lblNotify1.Visible = True
						HW_RS485Find.NewAddressCheck_Request = False
					End If
					' Stored before the Select checks the value, so a reply such as "CM:7" is
					' still written to ControlMode, but the method then returns False without
					' touching the status bar.
					allGiDevices(My.Forms.MainForm.CurDevInd).ControlMode = argument
					Try
						Select Case argument
							Case "0"
								statusText = "CM: Analog"
							Case "1"
								statusText = "CM: Digital"
							Case "2"
								statusText = "CM: Speed/Direction"
							Case "3"
								statusText = "CM: Pulse/Direction"
							Case Else
								Return result
						End Select
					Catch ex As Exception
						MessageBox.Show(ex.Message)
					End Try
					' Outside an all-device update run the status bar always shows the mode;
					' during a run it changes only when sync-all is active and the device being
					' handled is the current one.
					If Not My.Forms.MainForm.RunAllPIupdateActive Then
						My.Forms.MainForm.ToolStripStatusLabel10.Text = statusText
					ElseIf My.Forms.MainForm.SyncAllActive Then
						If My.Forms.MainForm.CurDevIndexTmp = My.Forms.MainForm.CurDevInd Then
							My.Forms.MainForm.ToolStripStatusLabel10.Text = statusText
						End If
					End If
				Else
					Console.WriteLine("Argument#1 is missing for 'CM' command")
					Return result
				End If
			ElseIf statusText = "AOM" Then
				' The analog output mode digit is the index of its cmbOptOut2 item.
				argument = Mid(Reply, delimPos + 1)
				If argument = "0" Or argument = "1" Or argument = "2" Then
					allGiDevices(My.Forms.MainForm.CurDevInd).DigOptOut2 = argument
					' Only "0", "1" or "2" reach this point, so CInt yields a valid index for the
					' three-item combo.
					If Not panelClosed Then OptOutPanel.GetInstance().cmbOptOut2.SelectedIndex = CInt(argument)
				Else
					Console.WriteLine("Wrong Reply for Command: AO,M")
					Return result
				End If
			ElseIf statusText = "AOS" Then
				argument = Mid(Reply, delimPos + 1)
				' The reply is accepted only when the sent command had exactly one argument.
				' Unlike the other branches, this value goes into allPiDevices rather than
				' allGiDevices.
				If myCommandInfo.NumOfArg = 1 Then
					If argument = "N" Or argument = "Y" Then
						allPiDevices(My.Forms.MainForm.CurDevInd).AnalogOutAlarmStatus = argument
						If Not panelClosed Then
							OptOutPanel.GetInstance().lblAOutStatus.Text = argument
							' "N" shows green on white; "Y" shows red on yellow.
							If argument = "N" Then
								OptOutPanel.GetInstance().lblAOutStatus.BackColor = Color.White
								OptOutPanel.GetInstance().lblAOutStatus.ForeColor = Color.Green
							Else
								OptOutPanel.GetInstance().lblAOutStatus.BackColor = Color.Yellow
								OptOutPanel.GetInstance().lblAOutStatus.ForeColor = Color.Red
							End If
						End If
					Else
						Console.WriteLine("Wrong Reply for Command: CM,S")
						Return result
					End If
				Else
					Console.WriteLine("Wrong # of Arguments for Command: AO,S")
					Return result
				End If
			ElseIf statusText = "CMD" Then
				' cm,d removes the last mixture and replies with the count left. The list loses the
				' mixture GasMixer held in DeletedNumbeHold when it is the one the meter no longer has.
				GasMixer.TotalNumberOfMixtures = CInt(Mid(Reply, delimPos + 1))
				' Example: DeletedNumbeHold 205 and reply "CMD:5" give 205 - 200 = 5, so list item
				' 5, the sixth entry, is removed. A non-numeric count makes CInt throw above, and
				' no handler here catches it.
				If GasMixer.DeletedNumbeHold - 200 = GasMixer.TotalNumberOfMixtures Then GasMixer.ListBox1.Items.RemoveAt(GasMixer.TotalNumberOfMixtures)
				GasMixer.DeletedNumbeHold = 0
				GasMixer.InitializeGasComponentsTable()
				GasMixer.Timer2.Start()
			ElseIf statusText Like "CM2##" Then
				' The name of a mixture, requested in device index order while GasMixer loads.
				GasMixer.ListBox1.Items.Add(Mid(Reply, delimPos + 1))
			ElseIf statusText Like "CM2##W" Then
				' A mixture was written; Timer3 reads its components back.
				GasMixer.strMixtureName = Mid(Reply, delimPos + 1)
				GasMixer.Timer3.Start()
			ElseIf statusText Like "CM2##C" Then
				' The components of a mixture: "<index;index...>,<ratio;ratio...>".
				argument = Mid(Reply, delimPos + 1)
				' Example: "3;7,60;40" gives indices {"3","7"} and ratios {"60","40"}. With no
				' comma, InStr returns 0, Mid starts at position 1, and the ratios become the same
				' list as the indices.
				strMixGasIndex = Split(Split(argument, ",")(0), ";")
				strMixGasRatio = Split(Mid(argument, InStr(argument, ",") + 1), ";")
				GasMixer.InitializeGasComponentsTable()
				' The loop is driven by the index count, so the ratio list needs at least as many
				' entries as the index list, and each index must be a valid item of its cboGasName
				' combo.
				For j = 0 To UBound(strMixGasIndex)
					GasMixer.txtRatio(j).Text = strMixGasRatio(j)
					GasMixer.cboGasName(j).SelectedIndex = CInt(strMixGasIndex(j))
				Next
				' UpdateMixListName marks a read-back that follows a write; in that case the list
				' is changed rather than the name box.
				If GasMixer.UpdateMixListName Then
					' Read back after a write: an added mixture joins the list, an edited one is renamed.
					If GasMixer.AddNewMixtureActive Then
						GasMixer.ListBox1.Items.Add(GasMixer.strMixtureName)
						GasMixer.TotalNumberOfMixtures += 1
						GasMixer.AddNewMixtureActive = False
					Else
						' Requires a list selection. The edited mixture keeps its position and
						' only its text changes.
						GasMixer.ListBox1.Items(GasMixer.ListBox1.SelectedIndex) = GasMixer.strMixtureName
					End If
					GasMixer.UpdateMixListName = False
				ElseIf GasMixer.ListBox1.SelectedIndex >= 0 Then
					GasMixer.txtMixName.Text = CStr(GasMixer.ListBox1.SelectedItem)
				End If
				' Timer2 sets the buttons for the selection and the count.
				GasMixer.Timer2.Start()
			Else
				Console.WriteLine("Command is not: AO")
				Return result
			End If
		Else
			Console.WriteLine("Delimiter for 'CM' command ':' is missing")
			Return result
		End If
		' Reached only by branches that did not return early, so True means the reply was
		' recognised and applied.
		result = True
		Return result
	End Function

	''' <summary>
	''' Accepts a reply only when its name is "MB" plus the upper-case form of the sent letter, e.g.
	''' sending letter "b" expects "MBB:9600". Any letter other than B, P, S, A, D or R matches no
	''' Case, skips all checks and returns True.
	''' </summary>
	Friend Function Process_MB_Message(ByVal Reply As String) As Boolean
		Dim index As Integer
		Dim cmdText As String
		Dim delimPos As Integer
		Dim panelClosed As Boolean
		Dim delimiter As String
		Dim result As Boolean = False
		delimiter = ":"
		panelClosed = False
		Dim argument As String
		' Captured once; Oil_Panel controls are updated only when an instance existed at entry.
		panelClosed = Oil_Panel.panelInstance Is Nothing
		Dim baudText As String
		Select Case myCommandInfo.Arguments(0)
			Case "B", "b"
				delimPos = InStr(Reply, delimiter)
				If delimPos > 0 Then
					cmdText = Left(Reply, delimPos - 1)
					If cmdText = "MBB" Then
						argument = Mid(Reply, delimPos + 1)
						If Len(argument) > 0 Then
							baudText = argument
							' Removes every space, so " 9 600" becomes "9600" before CInt. Text
							' that is still not numeric is rejected.
							Do
								' Each pass removes the first remaining space. The loop ends when
								' InStr finds none and returns 0.
								delimPos = InStr(baudText, " ")
								If delimPos <> 0 Then baudText = Left(baudText, delimPos - 1) & Mid(baudText, delimPos + 1)
							Loop While delimPos <> 0
							If Not IsNumeric(baudText) Then
								Console.WriteLine("Baud Rate has wrong value for 'MB,B' command")
								Return result
							End If
							' Maps the eight supported rates to cmbBitRate positions 0 to 7, e.g.
							' 19200 gives index 4. Any other number rejects the reply.
							Select Case CInt(baudText)
								Case 1200
									index = 0
								Case 2400
									index = 1
								Case 4800
									index = 2
								Case 9600
									index = 3
								Case 19200
									index = 4
								Case 38400
									index = 5
								Case 57600
									index = 6
								Case 115200
									index = 7
								Case Else
									Console.WriteLine("Baud Rate has wrong value for 'MB,B' command")
									Return result
							End Select
							' The combo is set only when the sent command had exactly one
							' argument. The device record below is updated either way.
							If myCommandInfo.NumOfArg = 1 Then
								If Not panelClosed Then Oil_Panel.GetInstance().cmbBitRate.SelectedIndex = index
							End If
							' CStr(CInt()) normalises the text, so "09600" is stored as "9600".
							allGiDevices(My.Forms.MainForm.CurDevInd).ModBusBaudRate = CStr(CInt(baudText))
						Else
							Console.WriteLine("Reply Argument#1 is missing for 'MB,B' command")
							Return result
						End If
					Else
						Console.WriteLine("Command is not: MB,B")
						Return result
					End If
				Else
					Console.WriteLine("Delimiter for 'MB' command ':' is missing")
					Return result
				End If
			Case "P", "p"
				delimPos = InStr(Reply, delimiter)
				If delimPos > 0 Then
					cmdText = Left(Reply, delimPos - 1)
					If cmdText = "MBP" Then
						argument = Mid(Reply, delimPos + 1)
						If Len(argument) > 0 Then
							' Parity must be 0, 1 or 2. "And" evaluates both sides, so CInt runs
							' twice; a non-numeric argument is refused before it.
							If IsNumeric(argument) AndAlso (CInt(argument) >= 0 And CInt(argument) < 3) Then
								' Stored as the normalised integer text, so "02" becomes "2".
								allGiDevices(My.Forms.MainForm.CurDevInd).ModBusParity = CStr(CInt(argument))
								If myCommandInfo.NumOfArg = 1 Then
									If Not panelClosed Then
										' Parity 0, 1 and 2 select RadioButton1, RadioButton2 and
										' RadioButton3 respectively.
										Select Case CInt(argument)
											Case 0
												Oil_Panel.GetInstance().RadioButton1.Checked = True
											Case 1
												Oil_Panel.GetInstance().RadioButton2.Checked = True
											Case 2
												Oil_Panel.GetInstance().RadioButton3.Checked = True
											Case Else
												Console.WriteLine("Parity has wrong value for 'MB,P' command")
												Return result
										End Select
									End If
								End If
							Else
								Console.WriteLine("Parity value is out of range for 'MB,P' command")
								Return result
							End If
						Else
							Console.WriteLine("Reply Argument#1 is missing for 'MB,P' command")
							Return result
						End If
					Else
						Console.WriteLine("Command is not: MB,P")
						Return result
					End If
				Else
					Console.WriteLine("Delimiter for 'MB' command ':' is missing")
					Return result
				End If
			Case "S", "s"
				delimPos = InStr(Reply, delimiter)
				If delimPos > 0 Then
					cmdText = Left(Reply, delimPos - 1)
					If cmdText = "MBS" Then
						argument = Mid(Reply, delimPos + 1)
						If Len(argument) > 0 Then
							' Only 1 or 2 stop bits are accepted; the same two-pass CInt
							' evaluation applies as for parity.
							If IsNumeric(argument) AndAlso (CInt(argument) >= 1 And CInt(argument) < 3) Then
								allGiDevices(My.Forms.MainForm.CurDevInd).ModBusStopBits = CStr(CInt(argument))
								If myCommandInfo.NumOfArg = 1 Then
									If Not panelClosed Then
										' One stop bit selects RadioButton5 and two select
										' RadioButton4, the reverse of their numbering.
										Select Case CInt(argument)
											Case 1
												Oil_Panel.GetInstance().RadioButton5.Checked = True
											Case 2
												Oil_Panel.GetInstance().RadioButton4.Checked = True
											Case Else
												Console.WriteLine("Stop Bits has wrong value for 'MB,S' command")
												Return result
										End Select
									End If
								End If
							Else
								Console.WriteLine("Stop Bits value is out of range for 'MB,S' command")
								Return result
							End If
						Else
							Console.WriteLine("Reply Argument#1 is missing for 'MB,S' command")
							Return result
						End If
					Else
						Console.WriteLine("Command is not: MB,S")
						Return result
					End If
				Else
					Console.WriteLine("Delimiter for 'MB' command ':' is missing")
					Return result
				End If
			Case "A", "a"
				delimPos = InStr(Reply, delimiter)
				If delimPos > 0 Then
					cmdText = Left(Reply, delimPos - 1)
					If cmdText = "MBA" Then
						argument = Mid(Reply, delimPos + 1)
						If Len(argument) > 0 Then
							' Accepts slave addresses 1 through 247; the upper bound is exclusive
							' at 248.
							If IsNumeric(argument) AndAlso (CInt(argument) >= 1 And CInt(argument) < 248) Then
								allGiDevices(My.Forms.MainForm.CurDevInd).ModBusSlaveAddress = CStr(CInt(argument))
								If myCommandInfo.NumOfArg = 1 Then
									If Not panelClosed Then Oil_Panel.GetInstance().NumericUpDown1.Value = CInt(argument)
								End If
							Else
								Console.WriteLine("Address value is out of range for 'MB,A' command")
								Return result
							End If
						Else
							Console.WriteLine("Reply Argument#1 is missing for 'MB,A' command")
							Return result
						End If
					Else
						Console.WriteLine("Command is not: MB,A")
						Return result
					End If
				Else
					Console.WriteLine("Delimiter for 'MB' command ':' is missing")
					Return result
				End If
			Case "D", "d"
				delimPos = InStr(Reply, delimiter)
				If delimPos > 0 Then
					cmdText = Left(Reply, delimPos - 1)
					If cmdText = "MBD" Then
						argument = Mid(Reply, delimPos + 1)
						If Len(argument) > 0 Then
							' The argument holds four comma-separated counters, e.g.
							' "MBD:120,3,118,0" puts 120 in lblMsgCounter, 3 in lbCRCerror, 118 in
							' lbSlaveMsgCtr and 0 in lbOREcounter. The delimiter switches from
							' colon to comma for this parse.
							delimiter = ","
							delimPos = InStr(argument, delimiter)
							If delimPos > 0 Then
								cmdText = Left(argument, delimPos - 1)
								' Each label is written as soon as its field is cut out, so a
								' truncated reply leaves the earlier labels updated even though
								' the method returns False. None of these counters is stored in
								' the device record.
								If Not panelClosed Then Oil_Panel.GetInstance().lblMsgCounter.Text = cmdText
								cmdText = Mid(argument, delimPos + 1)
								delimPos = InStr(cmdText, delimiter)
								If delimPos > 0 Then
									argument = Left(cmdText, delimPos - 1)
									If Not panelClosed Then Oil_Panel.GetInstance().lbCRCerror.Text = argument
									argument = Mid(cmdText, delimPos + 1)
									delimPos = InStr(argument, delimiter)
									If delimPos > 0 Then
										cmdText = Left(argument, delimPos - 1)
										If Not panelClosed Then Oil_Panel.GetInstance().lbSlaveMsgCtr.Text = cmdText
										cmdText = Mid(argument, delimPos + 1)
										If Len(cmdText) > 0 Then
											If Not panelClosed Then Oil_Panel.GetInstance().lbOREcounter.Text = cmdText
										Else
											Console.WriteLine("Last data fiels is missing for for 'MB,D' command")
											Return result
										End If
									Else
										Console.WriteLine("Fourth Delimiter ',' is missing for for 'MB,D' command")
										Return result
									End If
								Else
									Console.WriteLine("Third Delimiter ',' is missing for for 'MB,D' command")
									Return result
								End If
							Else
								Console.WriteLine("Second Delimiter ',' is missing for for 'MB,D' command")
								Return result
							End If
						Else
							Console.WriteLine("Reply Argument#1 is missing for 'MB,D' command")
							Return result
						End If
					Else
						Console.WriteLine("Command is not: MB,D")
						Return result
					End If
				Else
					Console.WriteLine("Delimiter for 'MB' command ':' is missing")
					Return result
				End If
			Case "R", "r"
				delimPos = InStr(Reply, delimiter)
				If delimPos > 0 Then
					cmdText = Left(Reply, delimPos - 1)
					If cmdText = "MBR" Then
						argument = Mid(Reply, delimPos + 1)
						If Len(argument) > 0 Then
							' The reset reply must be exactly "Done". Nothing is stored or
							' displayed for it.
							If argument = "Done" Then
							Else
								Console.WriteLine("Reply for Reset Command 'MB,R' is wrong")
								Return result
							End If
						Else
							Console.WriteLine("Reply Argument#1 is missing for 'MB,R' command")
							Return result
						End If
					Else
						Console.WriteLine("Command is not: MB,R")
						Return result
					End If
				Else
					Console.WriteLine("Delimiter for 'MB' command ':' is missing")
					Return result
				End If
		End Select
		' Reached only when the selected branch did not return early, or when no Case matched.
		result = True
		Return result
	End Function


	''' <summary>
	''' Describes the last command sent. The reply handlers here read NumOfArg and Arguments(0), so
	''' Arguments needs at least one element before an MB reply is processed.
	''' </summary>
	Friend Structure CommandInfo
		Friend Command As String
		Friend NumOfArg As Integer
		''' <summary>
		''' The first element is the sub-command letter that selects the Process_MB_Message branch,
		''' in either case.
		''' </summary>
		Friend Arguments As String()
		Friend ValidationField As String
	End Structure

	''' <summary>
	''' Live readings and status for one device. Here it is used as the element type of
	''' allPiDevices, and only AnalogOutAlarmStatus is written.
	''' </summary>
	Public Structure DeviceProcessInfo

		Public SetPoint As String
		Public VolFlow As String
		Public MassFlow As String
		Public GasTemperature As String
		Public GasPressure As String
		Public Total1HitLimit As Boolean
		Public Total2HitLimit As Boolean

		Public FlowAlarmStatusHold As String
		Public TempAlarmStatusHold As String
		Public PresAlarmStatusHold As String

		Public Total1Reading As String
		Public Total2Reading As String
		Public BackDoorEnabled As String
		Public FlowAlarmReading As String
		Public TempAlarmReading As String
		Public PresAlarmReading As String
		Public AllPIErrorCounter As Integer
		Public ActuallyOnBus As Boolean

		Public AlarmEventReg As String
		Public DiagnosticEventReg As String

		Public CalTimerReading As String
		Public PoweUpTimerReading As String
		Public AutoZeroStatus As String
		Public AutoZeroNowStatus As String
		Public AutoZeroNowSensorAver As String
		Public ZeroValue As String
		''' <summary>
		''' Holds "N" or "Y" from an accepted AOS reply.
		''' </summary>
		Public AnalogOutAlarmStatus As String
	End Structure

	''' <summary>
	''' Configuration of one device, mostly kept as reply text. Here it is used as the element type
	''' of allGiDevices, and the CM and MB replies write ControlMode, DigOptOut2 and the four ModBus
	''' fields.
	''' </summary>
	Public Structure DeviceGeneralInfo
		Public CGT_FullScaleFlow As String
		Public RFE_Style As String
		Public RFE_Config As String
		Public AInputType As String
		''' <summary>
		''' Holds the raw CM argument. Usually it is "0" to "3", but any non-empty argument is
		''' stored here, including ones the handler then rejects.
		''' </summary>
		Public ControlMode As String
		Public VolFlowUnits As String
		Public MassFlowUnits As String
		Public PressureUnits As String
		Public TemperatureUnits As String
		Public SavedSetPoint As String
		Public PresentOnBus As Boolean
		Public PowerOnDelay As String
		Public UserDefindKFdensityVal As String
		Public SerialNumber As String
		Public ModelNumber As String
		Public ActiveGasTable As String
		Public UserGasTableNumber As String
		Public FlowingFluid As String
		Public UserTagNumber As String
		Public FlowAlarmMode As String
		Public FlowAlarmPoverUpDelay As String
		Public HighFlowAlarmLimit As Double
		Public LowFlowAlarmLimit As Double
		Public FlowAlarmDelay As String
		Public FlowAlarmLatch As Boolean
		Public RS845Address As String
		Public AZ_AcceptableTolerance As String


		Public PresAlarmDelay As String
		Public PresAlarmLatch As Boolean
		Public PresAlarmPowerUpDelay As String
		Public MotorStatusRegister As String
		Public HighPresAlarmLimit As String
		Public LowPresAlarmLimit As String
		Public FlowRateDPprecision As String

		Public ValveStatusRegister As String
		Public Total1Mode As String
		Public Total1Locked As Boolean
		Public StartTotal1atFlow As Double
		Public Total1VolLimit As Double
		Public Total1PODelay As String
		Public Total1AutoResetMode As Boolean
		Public Total1ARDelay As String
		Public AP_Damping As String


		Public Total2Mode As String
		Public Total2PV As String
		Public StartTotal2atFlow As Double
		Public Total2VolLimit As Double
		Public Total2PODelay As String
		Public Total2AutoResetMode As Boolean
		Public Total2ARDelay As String
		Public Total2Locked As Boolean
		Public Total2CountDirection As String

		Public POMode As String
		Public POStartFlow As String
		Public POUnitPerPulse As String
		Public POActiveTime As String
		Public AO1PV As String
		Public AO1Value4mA As String
		Public AO1Value20mA As String

		Public AO2PV As String
		Public AO2Value4mA As String
		Public AO2Value20mA As String
		Public VolFlowEUindex As String
		Public DigOptOut1 As String
		''' <summary>
		''' Holds "0", "1" or "2", the cmbOptOut2 index from an AOM reply.
		''' </summary>
		Public DigOptOut2 As String
		Public NLES_D_0 As String
		Public NLES_D_1 As String
		Public TempDamping As String
		Public SC_NLES_Mode As String
		Public SenRawNLES_Mode As String


		Public PWM_FlowDamping As String
		Public NLES_A_0 As String
		Public NLES_A_1 As String

		''' <summary>
		''' Decimal text of one of the eight supported rates, from 1200 to 115200, normalised
		''' through CInt.
		''' </summary>
		Public ModBusBaudRate As String
		''' <summary>
		''' Holds "0", "1" or "2".
		''' </summary>
		Public ModBusParity As String
		''' <summary>
		''' Holds "1" or "2".
		''' </summary>
		Public ModBusStopBits As String
		Public DiagEventsLatchRegister As String
		Public DiagEventsMaskRegister As String
		''' <summary>
		''' Holds "1" to "247", normalised through CInt.
		''' </summary>
		Public ModBusSlaveAddress As String
		Public AlarmEventsLatchRegister As String
		Public OLED_MF_RunningAverage As String
		Public OLED_SS_Mode As String
		Public DAC_CFG_Register As String
		Public LowFlowCutOff As String
		Public OLED_SS_Time_Delay As String
		Public UGT_FD_at_STD As String
		Public FD_at_STD As String
		Public PrimaryGasTableN2_FS As String
		Public ModBusStatus As String
		Public OLED_MF_DeadBand As String
		Public FlowReadingAveraging As String
		Public UGT_CalFluidName As String

		Public STD_T As String
		Public STD_P As String
		Public NORM_T As String
		Public NORM_P As String
		Public NumUserDefMixtures As String
		Public Actual_P As String
		Public OLED_Installed As String
		Public MatedDeviceSerNumber As String
		Public LinearizerMode As String
		Public PGT_CalibrationDateDue As String
		Public GasTableNumber As String
		Public FlowAlarmLatchHigh As Boolean
		Public PGT_CalibrationDate As String
		Public UGT_CalibrationDate As String
		Public UGT_GasKF_RelN2 As String
		Public DecimalPointPrecision As String

		Public KFInternalIndexName As String
		Public UDUnitKfactor As String
		Public UDUnitTimeBase As String
		Public UDUnitUseDensity As String
		Public KfactorMode As String
		Public KFInternalIndex As String
		Public KFUserDefindVal As String

		Public TempAlarmMode As String
		Public LowTempAlarmLimit As String
		Public HighTempAlarmLimit As String
		Public TempAlarmDelay As String
		Public TempAlarmLatch As Boolean
		Public TempAlarmPowerUpDelay As String
		Public PresAlarmMode As String
		Public LCD_Mask As String
		Public AlarmEventsMaskRegister As String
		Public PSP_Loop As String
		Public PSP_RunFlag As Boolean
		Public PSP_Mask As String
		Public OLED_SS_Brightness As String
		Public LCD_BackLight As String
		Public DL_StopCond As String
		Public DL_CI As String
		Public UserTagName As String
	End Structure

End Class
