' The window tests' fixture: the stand-in server in this process, MainForm opened as the program opens it,
' and helpers that pump the message loop, act on modal dialogs, answer message boxes and sign in.
Imports System.Reflection
Imports System.Threading
Imports Xunit.Abstractions
Imports Xunit.Sdk
Imports MediaFire_Explorer
Imports StandInServer

' The program keeps its state in statics (mdfr, opt, default form instances): one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>
<Assembly: TestFramework("MediaFireExplorer.Tests.WindowThread", "MediaFireExplorer.Tests")>

''' <summary>
''' Runs every test of this assembly on one thread with a message loop. Mono's WindowsFormsSynchronizationContext posts
''' to the thread that first made it, and X11 is not to be used from several threads: so the forms, the program's Async
''' handlers and xunit's own continuations all stay on that thread, whichever thread xunit would have picked.
''' </summary>
Public Class WindowThread
    Inherits XunitTestFramework

    <Runtime.InteropServices.DllImport("libX11.so.6")>
    Private Shared Function XOpenDisplay(name As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Xvfb resets when its last client leaves, and Mono opens and closes a connection of its own on the way in; a reset
    ''' then refuses the forms' connection. So one connection, made as soon as the server takes it, is held for the run.
    ''' </summary>
    Private Shared Sub HoldDisplay()
        For i = 1 To 50
            If XOpenDisplay(IntPtr.Zero) <> IntPtr.Zero Then Return
            Thread.Sleep(100)
        Next
    End Sub

    Public Sub New(sink As IMessageSink)
        MyBase.New(sink)
    End Sub

    Protected Overrides Function CreateExecutor(name As AssemblyName) As ITestFrameworkExecutor
        Return New Executor(name, SourceInformationProvider, DiagnosticMessageSink)
    End Function

    Private Class Executor
        Inherits XunitTestFrameworkExecutor

        Public Sub New(name As AssemblyName, info As ISourceInformationProvider, sink As IMessageSink)
            MyBase.New(name, info, sink)
        End Sub

        Protected Overrides Sub RunTestCases(cases As IEnumerable(Of IXunitTestCase), sink As IMessageSink, options As ITestFrameworkExecutionOptions)
            Dim ui As New Thread(Sub()
                                     HoldDisplay()
                                     SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
                                     Using runner As New XunitTestAssemblyRunner(TestAssembly, cases, DiagnosticMessageSink, sink, options)
                                         ' The loop ends with the run and never waits inside X11, so nothing holds up xunit's unload of the test domain.
                                         Dim run = runner.RunAsync()
                                         Do Until run.IsCompleted
                                             Application.DoEvents() : Thread.Sleep(5)
                                         Loop
                                     End Using
                                 End Sub)
            ui.SetApartmentState(ApartmentState.STA)
            ui.Start()
        End Sub
    End Class
End Class

Public Module Window
    Private _Server As Server
    Private ReadOnly Pending As New List(Of KeyValuePair(Of Type, Action(Of Form)))
    Private Watcher As Windows.Forms.Timer
    Private ReadOnly Shown As New Dictionary(Of Form, DateTime)

    ''' <summary>The texts of the message boxes answered since Open.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>How the next message boxes are answered.</summary>
    Public Answer As DialogResult = DialogResult.OK
    ''' <summary>Exceptions that reached the message loop (an Async Sub handler's, or a dialog action's).</summary>
    Public ReadOnly Errors As New List(Of Exception)

    ''' <summary>The stand-in server, started once, with the variables that point the code at it.</summary>
    Public ReadOnly Property Stand As Server
        Get
            If _Server Is Nothing Then
                _Server = New Server(Server.FreePort())
                Environment.SetEnvironmentVariable("MEDIAFIRE_API_BASE", _Server.BaseUrl & "/api/1.5")
                Environment.SetEnvironmentVariable("UPLOADMAGNET_BASE", _Server.BaseUrl & "/uploadmagnet")
                Environment.SetEnvironmentVariable("EXPORTTOCLOUD_SERVICE_ROOT", _Server.BaseUrl & "/cloud")
                Environment.SetEnvironmentVariable("GITHUB_API_BASE", _Server.BaseUrl & "/github")
                Environment.SetEnvironmentVariable("BITLY_BASE", _Server.BaseUrl & "/shortlinks/bitly")
                Environment.SetEnvironmentVariable("TINYURL_BASE", _Server.BaseUrl & "/shortlinks/tinyurl")
                AddHandler Application.ThreadException, Sub(s, e) Errors.Add(e.Exception)
            End If
            Return _Server
        End Get
    End Property

    ''' <summary>A new account of the MediaFire stand-in, with a unique email.</summary>
    Public Function NewAccount(Optional password As String = "secret-1") As MfAccount
        Return Stand.Get(Of MediaFireService)().AddAccount($"u{Guid.NewGuid():N}@example.com", password, "Test", "User")
    End Function

    ''' <summary>Shows the program's MainForm (its default instance, which the dialogs read) and runs its Load.</summary>
    Public Function Open() As MainForm
        Dim unused = Stand
        Messages.Clear() : Errors.Clear() : Pending.Clear() : Shown.Clear() : Answer = DialogResult.OK
        Dim form = Global.MediaFire_Explorer.My.MyProject.Forms.MainForm
        form.Show()
        Watch()
        Pump()
        Return form
    End Function

    ''' <summary>Closes every open form and stops watching for dialogs.</summary>
    Public Sub Close()
        Watcher?.Dispose() : Watcher = Nothing
        For Each f In Application.OpenForms.Cast(Of Form).Reverse().ToList()
            f.Dispose()
        Next
        Pump()
    End Sub

    ''' <summary>Runs the message loop for a moment.</summary>
    Public Sub Pump(Optional ms As Integer = 50)
        Dim until = DateTime.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents() : Thread.Sleep(5)
        Loop While DateTime.Now < until
    End Sub

    ''' <summary>Runs the message loop until cond holds; fails after the timeout or on an error in the loop.</summary>
    Public Sub PumpUntil(cond As Func(Of Boolean), Optional timeoutMs As Integer = 15000)
        Dim until = DateTime.Now.AddMilliseconds(timeoutMs)
        Do Until cond()
            If Errors.Count > 0 Then Throw New Exception("Error in the message loop", Errors(0))
            If DateTime.Now > until Then Throw New TimeoutException("Condition not met. Messages: " & String.Join(" | ", Messages))
            Application.DoEvents() : Thread.Sleep(5)
        Loop
    End Sub

    ''' <summary>Runs act once on the next form of type T that is shown (e.g. a modal dialog that blocks its opener).</summary>
    Public Sub OnDialog(Of T As Form)(act As Action(Of T))
        Pending.Add(New KeyValuePair(Of Type, Action(Of Form))(GetType(T), Sub(f) act(CType(f, T))))
    End Sub

    ''' <summary>Signs in through B_login and the _login dialog's controls, and waits for the result.</summary>
    Public Sub SignIn(form As MainForm, email As String, password As String)
        OnDialog(Of _login)(Sub(d)
                                d.T_username.Text = email
                                d.T_password.Text = password
                                d.B_login.PerformClick()
                            End Sub)
        Dim before = Messages.Count
        form.B_login.PerformClick()
        PumpUntil(Function() form.TSB_refresh.Enabled OrElse Messages.Count > before)
    End Sub

    ''' <summary>Double-clicks a row of the tree as a user does: the click selects it, then the double click.</summary>
    Public Sub DoubleClick(node As WinControls.ListView.TreeListNode)
        Dim view = node.ListView
        view.UpdateItems()
        view.SelectedNode = node
        Dim row = view.Items.Cast(Of ListViewItem).First(Function(r) r.Tag Is node).Bounds
        Raise(view, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, row.X + 5, row.Y + row.Height \ 2, 0))
    End Sub

    ''' <summary>Raises a control's event through its protected On... method (e.g. "OnCellClick" of a grid).</summary>
    Public Sub Raise(target As Object, onMethod As String, args As EventArgs)
        target.GetType().GetMethod(onMethod, BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, {args.GetType()}, Nothing).Invoke(target, {args})
    End Sub

    ' A WinForms timer ticks inside every modal loop of this thread. Mono does not tick a timer again while its
    ' handler runs, so an action (which may open a nested dialog) is handed to a fresh timer first.
    Private Sub Watch()
        Dim t As New Windows.Forms.Timer With {.Interval = 30}
        AddHandler t.Tick, Sub() Tick(t)
        Watcher = t
        t.Start()
    End Sub

    Private Sub Tick(t As Windows.Forms.Timer)
        For Each f In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible Then Continue For
            ' After an error, or a dialog left open with nothing to do, the modal dialogs are cancelled so the test unwinds.
            If f.Modal AndAlso Not Shown.ContainsKey(f) Then Shown(f) = DateTime.Now
            If f.Modal AndAlso (Errors.Count > 0 OrElse DateTime.Now - Shown(f) > TimeSpan.FromSeconds(15)) Then
                If Errors.Count = 0 Then Errors.Add(New TimeoutException(f.Name & " stayed open"))
                f.DialogResult = DialogResult.Cancel
                Continue For
            End If
            If f.GetType().Name = "MessageBoxForm" Then
                Messages.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)?.GetValue(f)))
                f.DialogResult = Answer
                Return
            End If
            Dim p = Pending.FirstOrDefault(Function(x) x.Key.IsInstanceOfType(f))
            If p.Key Is Nothing Then Continue For
            Pending.Remove(p)
            t.Dispose()
            Watch()
            Try
                p.Value.Invoke(f)
            Catch ex As Exception
                Errors.Add(ex)
            End Try
            Return
        Next
    End Sub

    ''' <summary>Answers the next Windows Forms file or folder dialog: OK with the paths given, Cancel with none.</summary>
    Public Sub OnFileDialog(ParamArray paths As String())
        Dim b = BindingFlags.Instance Or BindingFlags.NonPublic
        Dim formType = GetType(CommonDialog).GetNestedType("DialogForm", BindingFlags.NonPublic)
        Dim entry As KeyValuePair(Of Type, Action(Of Form)) = Nothing
        entry = New KeyValuePair(Of Type, Action(Of Form))(formType, Sub(f)
            Dim dlg = formType.GetField("owner", b).GetValue(f)
            If TypeOf dlg Is FolderBrowserDialog AndAlso paths.Length > 0 Then CType(dlg, FolderBrowserDialog).SelectedPath = paths(0)
            If TypeOf dlg Is FileDialog Then
                ' Mono's file view makes image thumbnails on a thread that, holding a lock, waits for this thread; closing
                ' the dialog takes that lock. So the thread is stopped first, or the answer waits for the next tick.
                Dim view = GetType(FileDialog).GetField("mwfFileView", b).GetValue(dlg)
                Dim thumbs = view.GetType().GetField("thumbCreator", b).GetValue(view)
                If thumbs IsNot Nothing Then
                    Dim gate = thumbs.GetType().GetField("lockobject", b).GetValue(thumbs)
                    If Not Monitor.TryEnter(gate) Then Pending.Insert(0, entry) : Return
                    thumbs.GetType().GetField("stopped", b).SetValue(thumbs, True)
                    Monitor.Exit(gate)
                End If
                If paths.Length > 0 Then
                    ' As its OK button does; otherwise closing the dialog counts as Cancel.
                    GetType(FileDialog).GetField("fileNames", b).SetValue(dlg, paths)
                    GetType(FileDialog).GetMethod("CleanupOnClose", b).Invoke(dlg, Nothing)
                End If
            End If
            f.DialogResult = If(paths.Length > 0, DialogResult.OK, DialogResult.Cancel)
        End Sub)
        Pending.Add(entry)
    End Sub

    ''' <summary>Drops local files on a control as the shell does: DragOver, then DragDrop when it took them.</summary>
    Public Sub DropFiles(target As Control, ParamArray paths As String())
        Dim e As New DragEventArgs(New DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
        For Each m In {"OnDragOver", "OnDragDrop"}
            If m = "OnDragDrop" AndAlso e.Effect = DragDropEffects.None Then Return
            GetType(Control).GetMethod(m, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(target, {e})
        Next
    End Sub
End Module
