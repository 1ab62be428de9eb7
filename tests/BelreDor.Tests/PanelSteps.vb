''' <summary>
''' Steps the Device Settings tests share: open the dialog as the user does, pick a tree node, wait
''' until the meter has answered every queued command, read the simulator's log and answer the
''' program's message boxes.
''' </summary>
Friend Module PanelSteps

    ''' <summary>The simulator's log of frames and replies (stubs/line/line-env.sh: LINE_DIR).</summary>
    Friend Function SimLogPath() As String
        Dim dir As String = Environment.GetEnvironmentVariable("LINE_DIR")
        If String.IsNullOrEmpty(dir) Then
            dir = "/tmp/belredor-line-" & IO.Path.GetFileName(Environment.GetEnvironmentVariable("BELREDOR_LINE_PORT"))
        End If
        Return IO.Path.Combine(dir, "devicesim.log")
    End Function

    ''' <summary>Lines of the simulator's log so far; pass the count to SimLogSince later.</summary>
    Friend Function SimLogMark() As Integer
        Return ReadSimLog().Length
    End Function

    Friend Function SimLogSince(mark As Integer) As String
        Return String.Join(vbLf, ReadSimLog().Skip(mark))
    End Function

    Private Function ReadSimLog() As String()
        Using stream As New IO.FileStream(SimLogPath(), IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)
            Using reader As New IO.StreamReader(stream)
                Return reader.ReadToEnd().Split(New Char() {ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
            End Using
        End Using
    End Function

    ''' <summary>Frames the program sent to meter 11 since the mark, without the address.</summary>
    Friend Function SentSince(mark As Integer) As String()
        Return SimLogSince(mark).Split(ControlChars.Lf).Where(Function(l) l.StartsWith("<- !11,")).Select(Function(l) l.Substring(7)).ToArray()
    End Function

    ''' <summary>A line "&lt;addr|*&gt; &lt;key&gt; &lt;value&gt;" for the simulator's control channel.</summary>
    Friend Sub SimControl(line As String)
        Using fifo As New IO.StreamWriter(New IO.FileStream(IO.Path.Combine(IO.Path.GetDirectoryName(SimLogPath()), "control"), IO.FileMode.Open, IO.FileAccess.Write))
            fifo.Write(line & vbLf)
        End Using
        Thread.Sleep(200)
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

    ''' <summary>Answers the message box the program shows with the button of this caption.</summary>
    Friend Function AnswerMessageBox(host As ProgramHost, caption As String) As String
        Dim box As Form = Nothing
        ProgramHost.WaitFor(Function()
                                box = host.OnUi(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible))
                                Return box IsNot Nothing
                            End Function)
        Dim title As String = host.OnUi(Function() box.Text)
        host.OnUi(Sub()
                      Dim button = box.Controls.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = caption)
                      button.PerformClick()
                  End Sub)
        Return title
    End Function
End Module
