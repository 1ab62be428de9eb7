''' <summary>
''' Steps the job tests share: read the simulator's log and tell it things, answer the program's
''' message boxes and file dialogs; and for the Device Settings tests, open the dialog as the user
''' does, pick a tree node and wait until the meter has answered every queued command.
''' </summary>
Friend Module PanelSteps

    ''' <summary>The line's folder (stubs/line/line-env.sh: LINE_DIR): the simulator's log and control FIFO.</summary>
    Friend Function LineDir() As String
        Dim dir As String = Environment.GetEnvironmentVariable("LINE_DIR")
        If Not String.IsNullOrEmpty(dir) Then Return dir
        Return "/tmp/belredor-line-" & IO.Path.GetFileName(Environment.GetEnvironmentVariable("BELREDOR_LINE_PORT"))
    End Function

    ''' <summary>The simulator's log of frames and replies.</summary>
    Friend Function SimLogPath() As String
        Return IO.Path.Combine(LineDir(), "devicesim.log")
    End Function

    ''' <summary>What the simulator logged (every frame and reply) from the given length on.</summary>
    Friend Function SimLog(Optional fromLength As Long = 0) As String
        Using s As New IO.FileStream(SimLogPath(), IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            s.Position = Math.Min(fromLength, s.Length)
            Return New IO.StreamReader(s).ReadToEnd()
        End Using
    End Function

    Friend Function SimLogLength() As Long
        Return New IO.FileInfo(SimLogPath()).Length
    End Function

    ''' <summary>Lines of the simulator's log so far; pass the count to SimLogSince later.</summary>
    Friend Function SimLogMark() As Integer
        Return ReadSimLog().Length
    End Function

    Friend Function SimLogSince(mark As Integer) As String
        Return String.Join(vbLf, ReadSimLog().Skip(mark))
    End Function

    Private Function ReadSimLog() As String()
        Return SimLog().Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>Frames the program sent to meter 11 since the mark, without the address.</summary>
    Friend Function SentSince(mark As Integer) As String()
        Return SimLogSince(mark).Split(ControlChars.Lf).Where(Function(l) l.StartsWith("<- !11,")).Select(Function(l) l.Substring(7)).ToArray()
    End Function

    ''' <summary>
    ''' A line "&lt;addr|*&gt; &lt;key&gt; &lt;value&gt;" for the simulator's control channel, e.g. "12 absent 1";
    ''' returns once the simulator has logged it (after acting on it).
    ''' </summary>
    Friend Sub SimControl(line As String)
        Dim mark As Long = SimLogLength()
        Using fifo As New IO.StreamWriter(New IO.FileStream(IO.Path.Combine(LineDir(), "control"), IO.FileMode.Open, IO.FileAccess.Write))
            fifo.Write(line & vbLf)
        End Using
        ProgramHost.WaitFor(Function() SimLog(mark).Contains("control: " & line))
    End Sub

    ''' <summary>Waits until the queue is empty and the last command has its reply.</summary>
    Friend Sub WaitIdle(host As ProgramHost)
        Thread.Sleep(250)
        ProgramHost.WaitFor(Function() host.OnUi(Function() BelreDor.ComPorts.TxQueueTailIndex = 0 AndAlso host.Form.UserPort1.ReadyToTransmit), 15000)
        Thread.Sleep(250)
    End Sub

    ''' <summary>Properties > Device Settings; returns the dialog once its first reads are answered.</summary>
    Friend Function OpenSettings(host As ProgramHost) As BelreDor.MeterSettingsDialog
        host.Post(Sub() host.Form.MeterSettingsToolStripMenuItem.PerformClick())
        Dim dialog = host.WaitForForm(Of BelreDor.MeterSettingsDialog)()
        WaitIdle(host)
        Return dialog
    End Function

    ''' <summary>Clicks the tree node with this text and waits for the panel's reads.</summary>
    Friend Sub SelectNode(host As ProgramHost, dialog As BelreDor.MeterSettingsDialog, text As String)
        Dim found As Boolean = host.OnUi(Function()
                                             Dim node As TreeNode = FindNode(dialog.TreeView1.Nodes, text)
                                             If node Is Nothing Then Return False
                                             dialog.TreeView1.SelectedNode = node
                                             Return True
                                         End Function)
        Assert.True(found, "no tree node " & text)
        WaitIdle(host)
    End Sub

    Private Function FindNode(nodes As TreeNodeCollection, text As String) As TreeNode
        For Each node As TreeNode In nodes
            If node.Text = text Then Return node
            Dim child As TreeNode = FindNode(node.Nodes, text)
            If child IsNot Nothing Then Return child
        Next
        Return Nothing
    End Function

    ''' <summary>The panel the dialog shows.</summary>
    Friend Function ShownPanel(host As ProgramHost, dialog As BelreDor.MeterSettingsDialog) As Control
        Return host.OnUi(Function() dialog.SplitContainer1.Panel2.Controls(0))
    End Function

    ''' <summary>Opens the dialog on the node and returns the panel it shows.</summary>
    Friend Function OpenPanel(Of T As Control)(host As ProgramHost, text As String, ByRef dialog As BelreDor.MeterSettingsDialog) As T
        dialog = OpenSettings(host)
        SelectNode(host, dialog, text)
        Dim panel As Control = ShownPanel(host, dialog)
        Assert.IsType(Of T)(panel)
        Return DirectCast(panel, T)
    End Function

    ''' <summary>Clicks a button as the user does and waits for the commands it queued.</summary>
    Friend Sub Click(host As ProgramHost, button As Button)
        host.OnUi(Sub() button.PerformClick())
        WaitIdle(host)
    End Sub

    ''' <summary>Cancel: the dialog's exit.</summary>
    Friend Sub CloseSettings(host As ProgramHost, dialog As BelreDor.MeterSettingsDialog)
        WaitIdle(host)
        host.OnUi(Sub() dialog.btnCancel.PerformClick())
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() dialog.Visible))
        ' Lets the dialog's modal loop end before the next click opens it again.
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() dialog.Modal))
        Thread.Sleep(300)
    End Sub

    ''' <summary>
    ''' Waits for the program's message box, presses the button of this caption and returns the box's
    ''' title and text ("title: text"). The box is disposed once hidden: Mono leaves even a closed
    ''' message box undisposed and owned by the main window.
    ''' </summary>
    Friend Function AnswerMessageBox(host As ProgramHost, caption As String, Optional timeoutMs As Integer = 10000) As String
        Dim box As Form = Nothing
        Dim button As Button = Nothing
        ProgramHost.WaitFor(Function()
                                box = host.OnUi(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible))
                                If box Is Nothing Then Return False
                                button = host.OnUi(Function() box.Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = caption))
                                Return button IsNot Nothing AndAlso host.OnUi(Function() button.Visible AndAlso button.IsHandleCreated)
                            End Function, timeoutMs)
        Dim textField = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim text As String = host.OnUi(Function() box.Text) & ": " & If(textField Is Nothing, "", CStr(textField.GetValue(box)))
        ' Mono's box takes a click only once it runs its own message loop.
        Thread.Sleep(300)
        host.OnUi(Sub() button.PerformClick())
        ProgramHost.WaitFor(Function() Not host.OnUi(Function() box.Visible))
        host.OnUi(Sub() box.Dispose())
        Return text
    End Function

    ''' <summary>Fills the file name of the open or save dialog the program shows and accepts it.</summary>
    Friend Sub AcceptFileDialog(host As ProgramHost, path As String)
        Dim dialogForm As Form = Nothing
        ProgramHost.WaitFor(Function()
                                dialogForm = host.OnUi(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "DialogForm" AndAlso f.Visible))
                                Return dialogForm IsNot Nothing
                            End Function)
        Const Hidden As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        host.OnUi(Sub()
                      ' Mono: the dialog's form knows its FileDialog, which holds the name box and the Open/Save button.
                      Dim fileDialog As Object = dialogForm.GetType().GetField("owner", Hidden).GetValue(dialogForm)
                      CType(GetType(FileDialog).GetField("fileNameComboBox", Hidden).GetValue(fileDialog), ComboBox).Text = path
                      CType(GetType(FileDialog).GetField("openSaveButton", Hidden).GetValue(fileDialog), Button).PerformClick()
                  End Sub)
    End Sub
End Module
