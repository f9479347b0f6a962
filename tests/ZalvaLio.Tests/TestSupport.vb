' What the tests share: a fresh data folder per test class, the program started the way a user starts
' it (EntryPoint.main, in process, on its own UI thread), and waiting for the program with a timeout.
'
' Use in a test class:
'     Public Class MyTests
'         Implements IClassFixture(Of ProgramFixture)      ' or FreshDataFixture: data only, no program
'         Private ReadOnly _Program As ProgramFixture
'         Public Sub New(ByVal program As ProgramFixture)
'             _Program = program
'         End Sub
'         <Fact> Public Sub Something()
'             Dim rows As Integer = TestSupport.OnUi(Function() _Program.MainForm.grdQueueResults.RowCount)
'             ...
'
' Rules:
' - The program's forms live on its UI thread, and the stand-in server delivers each reply on the
'   message loop of the thread that sent the command. So every call into the program (a form, a click
'   handler, a server call) runs on the UI thread: OnUi(...), or BeginOnUi(...) when it opens a modal
'   dialog (then WaitForForm(Of TDialog) and work on the dialog with OnUi; the modal loop runs them).
' - Code that already runs on the UI thread waits for replies with PumpUntil; the test thread waits
'   with WaitUntil. Both end with a timeout instead of hanging (a message box the program shows stops
'   the UI thread: the timeout message lists the open windows).
' - Never Close the main form: its FormClosing ends the process (End). StopProgram disposes it.

Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports TELTANORSystem.AppServer

''' <summary>A fresh copy of the seed data for the test class (ZALVALIO_DATA_DIR and the user's folders in it).</summary>
Public Class FreshDataFixture
    Implements IDisposable

    ''' <summary>The test class's folder: data\ (the server's tables), user\ and ixsarix\ (the user's folders).</summary>
    Public ReadOnly Folder As String

    Public Sub New()
        Folder = TestSupport.UseFreshData()
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(Folder, True)
        Catch ex As Exception
        End Try
    End Sub
End Class

''' <summary>Fresh data, and the program started on it to its loaded main window (stopped again after the class).</summary>
Public Class ProgramFixture
    Inherits FreshDataFixture

    Public ReadOnly MainForm As frmMain

    Public Sub New()
        MyBase.New()
        MainForm = TestSupport.StartProgram()
    End Sub

    Public Overrides Sub Dispose()
        TestSupport.StopProgram()
        MyBase.Dispose()
    End Sub
End Class

Public Module TestSupport

    Public Const DefaultTimeoutMs As Integer = 20000
    Public Const StartTimeoutMs As Integer = 60000

    Private _UiThread As Thread
    Private _StartFailure As Exception
    Private ReadOnly _StartRequested As New AutoResetEvent(False)
    Private ReadOnly _ProgramEnded As New ManualResetEvent(True)

    ''' <summary>
    ''' Makes a new folder with a copy of every seed table, points the stand-in at it
    ''' (ZALVALIO_DATA_DIR, ZALVALIO_USER_DIR, ZALVALIO_IXSARIX_DIR) and makes the store forget the
    ''' tables it had loaded. Returns the folder.
    ''' </summary>
    Public Function UseFreshData() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "zalvalio-test-" & Guid.NewGuid.ToString("N").Substring(0, 12))
        Dim data As String = Path.Combine(folder, "data")
        Directory.CreateDirectory(data)
        For Each seed As String In Directory.GetFiles(DataStore.SeedFolder, "*.tsv")
            File.Copy(seed, Path.Combine(data, Path.GetFileName(seed)))
        Next
        Environment.SetEnvironmentVariable("ZALVALIO_DATA_DIR", data)
        Environment.SetEnvironmentVariable("ZALVALIO_USER_DIR", Path.Combine(folder, "user"))
        Environment.SetEnvironmentVariable("ZALVALIO_IXSARIX_DIR", Path.Combine(folder, "ixsarix"))
        DataStore.Reset()
        Return folder
    End Function

    ''' <summary>The main form of the running program (Nothing before StartProgram).</summary>
    Public ReadOnly Property MainForm As frmMain
        Get
            Return EntryPoint._mainForm
        End Get
    End Property

    ''' <summary>
    ''' Starts the program as a user does: EntryPoint.main with no arguments, on the UI thread, and
    ''' waits until the main form's Load has run through. Its last step starts the master-file worker,
    ''' whose completion sets booM_PO_Type and booM_Buyer_Master, so those two flags mark the end.
    ''' A program started before is stopped first (StopProgram). Every start runs on the same UI
    ''' thread: Mono's WinForms posts the work of background workers to the first UI thread only.
    ''' </summary>
    Public Function StartProgram(Optional ByVal timeoutMs As Integer = StartTimeoutMs) As frmMain
        StopProgram()
        Dim previous As frmMain = EntryPoint._mainForm
        modGlobal.booM_PO_Type = False
        modGlobal.booM_Buyer_Master = False
        ' A process runs the program once: its master tables start with no columns (frmMain.LoadMFIntoDataSet adds them).
        modGlobal._dtM_PO_Type.Reset()
        modGlobal._dtM_Buyer_Master.Reset()
        _StartFailure = Nothing
        If _UiThread Is Nothing Then
            _UiThread = New Thread(AddressOf RunProgramWhenAsked)
            _UiThread.SetApartmentState(ApartmentState.STA)
            _UiThread.IsBackground = True
            _UiThread.Name = "ZalvaLio UI"
            _UiThread.Start()
        End If
        _ProgramEnded.Reset()
        _StartRequested.Set()

        Dim sw As Stopwatch = Stopwatch.StartNew
        While Not (EntryPoint._mainForm IsNot Nothing AndAlso EntryPoint._mainForm IsNot previous AndAlso
                   modGlobal.booM_PO_Type AndAlso modGlobal.booM_Buyer_Master)
            If _StartFailure IsNot Nothing Then Throw New Exception("The program's start-up failed", _StartFailure)
            If sw.ElapsedMilliseconds > timeoutMs Then
                Throw New TimeoutException("The program did not reach its loaded main window within " & timeoutMs & " ms. " & Diagnosis())
            End If
            Thread.Sleep(50)
        End While
        ' Load has returned; let the messages queued behind it (Shown, the worker's end) run.
        OnUi(Sub() PumpUntil(Function() False, 200))
        Return EntryPoint._mainForm
    End Function

    ''' <summary>The UI thread: runs the program (EntryPoint.main) each time StartProgram asks.</summary>
    Private Sub RunProgramWhenAsked()
        Do
            _StartRequested.WaitOne()
            Try
                EntryPoint.main(New String() {})
            Catch ex As Exception
                _StartFailure = ex
            End Try
            _ProgramEnded.Set()
        Loop
    End Sub

    ''' <summary>
    ''' Cancels the dialogs a test left open, then hides and disposes the main form on the UI thread (never Close: that
    ''' ends the process), which ends the program's message loop (Application.Run in EntryPoint.main returns).
    ''' </summary>
    Public Sub StopProgram()
        If _ProgramEnded.WaitOne(0) Then Exit Sub
        Dim form As frmMain = EntryPoint._mainForm
        If form IsNot Nothing AndAlso Not form.IsDisposed Then
            ' A dialog a test left open keeps its modal loop running: end the innermost one at a time
            ' (each OnUi call runs in the innermost loop).
            For attempt As Integer = 1 To 20
                Dim dialog As Form = OnUi(Function() Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f IsNot form AndAlso f.Modal))
                If dialog Is Nothing Then Exit For
                OnUi(Sub() dialog.DialogResult = DialogResult.Cancel)
                ' Until it has gone, or asks something in a box of its own on closing (the next round answers that).
                WaitUntil(Function() Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f IsNot form AndAlso f.Modal) IsNot dialog,
                          "the dialog " & dialog.Name & " a test left open closes")
                Thread.Sleep(300)   ' its modal loop returns a little after the dialog has gone (Mono)
            Next
            OnUi(Sub()
                     For Each other As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot form).Reverse.ToList
                         other.Hide()
                         DisposeWithOwnedForms(other)
                     Next
                     ' A closed dialog whose owner the program disposed is in no one's OwnedForms any more.
                     For Each seen As Form In Enumerable.Reverse(_FormsSeen).Where(Function(f) f IsNot form AndAlso Not f.IsDisposed).ToList
                         seen.Dispose()
                     Next
                     _FormsSeen.Clear()
                     ' Mono's libgdiplus is not thread-safe: let the finalizers of what the program dropped run now, while
                     ' this thread waits, rather than beside its drawing later.
                     GC.Collect()
                     GC.WaitForPendingFinalizers()
                     form.Hide()
                     DisposeWithOwnedForms(form)
                 End Sub)
        End If
        If Not _ProgramEnded.WaitOne(DefaultTimeoutMs) Then
            Throw New TimeoutException("The program's message loop did not end when its main form was disposed. " & Diagnosis())
        End If
    End Sub

    ''' <summary>The program's windows seen open by OnUi; StopProgram disposes those the program left undisposed.</summary>
    Private ReadOnly _FormsSeen As New List(Of Form)

    Private Sub RememberOpenForms()
        For Each open As Form In Application.OpenForms
            If Not _FormsSeen.Contains(open) Then _FormsSeen.Add(open)
        Next
    End Sub

    ''' <summary>
    ''' Disposes the form and the closed dialogs it still owns: Mono leaves a closed dialog in its owner's
    ''' OwnedForms, and the finalizer of an undisposed one fails on the disposed owner when the process ends.
    ''' </summary>
    Public Sub DisposeWithOwnedForms(ByVal form As Form)
        For Each owned As Form In form.OwnedForms.ToList
            DisposeWithOwnedForms(owned)
        Next
        If Not form.IsDisposed Then form.Dispose()
    End Sub

    ''' <summary>Runs the function on the program's UI thread and returns its result; fails after the timeout.</summary>
    Public Function OnUi(Of T)(ByVal f As Func(Of T), Optional ByVal timeoutMs As Integer = DefaultTimeoutMs) As T
        Dim form As frmMain = EntryPoint._mainForm
        If form Is Nothing Then Throw New InvalidOperationException("The program is not started (TestSupport.StartProgram).")
        Dim call_ As IAsyncResult = form.BeginInvoke(New Func(Of T)(Function()
                                                                         RememberOpenForms()
                                                                         Dim result As T = f()
                                                                         RememberOpenForms()
                                                                         Return result
                                                                     End Function))
        If Not call_.AsyncWaitHandle.WaitOne(timeoutMs) Then
            Throw New TimeoutException("The program's UI thread did not finish the call within " & timeoutMs & " ms. " & Diagnosis())
        End If
        Return CType(form.EndInvoke(call_), T)
    End Function

    ''' <summary>Runs the action on the program's UI thread; fails after the timeout.</summary>
    Public Sub OnUi(ByVal action As Action, Optional ByVal timeoutMs As Integer = DefaultTimeoutMs)
        OnUi(Function()
                 action()
                 Return True
             End Function, timeoutMs)
    End Sub

    ''' <summary>
    ''' Starts the action on the UI thread and returns at once (for an action that shows a modal
    ''' dialog). OnUi calls keep running while the dialog is open. EndOnUi waits for its end.
    ''' </summary>
    Public Function BeginOnUi(ByVal action As Action) As IAsyncResult
        Return EntryPoint._mainForm.BeginInvoke(action)
    End Function

    ''' <summary>Waits until an action started with BeginOnUi has ended (and rethrows its error).</summary>
    Public Sub EndOnUi(ByVal started As IAsyncResult, Optional ByVal timeoutMs As Integer = DefaultTimeoutMs)
        If Not started.AsyncWaitHandle.WaitOne(timeoutMs) Then
            Throw New TimeoutException("The action on the UI thread did not end within " & timeoutMs & " ms. " & Diagnosis())
        End If
        EntryPoint._mainForm.EndInvoke(started)
    End Sub

    ''' <summary>
    ''' On the UI thread: pumps the message loop (so server replies arrive) until the condition
    ''' holds; False when the timeout passed first.
    ''' </summary>
    Public Function PumpUntil(ByVal condition As Func(Of Boolean), Optional ByVal timeoutMs As Integer = DefaultTimeoutMs) As Boolean
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do
            Application.DoEvents()
            If condition() Then Return True
            If sw.ElapsedMilliseconds > timeoutMs Then Return False
            Thread.Sleep(10)
        Loop
    End Function

    ''' <summary>
    ''' On the test thread: waits until the condition, evaluated on the UI thread, holds; fails with
    ''' "what" after the timeout.
    ''' </summary>
    Public Sub WaitUntil(ByVal condition As Func(Of Boolean), ByVal what As String, Optional ByVal timeoutMs As Integer = DefaultTimeoutMs)
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do
            If OnUi(condition, timeoutMs) Then Exit Sub
            If sw.ElapsedMilliseconds > timeoutMs Then
                Throw New TimeoutException("Not within " & timeoutMs & " ms: " & what & ". " & Diagnosis())
            End If
            Thread.Sleep(50)
        Loop
    End Sub

    ''' <summary>
    ''' On the test thread: waits until the form's Load and Shown have run (Mono's Form.shown_raised) and the
    ''' form is enabled again (the forms disable themselves while they fill their fields): the form is open
    ''' once its server calls, made in nested message loops, are all done, and a test acts no earlier.
    ''' </summary>
    Public Sub WaitLoaded(ByVal f As Form)
        Dim shown As FieldInfo = GetType(Form).GetField("shown_raised", BindingFlags.Instance Or BindingFlags.NonPublic)
        WaitUntil(Function() (shown Is Nothing OrElse CBool(shown.GetValue(f))) AndAlso f.Enabled AndAlso Not modGlobal._IsProcessing,
                  "the " & f.GetType.Name & " is loaded")
        ' Then the messages queued behind Load and Shown: a call queued after them has run.
        Dim reached As Boolean = False
        OnUi(Sub() f.BeginInvoke(New Action(Sub() reached = True)))
        WaitUntil(Function() reached AndAlso f.Enabled AndAlso Not modGlobal._IsProcessing, "the " & f.GetType.Name & " is loaded")
    End Sub

    ''' <summary>On the test thread: waits until a form of the type is open and returns it.</summary>
    Public Function WaitForForm(Of TForm As Form)(Optional ByVal timeoutMs As Integer = DefaultTimeoutMs) As TForm
        Dim found As TForm = Nothing
        WaitUntil(Function()
                      found = Application.OpenForms.OfType(Of TForm).FirstOrDefault(Function(f) f.Visible)
                      Return found IsNot Nothing
                  End Function, "a " & GetType(TForm).Name & " opens", timeoutMs)
        Return found
    End Function

    ''' <summary>
    ''' On the test thread: waits for the program's message box, answers it and returns its text (the message
    ''' boxes are forms of their own under Mono).
    ''' </summary>
    Public Function AnswerMessageBox(Optional ByVal answer As DialogResult = DialogResult.OK) As String
        Dim box As Form = Nothing
        WaitUntil(Function()
                      box = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso f.Visible)
                      Return box IsNot Nothing
                  End Function, "a message box opens")
        Dim text As String = OnUi(Function()
                                      Dim field As FieldInfo = box.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                      Return If(field Is Nothing, box.Text, CStr(field.GetValue(box)))
                                  End Function)
        ' The answer is given again until the box is gone: one given before its modal loop has
        ' started is reset by the loop.
        WaitUntil(Function()
                      If box.Visible Then box.DialogResult = answer
                      Return Not box.Visible
                  End Function, "the message box """ & text & """ closes")
        Return text
    End Function

    ''' <summary>Reads a private field of a form or object (the tests see Friend members only).</summary>
    Public Function Field(Of T)(ByVal target As Object, ByVal name As String) As T
        Dim f As FieldInfo = target.GetType.GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        Return CType(f.GetValue(target), T)
    End Function

    ''' <summary>Calls a private method of a form or object (an event handler the test raises as the form would).</summary>
    Public Function Invoke(ByVal target As Object, ByVal name As String, ParamArray args() As Object) As Object
        Dim m As MethodInfo = target.GetType.GetMethods(BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).
            First(Function(x) x.Name = name AndAlso x.GetParameters.Length = args.Length)
        Return m.Invoke(target, args)
    End Function

    ''' <summary>The text of the PO quick view once it opens; the view is closed again.</summary>
    ''' <summary>On the UI thread: searches the Requisitions screen for the requisitions from reqFrom to reqTo and selects the first row found.</summary>
    Public Sub FindRequisitions(ByVal main As frmMain, ByVal reqFrom As String, ByVal reqTo As String)
        OnUi(Sub()
                 main.tsbRequisition.PerformClick()
                 main.TeltanorRequisitionLayout1.txtReqFrom.Text = reqFrom
                 main.TeltanorRequisitionLayout1.txtReqTo.Text = reqTo
                 Invoke(main, "LoadSearch")
                 main.grdReqResults.GoToRow(0)
             End Sub)
    End Sub

    Public Function QuickViewText() As String
        Dim f As Form = Nothing
        WaitUntil(Function()
                      f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType.Name = "InstaPrintForm" AndAlso x.Visible)
                      Return f IsNot Nothing
                  End Function, "the quick view opens")
        Return OnUi(Function()
                        Dim text As String = f.Controls.OfType(Of TextBox).First.Text
                        f.Close()
                        Return text
                    End Function)
    End Function

    ''' <summary>
    ''' On the UI thread: types the text into the box key by key, as the keyboard does after a click at the box's
    ''' start (a WM_CHAR for each character; vbCr is Enter). Focus alone would select the box's text.
    ''' </summary>
    Public Sub TypeKeys(ByVal box As Control, ByVal text As String)
        box.Focus()
        If TypeOf box Is TextBoxBase Then DirectCast(box, TextBoxBase).Select(0, 0)
        For Each c As Char In text
            Invoke(box, "WndProc", Message.Create(box.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero))
        Next
    End Sub

    ''' <summary>
    ''' On the UI thread: clicks the tool strip button with the mouse, as a user does (the pointer moves onto it, the
    ''' left button goes down and up). A disabled button, or one on a disabled form, ignores it; Mono's PerformClick
    ''' clicks it all the same.
    ''' </summary>
    Public Sub ClickWithMouse(ByVal item As ToolStripItem)
        Dim strip As ToolStrip = item.Owner
        Dim at As New IntPtr(((item.Bounds.Y + item.Bounds.Height \ 2) << 16) Or (item.Bounds.X + item.Bounds.Width \ 2))
        For Each msg As Integer In {&H200, &H201, &H202}
            Invoke(strip, "WndProc", Message.Create(strip.Handle, msg, New IntPtr(If(msg = &H201, 1, 0)), at))
        Next
    End Sub

    ''' <summary>
    ''' Clicks the form's Save while the server leaves command 03 with the option unanswered, and again while the
    ''' first waits; returns how many times the command was sent once the wait has timed out.
    ''' </summary>
    Public Function SentWhenSavedTwice(ByVal f As Form, ByVal save As ToolStripButton, ByVal cmdOption As String) As Integer
        Dim sent As Func(Of Integer) = Function() AppServer.Log.Where(Function(r) r.Command = "03" AndAlso r.CmdOption = cmdOption).Count
        Dim before As Integer = OnUi(sent)
        AppServer.Register("*", "03", cmdOption, Nothing)
        Try
            BeginOnUi(Sub() ClickWithMouse(save))
            WaitUntil(Function() sent() > before, "the command is sent")
            OnUi(Sub() ClickWithMouse(save))
            WaitUntil(Function() f.Enabled AndAlso Not modGlobal._IsProcessing, "the wait times out")
            Return OnUi(sent) - before
        Finally
            AppServer.ClearRegistered()
        End Try
    End Function

    ''' <summary>The open windows and the last server command, for a failure message.</summary>
    Private Function Diagnosis() As String
        Dim text As String = ""
        Try
            text = "Open windows: " & String.Join(", ", Application.OpenForms.Cast(Of Form).Select(Function(f) f.GetType.Name & " """ & f.Text & """"))
        Catch ex As Exception
        End Try
        Try
            If AppServer.Log.Count > 0 Then text &= ". Last server command: " & AppServer.Log(AppServer.Log.Count - 1).ToString
        Catch ex As Exception
        End Try
        Return text
    End Function

End Module
