''' <summary>
''' Starts the program once for the whole test run, as its own entry point does (My.Application
''' with MainForm's default instance), on a thread of its own that runs the message loop.
''' Tests reach the program's objects through OnUi, which runs code on that thread.
''' </summary>
Public Class ProgramHost
    Implements IDisposable

    Private ReadOnly uiThread As Thread
    Private failure As Exception

    Public Sub New()
        ' The port saved by an earlier session: the line to the simulated meters (tests/run.sh).
        Dim linePort As String = Environment.GetEnvironmentVariable("BELREDOR_LINE_PORT")
        If linePort IsNot Nothing Then BelreDor.Settings.Default.ComPort = linePort
        uiThread = New Thread(AddressOf RunProgram)
        uiThread.SetApartmentState(ApartmentState.STA)
        uiThread.IsBackground = True
        uiThread.Start()
        WaitFor(Function() Form IsNot Nothing AndAlso Form.IsHandleCreated AndAlso OnUi(Function() Form.FormLoaded), 60000)
    End Sub

    Private Sub RunProgram()
        Try
            GetType(BelreDor.MainForm).Assembly.EntryPoint.Invoke(Nothing, New Object() {New String() {}})
        Catch ex As Exception
            failure = ex
        End Try
    End Sub

    ''' <summary>The main window: MainForm's default instance, which every class of the program uses.</summary>
    Public ReadOnly Property Form As BelreDor.MainForm
        Get
            If failure IsNot Nothing Then Throw New Exception("The program stopped", failure)
            ' My.Forms is kept per thread, so the window is looked up among the open forms.
            Return Application.OpenForms.OfType(Of BelreDor.MainForm)().FirstOrDefault()
        End Get
    End Property

    ''' <summary>Starts work on the program's thread without waiting for it: for a click that opens a modal dialog.</summary>
    Public Sub Post(work As Action)
        Form.BeginInvoke(work)
    End Sub

    ''' <summary>Waits for an open form of the given type (a dialog the program showed) and returns it.</summary>
    Public Function WaitForForm(Of T As Form)(Optional timeoutMs As Integer = 10000) As T
        Dim found As T = Nothing
        WaitFor(Function()
                    found = OnUi(Function() Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible))
                    Return found IsNot Nothing
                End Function, timeoutMs)
        Return found
    End Function

    ''' <summary>Waits for a message box the program showed, closes it and returns its text.</summary>
    Public Function CloseMessageBox(Optional timeoutMs As Integer = 10000) As String
        Dim box As Form = Nothing
        WaitFor(Function()
                    box = OnUi(Function() Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.GetType().Name = "MessageBoxForm" AndAlso f.Visible))
                    Return box IsNot Nothing
                End Function, timeoutMs)
        ' Mono's message box draws its text itself and keeps it in a field of its own.
        Dim textField = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim text As String = box.Text & ": " & If(textField Is Nothing, "", CStr(textField.GetValue(box)))
        OnUi(Sub()
                 box.Close()
                 box.Dispose()
             End Sub)
        Return text
    End Function

    Public Function OnUi(Of T)(work As Func(Of T)) As T
        Return CType(Form.Invoke(work), T)
    End Function

    Public Sub OnUi(work As Action)
        Form.Invoke(work)
    End Sub

    ''' <summary>Waits until the condition holds, letting the program's timers and replies run.</summary>
    Public Shared Sub WaitFor(condition As Func(Of Boolean), Optional timeoutMs As Integer = 10000)
        Dim until As Date = Date.Now.AddMilliseconds(timeoutMs)
        Do
            Try
                If condition() Then Return
            Catch ex As NullReferenceException
            End Try
            If Date.Now > until Then Throw New TimeoutException("condition not met in " & timeoutMs & " ms")
            Thread.Sleep(50)
        Loop
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If Form IsNot Nothing AndAlso Not Form.IsDisposed Then OnUi(Sub() Form.Close())
        uiThread.Join(10000)
    End Sub
End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of ProgramHost)
End Class
