''' <summary>
''' Tools, File and Help jobs (JOBS.md 18-26), each from its menu item or toolbar button against the
''' simulated meters: tare, calibration, configuration export and import, alarm log, diagnostic,
''' gas mixtures, EE memory access, edit configuration, help and about.
''' </summary>
<Collection("Program")>
Public Class ToolsJobsTests
    Implements IDisposable
    ''' <summary>
    ''' Shared fixture from the "Program" collection; every test here drives the one running program
    ''' through it, so state one test leaves on the meters or forms is seen by the next.
    ''' </summary>
    Private ReadOnly host As ProgramHost

    ''' <summary>
    ''' xUnit hands in the collection fixture, so the port opened here stays open for all later
    ''' tests in the collection.
    ''' </summary>
    Public Sub New(host As ProgramHost)
        Me.host = host
        ' The jobs start from an open line, as the user has it (Commands > Open Port).
        host.OnUi(Sub()
                      ' The menu item toggles the port, so it is clicked only when the port is
                      ' closed; clicking it on an open port would close the line the jobs need.
                      If Not host.Form.UserPort1.PortOpen Then host.Form.mnuCommands_OpenOrClosePort1.PerformClick()
                  End Sub)
    End Sub

    ''' <summary>A failed test must not leave its dialogs in the way of the next one.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Runs after every test, passing or failing, so a dialog or message box left open by a
        ' failed assertion cannot capture the clicks of the next test.
        host.OnUi(Sub()
                      ' ToList copies the collection first because closing a form removes it from
                      ' Application.OpenForms, which would break a live enumeration. Reverse
                      ' closes the newest form first, so a message box goes before the dialog that
                      ' raised it.
                      For Each f As Form In Application.OpenForms.Cast(Of Form)().Reverse().ToList()
                          ' MainForm is kept because the fixture owns it and every later test
                          ' starts from it.
                          If f.Visible AndAlso Not TypeOf f Is BelreDor.MainForm Then f.Close()
                      Next
                  End Sub)
    End Sub

    ' ----- helpers -----

    Private Shared Function TempFile(extension As String) As String
        ' A GUID in "N" format (32 hex digits, no hyphens) gives each call its own file, so
        ' repeated or overlapping runs never read each other's export.
        Return IO.Path.Combine(IO.Path.GetTempPath(), "belredor-tools-" & Guid.NewGuid().ToString("N") & extension)
    End Function

    ''' <summary>Tools > Instrument Configuration File > Export (toolbar 8): reads 0..119 and saves them to the file.</summary>
    Private Sub ExportTo(path As String)
        Dim form = host.Form
        ' Post rather than OnUi: the click raises a modal message box, and a blocking call would
        ' not return until that box is answered.
        host.Post(Sub() form.ToolStripButton8.PerformClick())
        AnswerMessageBox(host, "OK")
        Dim export = host.WaitForForm(Of BelreDor.CF_Export)()
        ' Reading all 120 registers from the meter is slow, so the wait allows 60 seconds; Button1
        ' is clicked only once the whole table is loaded and the button is enabled.
        ProgramHost.WaitFor(Function() host.OnUi(Function() export.EE_Loaded AndAlso export.Button1.Enabled), 60000)
        host.Post(Sub() export.Button1.PerformClick())
        AcceptFileDialog(host, path)
        ' The "Saved" box confirms the file is written before its lines are read.
        Assert.Contains("Saved", AnswerMessageBox(host, "OK"))
        ' Waiting for the export form to hide keeps the next WaitForForm from finding this one
        ' again.
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() export.Visible))
    End Sub

    ''' <summary>The data lines of an exported file: "index[TAB]value".</summary>
    Private Shared Function DataLines(path As String) As String()
        ' The first three lines are the header, the same shape as the hand-made file in the import
        ' test: "Product:", "Serial Number:" and "Model Number:". The data starts on line four.
        Return IO.File.ReadAllLines(path).Skip(3).ToArray()
    End Function

    ' ----- 18. Tare -----

    <Fact>
    Public Sub TareGasFlowSensorZeroesTheMeter()
        Dim form = host.Form
        ' Clearing the status first means the later wait for "N" can only pass on a reply that
        ' comes after this click.
        host.OnUi(Sub() BelreDor.ComPorts.allPiDevices(form.CurDevInd).AutoZeroStatus = "")
        ' SimLog(mark) returns only log text written after this point, so earlier tests' traffic
        ' cannot satisfy the assertions below.
        Dim mark As Long = SimLogLength()
        host.Post(Sub() form.GasFlowSensorToolStripMenuItem.PerformClick())
        Assert.Contains("Tare Gas Flow", AnswerMessageBox(host, "OK"))
        ' The prompt is answered before this wait, so the status changes only after the user's OK.
        ProgramHost.WaitFor(Function() host.OnUi(Function() BelreDor.ComPorts.allPiDevices(form.CurDevInd).AutoZeroStatus) = "N")
        ' Checked after the status change; by then the tare command has gone through the simulator
        ' log.
        Assert.Contains("<- !11,z,n", SimLog(mark))
    End Sub

    <Fact>
    Public Sub TareAbsolutePressureSensorSavesTheAmbientPressure()
        Dim form = host.Form
        Dim mark As Long = SimLogLength()
        host.Post(Sub() form.AbsolutePressureSensorToolStripMenuItem.PerformClick())
        Assert.Contains("Tare Absolute Pressure", AnswerMessageBox(host, "OK"))
        ' The tare dialog opens only after the OK above.
        Dim dialog = host.WaitForForm(Of BelreDor.SetSpanForm)()
        ' The dialog averages the sensor counts it polls (read,6 and read,1).
        ProgramHost.WaitFor(Function() Val(host.OnUi(Function() dialog.lblSamples.Text)) >= 2)
        ' A zero reading would mean no sensor counts were averaged.
        Assert.True(Val(host.OnUi(Function() dialog.lblSensReading.Text)) > 0)
        host.OnUi(Sub()
                      ' Both steps run in one UI call, so the save uses exactly the value typed
                      ' here.
                      dialog.txtAmbientPressure.Text = "14.5"
                      dialog.btnSave.PerformClick()
                  End Sub)
        ' 14.5 typed in the box comes back in the log with three decimals, as "ZA:14.500".
        ProgramHost.WaitFor(Function() SimLog(mark).Contains("-> !11,ZA:14.500"))
        ' A successful save closes the dialog itself.
        Assert.False(host.OnUi(Function() dialog.Visible))
        ' Puts meter 11's simulated pressure back at 14.696 after the 14.5 tare, so later tests
        ' see the usual value.
        SimControl("11 press 14.696")
    End Sub
    ' ----- 19. Calibration -----

    <Fact>
    Public Sub AnalogInputCalibrationSavesSpanAndOffset()
        Dim form = host.Form
        Dim mark As Long = SimLogLength()
        ' The calibration prompt is modal, so the click is posted and answered on the next line.
        host.Post(Sub() form.AnalogOutputToolStripMenuItem.PerformClick())
        Assert.Contains("Analog Interface Calibration", AnswerMessageBox(host, "OK"))
        Dim dialog = host.WaitForForm(Of BelreDor.AnalogOutCalDialog)()
        ' Done with OnUi: the radio button raises no message box, and the choice must be made
        ' before Start.
        host.OnUi(Sub() dialog.RadioButton1.PerformClick())
        host.Post(Sub() dialog.btnStartInput.PerformClick())
        AnswerMessageBox(host, "OK")
        ' First the two prompts that begin the input calibration, then the request to apply the
        ' high reference.
        Assert.Contains("Apply 5.000 Vdc", AnswerMessageBox(host, "OK"))
        ' Ten read,0 at the high reference, then the low one.
        Assert.Contains("Vdc", AnswerMessageBox(host, "OK", 20000))
        ' The 20-second timeouts cover the ten readings taken at each reference before the next
        ' prompt appears.
        Assert.Contains("completed", AnswerMessageBox(host, "OK", 20000))
        Assert.Contains("have been saved", AnswerMessageBox(host, "OK"))
        ' Val turns the label text into a number and stops at the first character it cannot read,
        ' so the check works on the numeric part.
        Dim span As Double = Val(host.OnUi(Function() dialog.lblInputSpan.Text))
        Assert.True(span > 0)
        ' The offset label is read again on every poll, so the wait matches the exact text the
        ' dialog shows. Table point 50 holds the offset and 49 holds the span.
        ProgramHost.WaitFor(Function() SimLog(mark).Contains("<- !11,mw,50," & host.OnUi(Function() dialog.lblInputOffset.Text)))
        ' By the time point 50 appears in the log, the span write to 49 is already there.
        Assert.Contains("<- !11,mw,49," & host.OnUi(Function() dialog.lblInputSpan.Text), SimLog(mark))
        host.OnUi(Sub() dialog.Button1.PerformClick())
        ' Modal stays true until ShowDialog returns, so waiting on both Visible and Modal lets the
        ' modal loop finish before the menu opens the dialog again.
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() dialog.Visible OrElse dialog.Modal))
        ' Cancel pressed while the input readings are averaged: on reopening, the live test group is usable.
        host.Post(Sub() form.AnalogOutputToolStripMenuItem.PerformClick())
        AnswerMessageBox(host, "OK")
        dialog = host.WaitForForm(Of BelreDor.AnalogOutCalDialog)()
        host.OnUi(Sub() dialog.RadioButton1.PerformClick())
        host.Post(Sub() dialog.btnStartInput.PerformClick())
        AnswerMessageBox(host, "OK")
        ' The same two prompts as the first run, now without waiting for the reference ones.
        AnswerMessageBox(host, "OK")
        mark = SimLogLength()
        ' The cancel below is pressed only once averaging is under way, as shown by a read,0 poll.
        ProgramHost.WaitFor(Function() SimLog(mark).Contains("<- !11,read,0"))
        host.OnUi(Sub() dialog.Button1.PerformClick())
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() dialog.Visible OrElse dialog.Modal))
        host.Post(Sub() form.AnalogOutputToolStripMenuItem.PerformClick())
        AnswerMessageBox(host, "OK")
        dialog = host.WaitForForm(Of BelreDor.AnalogOutCalDialog)()
        ' The value is captured before closing, so the dialog is closed before the assertion can
        ' fail.
        Dim liveTestEnabled As Boolean = host.OnUi(Function() dialog.GroupBox1.Enabled)
        host.OnUi(Sub() dialog.Button1.PerformClick())
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() dialog.Visible OrElse dialog.Modal))
        Assert.True(liveTestEnabled)
        ' The meter's table points 49 and 50 as they were.
        SimControl("11 49 16000")
        SimControl("11 50 0.500")
    End Sub

    <Fact>
    Public Sub CalibrationItemsBehindTheDateCheckStayDisabled()
        Dim form = host.Form
        ' All four controls are expected disabled on this machine.
        Assert.False(host.OnUi(Function() form.TemperatureSensorToolStripMenuItem.Enabled))
        Assert.False(host.OnUi(Function() form.GasFlowSpanToolStripMenuItem.Enabled))
        Assert.False(host.OnUi(Function() form.LinearizationTableToolStripMenuItem.Enabled))
        ' The EE_Access default instance is read without showing it.
        Assert.False(host.OnUi(Function() BelreDor.My.MyProject.Forms.EE_Access.CheckBox1.Enabled))
        ' A disabled item does nothing when clicked: no prompt, no dialog.
        host.OnUi(Sub() form.LinearizationTableToolStripMenuItem.PerformClick())
        ' A fixed pause, since the test is waiting for nothing to happen; any prompt or dialog
        ' would have appeared by now.
        Thread.Sleep(500)
        ' MessageBoxForm is matched by type name, which covers the program's message boxes without
        ' referring to their class.
        Assert.False(host.OnUi(Function() Application.OpenForms.Cast(Of Form)().Any(Function(f) f.Visible AndAlso (TypeOf f Is BelreDor.LTCalibration OrElse f.GetType().Name = "MessageBoxForm"))))
    End Sub

    ' ----- 20. Configuration file -----

    <Fact>
    Public Sub AFileExportedFromOneMeterImportsIntoAnotherThatKeepsItsIdentity()
        Dim form = host.Form
        Dim fileA As String = TempFile(".mitevio"), fileB As String = TempFile(".mitevio")
        ' A non-default value in register 118 lets the export-import comparison show that this
        ' value really travels from meter 11 to meter 12; the finally block sets it back to 0.
        SimControl("11 118 7.25")
        ExportTo(fileA)
        Dim exported() As String = DataLines(fileA)
        ' 120 lines, one for each register 0 to 119.
        Assert.Equal(120, exported.Length)
        Assert.All(exported, Sub(l) Assert.Matches("^\d+\t.+$", l))

        ' Meter 12 becomes the current meter (on the bus, as RS485 Bus Config. marks an active row).
        host.OnUi(Sub()
                      ' Combo index 1 is meter 12; it is marked present first, as a bus config
                      ' would, so that selecting it is accepted.
                      BelreDor.ComPorts.allGiDevices(1).PresentOnBus = True
                      form.ToolStripComboBox1.SelectedIndex = 1
                  End Sub)
        Try
            ' Lets the program finish the polling and messages that follow the meter change before
            ' the import starts.
            WaitIdle(host)
            Dim mark As Long = SimLogLength()
            host.Post(Sub() form.ImportToolStripMenuItem.PerformClick())
            AnswerMessageBox(host, "OK")
            Dim import = host.WaitForForm(Of BelreDor.CF_Import)()
            host.Post(Sub() import.Button3.PerformClick())
            AcceptFileDialog(host, fileA)
            ProgramHost.WaitFor(Function() host.OnUi(Function() import.Button1.Enabled))
            host.Post(Sub() import.Button1.PerformClick())
            ' The file carries meter 11's serial, so importing into meter 12 triggers this
            ' warning; OK goes on with the upload.
            Assert.Contains("different meter", AnswerMessageBox(host, "OK"))
            ' Writing every register takes time, hence the 90-second limit.
            Assert.Contains("Up Loaded", AnswerMessageBox(host, "OK", 90000))
            ProgramHost.WaitFor(Function() Not host.OnUi(Function() import.Visible))
            ' The write of 0 to register 9 is waited for first; the write of 19870707 is only
            ' checked to be in the log afterwards.
            ProgramHost.WaitFor(Function() SimLog(mark).Contains("<- !12,write,9,0"))
            Assert.Contains("<- !12,write,9,19870707", SimLog(mark))

            ' Meter 12 still answers at its address with its own serial number, and holds every other value of 11.
            ExportTo(fileB)
            Dim imported() As String = DataLines(fileB)
            ' The header excluded, index 1 holds the serial and 43 the bus address; meter 12 kept
            ' both.
            Assert.Contains("1" & vbTab & "ZFM100-001248", imported)
            Assert.Contains("43" & vbTab & "12", imported)
            Dim identity() As String = {"1", "2", "43"}
            ' Lines are compared in order, with indexes 1, 2 and 43 removed from both sides, so
            ' every other register of meter 11, 118 included, must match.
            Assert.Equal(exported.Where(Function(l) Not identity.Contains(l.Split(ControlChars.Tab)(0))),
                         imported.Where(Function(l) Not identity.Contains(l.Split(ControlChars.Tab)(0))))
        Finally
            ' Runs even after a failed assertion, so later tests again talk to meter 11 on its own
            ' and with register 118 at 0.
            host.OnUi(Sub() form.ToolStripComboBox1.SelectedIndex = 0)
            WaitIdle(host)
            host.OnUi(Sub() BelreDor.ComPorts.allGiDevices(1).PresentOnBus = False)
            SimControl("11 118 0")
        End Try
        IO.File.Delete(fileA)
        IO.File.Delete(fileB)
    End Sub

    <Fact>
    Public Sub ImportRefusesAForeignFileAndWarnsOfAnotherMeter()
        Dim form = host.Form
        Dim notConfig As String = TempFile(".dal"), otherMeter As String = TempFile(".mitevio")
        ' A line in alarm-log format, with no configuration header, is the foreign file.
        IO.File.WriteAllLines(notConfig, {"01/02/2026 10:00:00" & vbTab & " Flow Alarm: " & vbTab & "H"})
        ' A valid header with a different serial, plus one data line for register 100, lets the
        ' test see whether that register would be written.
        IO.File.WriteAllLines(otherMeter, {"Product:MITEVIO", "Serial Number:ZFM100-009999", "Model Number:ZFM-200-AR-SLPM", "100" & vbTab & "0"})
        host.Post(Sub() form.ToolStripButton9.PerformClick())
        AnswerMessageBox(host, "OK")
        Dim import = host.WaitForForm(Of BelreDor.CF_Import)()

        host.Post(Sub() import.Button3.PerformClick())
        AcceptFileDialog(host, notConfig)
        ' The foreign file is refused at once, and Start stays disabled.
        Assert.Contains("not a MITEVIO Configuration File", AnswerMessageBox(host, "OK"))
        Assert.False(host.OnUi(Function() import.Button1.Enabled))

        host.Post(Sub() import.Button3.PerformClick())
        AcceptFileDialog(host, otherMeter)
        ProgramHost.WaitFor(Function() host.OnUi(Function() import.Button1.Enabled))
        ' A red serial marks a file from another meter before any upload.
        Assert.Equal(Drawing.Color.Red, host.OnUi(Function() import.lblSN.ForeColor))
        Dim mark As Long = SimLogLength()
        host.Post(Sub() import.Button1.PerformClick())
        ' Cancel at the warning must stop the upload, so no write to register 100 appears.
        Assert.Contains("different meter", AnswerMessageBox(host, "Cancel"))
        ' Button2 closes the import dialog.
        host.OnUi(Sub() import.Button2.PerformClick())
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() import.Visible))
        Assert.DoesNotContain(",mw,100,", SimLog(mark))
        IO.File.Delete(notConfig)
        IO.File.Delete(otherMeter)
    End Sub

    ' ----- 21. Alarm log -----

    <Fact>
    Public Sub LoadAlarmLogShowsTheLogTheProgramWrote()
        Dim form = host.Form
        Dim path As String = TempFile(".dal")
        ' The records as MainForm writes them: one device (GetPITable) and all devices (GetAllPITable).
        Dim stamp As String = Date.Now.ToString("MM/dd/yyyy HH:mm:ss")
        ' Two one-device records and one all-devices record that starts with "Device: 2", so both
        ' formats must parse into rows.
        IO.File.WriteAllLines(path, {stamp & vbTab & " Flow Alarm: " & vbTab & "H",
                                     stamp & vbTab & " Total#1: " & vbTab & "L",
                                     "Device: 2" & vbTab & stamp & vbTab & " Presp Alarm: " & vbTab & "D"})
        Dim written As Integer = 3

        host.Post(Sub() form.EventLogToolStripMenuItem.PerformClick())
        Dim viewer = host.WaitForForm(Of BelreDor.EL_FromFile)()
        host.Post(Sub() viewer.Button1.PerformClick())
        AcceptFileDialog(host, path)
        ' Waits for exactly one grid row per written record.
        ProgramHost.WaitFor(Function() host.OnUi(Function() viewer.DataGridView1.Rows.Count) = written)
        ' Column 2 holds the alarm text of the first record.
        Assert.Contains("Alarm", host.OnUi(Function() CStr(viewer.DataGridView1.Rows(0).Cells(2).Value)))
        host.OnUi(Sub() viewer.Button2.PerformClick())
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() viewer.Visible))
        IO.File.Delete(path)
    End Sub

    ' ----- 22. Diagnostic -----

    <Fact>
    Public Sub DiagnosticShowsWhatItPolls()
        Dim form = host.Form
        host.Post(Sub() form.DiagnosticToolStripMenuItem.PerformClick())
        Dim dialog = host.WaitForForm(Of BelreDor.Diagnostic)()
        ' One full poll cycle: f, read,0..11, read,13 and read,14 (the valve mode).
        ProgramHost.WaitFor(Function() host.OnUi(Function() dialog.lblDescr(13).Text <> "" AndAlso (dialog.RadioButton1.Checked OrElse dialog.RadioButton2.Checked OrElse dialog.RadioButton3.Checked OrElse dialog.RadioButton4.Checked OrElse dialog.RadioButton6.Checked)), 15000)
        ' The first label shows a reply that contains a comma.
        Assert.Contains(",", host.OnUi(Function() dialog.lblDescr(0).Text))
        ' The label at index 9 must begin with "GST:".
        Assert.StartsWith("GST:", host.OnUi(Function() dialog.lblDescr(9).Text))
        host.OnUi(Sub() dialog.Button1.PerformClick())
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() dialog.Visible))
        ' The dialog clears its loaded flag when it closes.
        Assert.False(host.OnUi(Function() dialog.FormCompLoaded))
    End Sub

    ' ----- 23. Gas mixtures -----

    ''' <summary>Tools > Gas Mixture Editor, answered once the meter's mixture count (mr,129) is in.</summary>
    Private Function OpenMixer() As BelreDor.GasMixer
        Dim form = host.Form
        ' Cleared so that the wait below passes only on a fresh mixture count from this opening.
        host.OnUi(Sub() BelreDor.ComPorts.allGiDevices(form.CurDevInd).NumUserDefMixtures = Nothing)
        ' Posted because a message box follows once the count is in.
        host.Post(Sub() form.GasMixtureCreatorToolStripMenuItem.PerformClick())
        ProgramHost.WaitFor(Function() host.OnUi(Function() BelreDor.ComPorts.allGiDevices(form.CurDevInd).NumUserDefMixtures) IsNot Nothing)
        Assert.Contains("Gas Mixture", AnswerMessageBox(host, "OK"))
        Return host.WaitForForm(Of BelreDor.GasMixer)()
    End Function

    ''' <summary>Add Mixture with two components, then Save; waits until the list holds the name.</summary>
    Private Sub AddMixture(mixer As BelreDor.GasMixer, gas1 As Integer, ratio1 As String, gas2 As Integer, ratio2 As String, name As String)
        host.OnUi(Sub()
                      mixer.btnAddMixture.PerformClick()
                      ' The combo index is also the gas number sent to the meter: indexes 3 and 5
                      ' appear as "3;5" in the cm,201 line.
                      mixer.cboGasName(0).SelectedIndex = gas1
                      mixer.txtRatio(0).Text = ratio1
                      mixer.cboGasName(1).SelectedIndex = gas2
                      mixer.txtRatio(1).Text = ratio2
                      mixer.txtMixName.Text = name
                      ' Enter in a ratio box validates the table and enables Save.
                      mixer.txtRatio_KeyPress(mixer.txtRatio(1), New KeyPressEventArgs(ChrW(13)))
                      ' In add mode this button saves the new mixture.
                      mixer.btnEditMix.PerformClick()
                  End Sub)
        ' The add has finished once the name is listed and the dialog has left add mode.
        ProgramHost.WaitFor(Function() host.OnUi(Function() mixer.ListBox1.Items.Contains(name) AndAlso Not mixer.AddNewMixtureActive))
    End Sub

    <Fact>
    Public Sub GasMixtureEditorListsAddsEditsAndDeletesTheMetersMixtures()
        Dim mark As Long = SimLogLength()
        ' The meter starts with no user mixtures, which the Edit and Delete check relies on.
        Dim mixer = OpenMixer()
        ' With no mixtures, Add then Cancel Add leaves Edit and Delete off.
        host.OnUi(Sub() mixer.btnAddMixture.PerformClick())
        host.OnUi(Sub() mixer.btnCancelEdit.PerformClick())
        ' Edit and Delete need a selected mixture, and with an empty list there is none.
        Assert.False(host.OnUi(Function() mixer.btnEditMix.Enabled OrElse mixer.btnDeleteMix.Enabled))
        AddMixture(mixer, 1, "25.00", 4, "75.00", "MIX1")
        AddMixture(mixer, 3, "40.00", 5, "60.00", "MIX2")
        ' The second mixture goes to slot 201, right after the first at 200.
        Assert.Contains("<- !11,cm,201,3;5,40.00;60.00,MIX2", SimLog(mark))
        host.OnUi(Sub() mixer.Button1.PerformClick())
        ' Its modal loop ends before the menu opens it again.
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() mixer.Visible OrElse mixer.Modal))

        ' Reopened, the editor lists the meter's two mixtures.
        mixer = OpenMixer()
        ProgramHost.WaitFor(Function() host.OnUi(Function() mixer.ListBox1.Items.Count) = 2)
        ' The list is rebuilt from the meter, so the two names must come back in slot order.
        Assert.Equal({"MIX1", "MIX2"}, host.OnUi(Function() mixer.ListBox1.Items.Cast(Of String)().ToArray()))
        ' Selecting the first shows its components and name.
        host.OnUi(Sub() mixer.ListBox1.SelectedIndex = 0)
        ProgramHost.WaitFor(Function() host.OnUi(Function() mixer.txtMixName.Text) = "MIX1")
        ' Combo indexes 1 and 4 from the first AddMixture show as Argon and Oxygen.
        Assert.Equal({"Argon", "Oxygen", "25.00", "75.00"}, host.OnUi(Function() {mixer.cboGasName(0).Text, mixer.cboGasName(1).Text, mixer.txtRatio(0).Text, mixer.txtRatio(1).Text}))

        ' Edit renames it in place, at 200.
        host.OnUi(Sub() mixer.btnEditMix.PerformClick())
        ' The first Edit click enters edit mode; in this call the second saves the new name.
        host.OnUi(Sub()
                      mixer.txtMixName.Text = "MIXA"
                      mixer.btnEditMix.PerformClick()
                  End Sub)
        ProgramHost.WaitFor(Function() host.OnUi(Function() CStr(mixer.ListBox1.Items(0))) = "MIXA")
        ' Renaming rewrites slot 200 with the same components.
        Assert.Contains("<- !11,cm,200,1;4,25.00;75.00,MIXA", SimLog(mark))

        ' Only the last mixture can be deleted; the list and the count follow.
        host.OnUi(Sub() mixer.ListBox1.SelectedIndex = 1)
        ' Delete is enabled only with the last mixture selected.
        ProgramHost.WaitFor(Function() host.OnUi(Function() mixer.btnDeleteMix.Enabled))
        host.Post(Sub() mixer.btnDeleteMix.PerformClick())
        Assert.Contains("MIX2", AnswerMessageBox(host, "OK"))
        ProgramHost.WaitFor(Function() host.OnUi(Function() mixer.ListBox1.Items.Count) = 1)
        ' After the delete the meter reports one mixture, and the editor's count follows.
        Assert.Contains("-> !11,CMD:1", SimLog(mark))
        Assert.Equal(1, host.OnUi(Function() mixer.TotalNumberOfMixtures))
        Assert.Equal("MIXA", host.OnUi(Function() CStr(mixer.ListBox1.Items(0))))
        host.OnUi(Sub() mixer.Button1.PerformClick())
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() mixer.Visible))
    End Sub

    ' ----- 24. EE memory -----

    <Fact>
    Public Sub EEMemoryAccessReadsARegisterAndKeepsWritesBehindTheDateCheck()
        Dim form = host.Form
        host.Post(Sub() form.EEMemoryAccessToolStripMenuItem.PerformClick())
        Dim dialog = host.WaitForForm(Of BelreDor.EE_Access)()
        host.OnUi(Sub()
                      ' Cleared so that the wait can only match the reply to this read.
                      dialog.lblMR_Reply.Text = ""
                      dialog.numAddress.Value = 2
                      dialog.btnRead.PerformClick()
                  End Sub)
        ' EE address 2 holds the model string, the same one the edit-configuration dialog shows.
        ProgramHost.WaitFor(Function() host.OnUi(Function() dialog.lblMR_Reply.Text) = "ZFM-100-N2-SLPM")
        ' Direct writes need the check box that the AFendDateTime check leaves disabled.
        Assert.False(host.OnUi(Function() dialog.CheckBox1.Enabled))
        ' Both the check box and the write group stay disabled.
        Assert.False(host.OnUi(Function() dialog.GroupBox2.Enabled))
        host.OnUi(Sub() dialog.btnCancel.PerformClick())
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() dialog.Visible))
    End Sub

    ' ----- 25. Edit configuration -----

    <Fact>
    Public Sub EditConfigurationNeedsAUserGasTableAndShowsItsParameters()
        Dim form = host.Form
        ' The meter's primary table is active: refused.
        host.Post(Sub() form.ToolStripButton10.PerformClick())
        ' Answers the opening prompt; the refusal follows because the primary gas table is active.
        AnswerMessageBox(host, "OK")
        Assert.Contains("Wrong Gas Table", AnswerMessageBox(host, "OK"))

        ' Makes the simulated meter report its user gas table.
        SimControl("11 gastable U")
        Try
            host.Post(Sub() form.ToolStripButton10.PerformClick())
            ' The program reads the active table on this click; the prompt comes once it is "U".
            ProgramHost.WaitFor(Function() host.OnUi(Function() BelreDor.ComPorts.allGiDevices(form.CurDevInd).ActiveGasTable) = "U")
            AnswerMessageBox(host, "OK")
            Dim dialog = host.WaitForForm(Of BelreDor.EditConfig)()
            ' The dialog fills its boxes as replies arrive, so the wait targets the last one
            ' checked.
            ProgramHost.WaitFor(Function() host.OnUi(Function() dialog.txtBoxes(11).Text) = "23.0")
            Assert.Equal("Nitrogen", host.OnUi(Function() dialog.txtBoxes(0).Text))
            Assert.Equal("ZFM-100-N2-SLPM", host.OnUi(Function() dialog.txtBoxes2(1).Text))
            host.OnUi(Sub() dialog.Button1.PerformClick())
            ProgramHost.WaitFor(Function() Not host.OnUi(Function() dialog.Visible))
        Finally
            ' Puts the primary table back and queues "di" so the program reads the table again.
            SimControl("11 gastable -")
            host.OnUi(Sub() BelreDor.ComPorts.SendComandToTxQueue("di"))
            ' The cleanup ends only when the program no longer sees table "U", so later tests
            ' start from the primary table.
            ProgramHost.WaitFor(Function() host.OnUi(Function() BelreDor.ComPorts.allGiDevices(form.CurDevInd).ActiveGasTable) <> "U")
        End Try
    End Sub

    ' ----- 26. Help -----

    <Fact>
    Public Sub ViewHelpSaysTheHelpFileIsMissing()
        Dim form = host.Form
        host.Post(Sub() form.ViewHelpToolStripMenuItem.PerformClick())
        ' The menu item and the toolbar button both end in the same missing-file message.
        Assert.Contains("DPM-HELP.chm", AnswerMessageBox(host, "OK"))
        host.Post(Sub() form.HelpToolStripButton.PerformClick())
        Assert.Contains("DPM-HELP.chm", AnswerMessageBox(host, "OK"))
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramNameAndVersion()
        Dim form = host.Form
        host.Post(Sub() form.AboutToolStripMenuItem.PerformClick())
        Dim about = host.WaitForForm(Of BelreDor.AboutBox1)()
        ' My.Application.Info describes the entry assembly: the program, or here the test runner.
        Dim info = host.OnUi(Function() BelreDor.My.MyProject.Application.Info)
        ' The expected text is built from the same Info object the about box reads, so the test
        ' holds whichever assembly is the entry one.
        Assert.Equal("Version " & info.Version.ToString(), host.OnUi(Function() about.LabelVersion.Text))
        Assert.Equal(info.ProductName, host.OnUi(Function() about.LabelProductName.Text))
        host.OnUi(Sub() about.OKButton.PerformClick())
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() about.Visible))
    End Sub
End Class
