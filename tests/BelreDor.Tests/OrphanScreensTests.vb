''' <summary>
''' The screens whose menu items were missing (Tools > Calibrate Instrument and Tools > Instrument
''' Configuration File): each opens from its item, through the program's own handler, against the
''' simulated meter at address 11.
''' </summary>
<Collection("Program")>
Public Class OrphanScreensTests
    Private ReadOnly host As ProgramHost

    Public Sub New(host As ProgramHost)
        Me.host = host
    End Sub

    ''' <summary>
    ''' Clicks a menu item whose handler shows a modal box, and answers its warning with OK (once the
    ''' reads the handler queued before it are in, when a condition is given).
    ''' </summary>
    Private Sub OpenFromMenu(item As Func(Of ToolStripMenuItem), Optional readsIn As Func(Of Boolean) = Nothing)
        host.Post(Sub() item().PerformClick())
        If readsIn IsNot Nothing Then ProgramHost.WaitFor(readsIn)
        AnswerMessageBox(host, "OK")
    End Sub

    ''' <summary>Types a value into a box and presses Enter, as the user does (posted: a refusal shows a message box).</summary>
    Private Sub TypeAndEnter(box As TextBox, value As String)
        host.Post(Sub()
                      box.Text = value
                      GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(box, New Object() {New KeyPressEventArgs(ChrW(13))})
                  End Sub)
    End Sub

    ''' <summary>
    ''' Disposes a dialog the program hid (its default instance is made anew when next used), so no
    ''' hidden dialog owned by the main window is left for the finalizer at the end of the run.
    ''' </summary>
    Private Sub Release(dialog As Form)
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() dialog.Visible))
        ' Mono leaves even a closed message box undisposed and owned by the main window.
        host.OnUi(Sub() dialog.Dispose())
    End Sub

    <Fact>
    Public Sub DrcTuningShowsTheMeterCoefficientsAndWritesAnEditedK0()
        Dim form = host.Form
        Dim mark As Integer = SimLog().Length
        OpenFromMenu(Function() form.DRCTuningToolStripMenuItem)
        Dim drc = host.WaitForForm(Of BelreDor.DRC_Form)()
        ' The simulator's K0 (222) and G0 (225); G2F (233) is the last register read.
        ProgramHost.WaitFor(Function() host.OnUi(Function() drc.txtK0.Text = "0.9975" AndAlso drc.txtG0.Text = "0.075" AndAlso drc.txtG2F.Text = "0"))
        TypeAndEnter(drc.txtK0, "0.5")
        ProgramHost.WaitFor(Function() SimLog(mark).Contains("!11,mw,222,0.5"))
        host.OnUi(Sub() drc.cmdCancel.PerformClick())
        Release(drc)
        ProgramHost.WaitFor(Function() SimLog(mark).Contains("!11,r,D"))
    End Sub

    <Fact>
    Public Sub DrcTuningRefusesAnOutOfRangeK0AndSendsNothing()
        Dim form = host.Form
        Dim mark As Integer = SimLog().Length
        OpenFromMenu(Function() form.DRCTuningToolStripMenuItem)
        Dim drc = host.WaitForForm(Of BelreDor.DRC_Form)()
        TypeAndEnter(drc.txtK0, "1.5")
        Assert.Contains("K0 Value is out of the range [0-1.0]", AnswerMessageBox(host, "OK"))
        host.OnUi(Sub() drc.cmdCancel.PerformClick())
        Release(drc)
        ProgramHost.WaitFor(Function() SimLog(mark).Contains("!11,r,D"))
        Assert.DoesNotContain("mw,222,1.5", SimLog(mark))
    End Sub

    <Fact>
    Public Sub AdcReferenceCalibrationAveragesTheGasSensorAndSavesTheReference()
        Dim form = host.Form
        Dim mark As Integer = SimLog().Length
        OpenFromMenu(Function() form.ADCReferenceCalibrationToolStripMenuItem)
        Dim dialog = host.WaitForForm(Of BelreDor.ADCReferenceCal)()
        ProgramHost.WaitFor(Function() SimLog(mark).Contains("!11,write,4,Y"))
        Assert.Contains("!11,write,9,10962", SimLog(mark))
        ' The dialog's timer reads the gas sensor (read,8) and shows its counts.
        ProgramHost.WaitFor(Function() Val(host.OnUi(Function() dialog.lblGSTreadingC.Text)) > 0)
        ' Calibrate at 25 deg. C: twenty readings a second apart, then their average (as shown) and
        ' the reference in kelvin are saved.
        host.OnUi(Sub()
                      dialog.txtReferenceTemp.Text = "25"
                      dialog.Button2.PerformClick()
                  End Sub)
        Assert.Contains("calibration has been completed", AnswerMessageBox(host, "OK", 40000))
        ProgramHost.WaitFor(Function() SimLog(mark).Contains("!11,mw,208,298.15" & vbLf))
        Assert.Contains("!11,mw,147," & CInt(host.OnUi(Function() dialog.lblGSTaverage.Text)) & vbLf, SimLog(mark))
        ' Calibrating again at 30 deg. C in the same dialog samples anew and saves 303.15.
        host.OnUi(Sub()
                      dialog.txtReferenceTemp.Text = "30"
                      dialog.Button2.PerformClick()
                  End Sub)
        Assert.Contains("calibration has been completed", AnswerMessageBox(host, "OK", 40000))
        ProgramHost.WaitFor(Function() SimLog(mark).Contains("!11,mw,208,303.15" & vbLf))
        host.OnUi(Sub() dialog.Button1.PerformClick())
        Release(dialog)
    End Sub

    <Fact>
    Public Sub DrcRunPollsTheFlowIntoTheTableChartAndLogAndStopsAtTheEnd()
        Dim form = host.Form
        Dim mark As Integer = SimLog().Length
        OpenFromMenu(Function() form.DRCTuningToolStripMenuItem)
        Dim drc = host.WaitForForm(Of BelreDor.DRC_Form)()
        ProgramHost.WaitFor(Function() host.OnUi(Function() drc.txtG2F.Text = "0"))
        ' A 60 s run (the default span) at the simulator's 75 %FS.
        host.OnUi(Sub()
                      drc.txtTarget.Text = "75"
                      drc.cmdRunStopDRC.PerformClick()
                  End Sub)
        ProgramHost.WaitFor(Function() host.OnUi(Function() drc.cmdRunStopDRC.Text = "Run DRC"), 90000)
        host.OnUi(Sub()
                      ' A point a second, the +/-2 band around the final reading, and a log line a second.
                      Assert.Equal(60, drc.Chart1.Series(0).Points.Count)
                      Assert.Equal(2, drc.Chart1.Series(1).Points.Count)
                      Assert.Matches("^75 / 7\d\.\d\d,", drc.lblData(6).Text)
                      Assert.Equal(60, drc.txtPI_Data.Lines.Count(Function(l) l <> ""))
                      Assert.True(drc.blDRC_GotToTheEnd)
                  End Sub)
        host.OnUi(Sub() drc.cmdCancel.PerformClick())
        Release(drc)
        ProgramHost.WaitFor(Function() SimLog(mark).Contains("!11,r,D"))
    End Sub

    ''' <summary>Chooses a list item as the user does, so the program's SelectionChangeCommitted handler runs.</summary>
    Private Sub Choose(list As ComboBox, index As Integer)
        host.OnUi(Sub()
                      list.SelectedIndex = index
                      GetType(ComboBox).GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(list, New Object() {EventArgs.Empty})
                  End Sub)
    End Sub

    <Fact>
    Public Sub MgtRescalingRefusesARangeOutsideTheFluidLimitsThenBuildsAndUploadsTheNewTable()
        Dim form = host.Form
        Dim mark As Integer = SimLog().Length
        OpenFromMenu(Function() form.ToolsMenuItemMGTRescaling)
        Dim dialog = host.WaitForForm(Of BelreDor.MGTReconfiguration)()
        ' mr,2 and mr,20 (queued by the handler) and the header the screen reads (71-78) fill it.
        ProgramHost.WaitFor(Function() host.OnUi(Function() dialog.lblModel.Text = "ZFM-100-N2-SLPM" AndAlso dialog.lblNomFSR.Text = "100.0" AndAlso dialog.labels(7).Text = "0" AndAlso dialog.GroupBox2.Enabled))
        ' Nitrogen, chosen first, takes its own limits: 25 to 100 sl/min.
        Choose(dialog.cmbFluid, 0)
        Assert.Equal(100.0, Val(host.OnUi(Function() dialog.lblMaxPosible.Text)))
        ' Air on the simulator's 100 sl/min nitrogen range: 24.92 to 99.68 sl/min.
        Choose(dialog.cmbFluid, 1)
        host.OnUi(Sub()
                      dialog.txtFSRange.Text = "150"
                      dialog.txtRescaledBy.Text = "TESTER"
                  End Sub)
        host.Post(Sub() dialog.btnRescale.PerformClick())
        Assert.Matches("out of the permissible range \[24\.920*? - 99\.680*\]: 150", AnswerMessageBox(host, "OK"))
        Threading.Thread.Sleep(1000)
        Assert.DoesNotContain("!11,mr,70", SimLog(mark))
        host.OnUi(Sub() dialog.txtFSRange.Text = "50")
        host.Post(Sub() dialog.btnRescale.PerformClick())
        AnswerMessageBox(host, "OK")
        ' Both halves of the primary table are read, 4 s apart, before the new table is built.
        ProgramHost.WaitFor(Function() host.OnUi(Function() dialog.btnUpload.Enabled), 30000)
        Dim fullScaleCount As String = host.OnUi(Function() dialog.MgtCFValue(0))
        ' Half of Air's range lies between the table's points 0.533 (25600) and 0.467 (22400).
        Assert.InRange(CInt(fullScaleCount), 22400, 25600)
        ' Cancel is off while the table is written.
        host.OnUi(Sub() dialog.btnUpload.PerformClick())
        Assert.False(host.OnUi(Function() dialog.btnCancel.Enabled))
        Assert.Contains("Saved", AnswerMessageBox(host, "OK", 30000))
        Release(dialog)
        ProgramHost.WaitFor(Function() SimLog(mark).Contains("!11,mw,80,0.000"))
        Dim sent As String = SimLog(mark)
        For Each frame As String In {"!11,write,9,19840208", "!11,mw,71,Air", "!11,mw,72,50", "!11,mw,76,TESTER", "!11,mw,78,1", "!11,mw,111,1", _
                                     "!11,mw,109," & fullScaleCount, "!11,mw,79,0"}
            Assert.Contains(frame, sent)
        Next
    End Sub

    <Fact>
    Public Sub EditPrimaryGtReadsThePrimaryTableAndSavesAnEditedValue()
        Dim form = host.Form
        Dim mark As Integer = SimLog().Length
        OpenFromMenu(Function() form.EditPrimaryGTMenuItem1)
        Dim dialog = host.WaitForForm(Of BelreDor.EditPGT)()
        ' Register 20 (the simulator's primary table full scale) fills the first box, 31 the last.
        ProgramHost.WaitFor(Function() host.OnUi(Function() dialog.txtBoxes(0).Text = "100.0" AndAlso dialog.txtBoxes(8).Text = "01-Jan-25"), 15000)
        ' An edited lab temperature (25) and the 1-year dates (30, 31) are written and read back.
        host.OnUi(Sub()
                      dialog.txtBoxes(3).Text = "21.5"
                      dialog.Button4.PerformClick()
                  End Sub)
        Dim dueDate As String = host.OnUi(Function() dialog.txtBoxes(8).Text)
        Try
            host.Post(Sub() dialog.Button2.PerformClick())
            Assert.Contains("Up Loaded to the EEPROM", AnswerMessageBox(host, "OK", 30000))
            Release(dialog)
            ProgramHost.WaitFor(Function() SimLog(mark).Contains("!11,write,9,0"))
            For Each frame As String In {"!11,write,9,19870707", "!11,mw,25,21.5", "!11,mw,31," & dueDate}
                Assert.Contains(frame, SimLog(mark))
            Next
            OpenFromMenu(Function() form.EditPrimaryGTMenuItem1)
            dialog = host.WaitForForm(Of BelreDor.EditPGT)()
            ProgramHost.WaitFor(Function() host.OnUi(Function() dialog.txtBoxes(3).Text = "21.5" AndAlso dialog.txtBoxes(8).Text = dueDate), 15000)
            host.OnUi(Sub() dialog.Button1.PerformClick())
            Release(dialog)
        Finally
            SimControl("11 25 22.0") : SimControl("11 30 01-Jan-24") : SimControl("11 31 01-Jan-25")
        End Try
    End Sub

    <Fact>
    Public Sub SetPgtSpanInitializeTrapsTheTableReadsThePressureSensorAndTaresIt()
        Dim form = host.Form
        Dim mark As Integer = SimLog().Length
        OpenFromMenu(Function() form.SetPGTSpanInitializeToolStripMenuItem)
        Dim dialog = host.WaitForForm(Of BelreDor.SetSpanForm)()
        ProgramHost.WaitFor(Function() host.OnUi(Function() Val(dialog.lblSamples.Text)) >= 2, 15000)
        Assert.Contains("!11,tc,m", SimLog(mark))
        ' Reset starts the average again from the next sample: read,1 (the simulator's 50.0) gives the temperature counts.
        host.OnUi(Sub() dialog.btnReset.PerformClick())
        ProgramHost.WaitFor(Function() host.OnUi(Function() dialog.lblSamples.Text) = "1")
        Assert.Equal("50", host.OnUi(Function() dialog.lblAPTempReading.Text))
        Try
            host.OnUi(Sub()
                          dialog.txtAmbientPressure.Text = "14.5"
                          dialog.btnSave.PerformClick()
                      End Sub)
            Release(dialog)
            ProgramHost.WaitFor(Function() SimLog(mark).Contains("!11,z,a,14.5"))
        Finally
            SimControl("11 press 14.696")
        End Try
    End Sub

    <Fact>
    Public Sub UserGasTableScreensOpenOnAUserTable()
        Dim form = host.Form
        Dim mark As Integer = SimLog().Length
        host.OnUi(Sub() BelreDor.ComPorts.allGiDevices(form.CurDevInd).ActiveGasTable = "")
        SimControl("11 gastable U")
        ' Each handler queues "di" before its warning and checks the active table after it.
        Dim userTable As Func(Of Boolean) = Function() host.OnUi(Function() BelreDor.ComPorts.allGiDevices(form.CurDevInd).ActiveGasTable = "U" AndAlso BelreDor.ComPorts.TxQueueTailIndex = 0)
        Try
            OpenFromMenu(Function() form.ReconfigurationUsingKFactorToolStripMenuItem, userTable)
            Dim reconfiguration = host.WaitForForm(Of BelreDor.UGTReconfiguration)()
            ' The table's fluid (300) and date (308, the last read) fill the screen, which then takes the new range.
            ProgramHost.WaitFor(Function() host.OnUi(Function() reconfiguration.labels(0).Text = "Nitrogen" AndAlso reconfiguration.labels(7).Text = "01-Jan-24" AndAlso reconfiguration.GroupBox2.Enabled))
            ' Carbon Monoxide (K-factor 1.0) at half the 100 sl/min nominal range, from the primary table.
            Choose(reconfiguration.cmbFluid, 6)
            host.OnUi(Sub()
                          reconfiguration.txtFSRange.Text = "50"
                          reconfiguration.txtRescaledBy.Text = "TESTER"
                      End Sub)
            host.Post(Sub() reconfiguration.btnRescale.PerformClick())
            AnswerMessageBox(host, "OK")
            ProgramHost.WaitFor(Function() host.OnUi(Function() reconfiguration.btnUpload.Enabled), 30000)
            Dim fullScaleCount As String = host.OnUi(Function() reconfiguration.MgtCFValue(0))
            host.Post(Sub() reconfiguration.btnUpload.PerformClick())
            Assert.Contains("Saved", AnswerMessageBox(host, "OK", 30000))
            Release(reconfiguration)
            ProgramHost.WaitFor(Function() SimLog(mark).Contains("!11,mw,314,0" & vbLf))
            ' The primary calibration's SC temperature (mr,26, 23.5) goes with the new table.
            For Each frame As String In {"!11,mw,300,Carbon Monoxide", "!11,mw,301,50", "!11,mw,311,23.5", "!11,mw,333," & fullScaleCount, "!11,mw,313,0"}
                Assert.Contains(frame, SimLog(mark))
            Next

            OpenFromMenu(Function() form.SetSpanToolStripMenuItem, userTable)
            Dim span = host.WaitForForm(Of BelreDor.USetSpan)()
            ' The sensor counts the meter answers to read,7 are shown for the span.
            ProgramHost.WaitFor(Function() Val(host.OnUi(Function() span.lblSensReading.Text)) > 0)
            ' At 75 % flow the counts are below the span range; at full flow the table is saved from them.
            host.Post(Sub() span.btnSave.PerformClick())
            Assert.Contains("out of the range [30000-60000]", AnswerMessageBox(host, "OK"))
            SimControl("11 flow 100")
            ProgramHost.WaitFor(Function() Val(host.OnUi(Function() span.lblSensReading.Text)) >= 30000)
            Dim spanCounts As Integer = CInt(Val(host.OnUi(Function() span.lblSensReading.Text)))
            host.OnUi(Sub() span.btnSave.PerformClick())
            ProgramHost.WaitFor(Function() SimLog(mark).Contains("!11,mw,314,0.000"), 30000)
            Release(span)
            Assert.Contains("!11,mw,333," & spanCounts & vbLf, SimLog(mark))

            OpenFromMenu(Function() form.ImportToolStripMenuItem1, userTable)
            Dim import = host.WaitForForm(Of BelreDor.UGT_Import)()
            host.OnUi(Sub() import.Button2.PerformClick())
            Release(import)

            OpenFromMenu(Function() form.ExportToolStripMenuItem1, userTable)
            Dim export = host.WaitForForm(Of BelreDor.UGT_Export)()
            ' The listing is built once the last read (334) is in; 300 is the fluid name, rescaled above.
            ProgramHost.WaitFor(Function() host.OnUi(Function() export.Button3.Enabled AndAlso export.TextBox1.Text.Contains("300" & vbTab & "Carbon Monoxide")), 20000)
            host.OnUi(Sub() export.Button2.PerformClick())
            Release(export)
        Finally
            SimControl("11 gastable -")
            SimControl("11 flow 75")
        End Try
    End Sub

    <Fact>
    Public Sub UserGasTableImportWritesAFileTheExportScreenSaved()
        Dim form = host.Form
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "belredor-ugt-" & Guid.NewGuid().ToString("N") & ".ugt")
        Dim other As String = file.Replace(".ugt", "-other.ugt")
        host.OnUi(Sub() BelreDor.ComPorts.allGiDevices(form.CurDevInd).ActiveGasTable = "")
        SimControl("11 gastable U")
        Dim userTable As Func(Of Boolean) = Function() host.OnUi(Function() BelreDor.ComPorts.allGiDevices(form.CurDevInd).ActiveGasTable = "U" AndAlso BelreDor.ComPorts.TxQueueTailIndex = 0)
        Try
            OpenFromMenu(Function() form.ExportToolStripMenuItem1, userTable)
            Dim export = host.WaitForForm(Of BelreDor.UGT_Export)()
            ProgramHost.WaitFor(Function() host.OnUi(Function() export.Button3.Enabled), 20000)
            host.Post(Sub() export.Button1.PerformClick())
            AcceptFileDialog(host, file)
            Assert.Contains("has been Saved", AnswerMessageBox(host, "OK"))
            Release(export)
            Dim lines() As String = IO.File.ReadAllLines(file)
            ' The meter's ID (mr,20 is its nominal N2 range) heads the file, then 300 to 334.
            Assert.Contains("Nominal FS Range (N2):100.0", lines)
            Assert.Equal(35, lines.Count(Function(l) l.Contains(vbTab)))
            ' The meter's table changes; the import puts the exported one back.
            SimControl("11 306 SOMEONE")

            OpenFromMenu(Function() form.ImportToolStripMenuItem1, userTable)
            Dim import = host.WaitForForm(Of BelreDor.UGT_Import)()
            host.Post(Sub() import.Button3.PerformClick())
            AcceptFileDialog(host, file)
            ProgramHost.WaitFor(Function() host.OnUi(Function() import.Button1.Enabled))
            ' A file for another product, opened next, leaves nothing to upload.
            IO.File.WriteAllLines(other, lines.Select(Function(l) l.Replace("Product:ZFM", "Product:XFM")))
            host.Post(Sub() import.Button3.PerformClick())
            AcceptFileDialog(host, other)
            Assert.Contains("not compatible", AnswerMessageBox(host, "OK"))
            Assert.False(host.OnUi(Function() import.Button1.Enabled))
            host.Post(Sub() import.Button3.PerformClick())
            AcceptFileDialog(host, file)
            ProgramHost.WaitFor(Function() host.OnUi(Function() import.Button1.Enabled))
            Dim mark As Integer = SimLog().Length
            host.Post(Sub() import.Button1.PerformClick())
            Assert.Contains("Up Loaded to the EEPROM", AnswerMessageBox(host, "OK", 30000))
            Release(import)
            For Each line As String In lines.Where(Function(l) l.Contains(vbTab))
                Assert.Contains("!11,mw," & line.Replace(vbTab, ",") & vbLf, SimLog(mark))
            Next
        Finally
            SimControl("11 gastable -")
            If IO.File.Exists(file) Then IO.File.Delete(file)
            If IO.File.Exists(other) Then IO.File.Delete(other)
        End Try
    End Sub
End Class
