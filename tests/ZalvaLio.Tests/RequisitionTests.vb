' The requisition jobs, started as a user starts them: the main window's Inspect (queue row) and Copy
' Requisition, the inspect form (frmRQInspect: inspect, change and save, items, item preview, the
' Options actions and their dialogs), and the server rules they rest on (a saved requisition reads
' back the same, the numbers come from the district's counters, an action changes the stored status or
' route, budget balances and funds verification come from the accounts).

Imports System.Reflection
Imports TELTANORSystem.AppServer
Imports TELTANORSystem.TELTANORNetBase
Imports TELTANORSystem.ConstantsAndStructures.TELTANOREnumerations

''' <summary>
''' Each test drives the running program through its own controls, and OnUi runs code on the UI
''' thread and waits for it. BeginOnUi starts a click without waiting, so a modal dialog or message
''' box it opens can be answered from the test thread. The tests then check the stored rows through
''' DataStore. All tests share one program and one store, so tests that change settings or year rows
''' put them back in Finally, and several work on requisitions they create under their own numbers
''' so the seed ones stay as other tests expect.
''' </summary>
Public Class RequisitionTests
    Implements IClassFixture(Of ProgramFixture), IDisposable

    ''' <summary>
    ''' xUnit shares the class fixture across this class's tests, so the program and its main window
    ''' start once and stay up between tests; each test must leave the main window alone, which
    ''' Dispose makes sure of.
    ''' </summary>
    Private ReadOnly _Program As ProgramFixture

    ''' <summary>
    ''' xUnit builds a new instance for every test, so this runs before each one: it reloads the two
    ''' shared master tables and puts the main window on the user's queue.
    ''' </summary>
    Public Sub New(ByVal program As ProgramFixture)
        _Program = program
        TestSupport.OnUi(Sub()
                             ' The PO type and buyer tables are the process's (modGlobal): after some classes that
                             ' ran before (seen after MainWindowTests and ChangeOrderTests) the PO type table holds
                             ' only the blank row and type 01 even though the program was started anew, and a new
                             ' requisition's PO type combo is then empty. Filled again from the master file read.
                             For Each table As DataTable In {modGlobal._dtM_PO_Type, modGlobal._dtM_Buyer_Master}
                                 ' The view's sort is cleared before Reset, because Reset drops
                                 ' the table's columns and a default view still sorted on one of
                                 ' them would no longer fit the table.
                                 table.DefaultView.Sort = ""
                                 table.Reset()
                             Next
                             ' Invoke calls the main window's master file load by name; it fills
                             ' the tables just reset, so every test sees the full PO type and
                             ' buyer lists again.
                             Invoke(Main, "LoadMFIntoDataSet")
                             ' Each test starts on the user's own queue of the current year.
                             Main.tsbQueueMgt.PerformClick()
                             ' Refresh after Queue Management reads the queue again, so a
                             ' requisition an earlier test routed, cancelled or deleted is shown
                             ' or gone on this test's queue grid.
                             Main.tsbRefresh.PerformClick()
                         End Sub)
    End Sub

    ''' <summary>
    ''' After each test, also one that failed half way: ends the dialogs and message boxes it left open
    ''' (innermost first; a message box is answered No, so a form asking to save closes unsaved) and
    ''' disposes the closed ones, so that the next test (and the next class) starts on the main window alone.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' The whole cleanup is bounded by the default timeout: a form that can't be closed in that
        ' time fails the test with its type and caption rather than hanging the run.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Do
            ' LastOrDefault over OpenForms takes the most recently opened visible form other than
            ' the main window, that is the innermost dialog; closing inside out lets each modal
            ' loop end before the one of the form that opened it.
            Dim top As Form = TestSupport.OnUi(Function() Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f IsNot Main AndAlso f.Visible))
            If top Is Nothing Then Exit Do
            If sw.ElapsedMilliseconds > TestSupport.DefaultTimeoutMs Then Throw New TimeoutException("The test left " & top.GetType.Name & " """ & top.Text & """ open.")
            ' Begun, not waited for: closing a form may ask first (a message box of its own modal loop).
            TestSupport.BeginOnUi(Sub()
                                      ' Message boxes are recognised by type name; setting
                                      ' DialogResult on a modal form ends its ShowDialog, which is
                                      ' how both message boxes and modal dialogs are ended here.
                                      If top.GetType.Name = "MessageBoxForm" Then
                                          top.DialogResult = DialogResult.No
                                      ElseIf top.Modal Then
                                          ' A modal dialog ends with Cancel so its input is not
                                          ' taken; a modeless form has no dialog loop to end and
                                          ' is closed instead.
                                          top.DialogResult = DialogResult.Cancel
                                      Else
                                          top.Close()
                                      End If
                                  End Sub)
            ' Waits up to two seconds for the form to hide, or for another form (a question it
            ' raised) to become the top one; either way the outer loop then handles whatever is on
            ' top now.
            Dim sw2 As Stopwatch = Stopwatch.StartNew
            While sw2.ElapsedMilliseconds < 2000 AndAlso TestSupport.OnUi(Function() top.Visible AndAlso Application.OpenForms.Cast(Of Form).LastOrDefault(Function(f) f IsNot Main AndAlso f.Visible) Is top)
                Threading.Thread.Sleep(20)
            End While
        Loop
        TestSupport.OnUi(Sub()
                             ' Closed forms are disposed newest first, so a dialog goes before the
                             ' form that opened it; ToList copies the set first because disposing
                             ' changes Application.OpenForms while it is enumerated.
                             For Each closed As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f IsNot Main AndAlso Not f.Visible).Reverse.ToList
                                 closed.Dispose()
                             Next
                             ' Forms the main window owns are disposed together with their own
                             ' owned forms; the copy to a list keeps the enumeration valid while
                             ' forms are removed.
                             For Each owned As Form In Main.OwnedForms.ToList
                                 TestSupport.DisposeWithOwnedForms(owned)
                             Next
                         End Sub)
        ' The next test starts only once the main window has left its busy state: no wait cursor
        ' and the shared processing flag off.
        TestSupport.WaitUntil(Function() Main.Cursor IsNot Cursors.WaitCursor AndAlso Not modGlobal._IsProcessing, "the main window is idle")
    End Sub

#Region "Helpers"
    Private ReadOnly Property Main As frmMain
        Get
            Return _Program.MainForm
        End Get
    End Property

    ''' <summary>
    ''' Looks the header up by district 01, the year and the number; the year defaults to "27", and
    ''' the year-26 requisitions pass it. The Delete test expects Nothing here once the requisition
    ''' is gone.
    ''' </summary>
    Private Shared Function Header(ByVal prNo As String, Optional ByVal year As String = "27") As StoreRow
        Return DataStore.Find("po_req_header", "RefDist", "01", "PrRefYear", year, "PrNo", prNo)
    End Function

    ''' <summary>
    ''' Route rows are ordered by series, sequence and suffix joined as text, e.g. "01"+"02"+"00",
    ''' which gives route order because each part has a fixed width; a route with BUYREV waiting and
    ''' PURCH pending reads "BUYREV:W,PURCH:P", and no rows give "".
    ''' </summary>
    Private Shared Function RouteStatus(ByVal prNo As String) As String
        Return String.Join(",", DataStore.FindAll("route", "District", "01", "Year", "27", "PrNo", prNo).
                                    OrderBy(Function(r) r("Series").Trim & r("Seq").Trim & r("Suffix").Trim).Select(Function(r) r("Queue").Trim & ":" & r("Status").Trim))
    End Function

    ''' <summary>
    ''' Column 2 of the queue grid holds the requisition number. The list reflects the last refresh,
    ''' so callers refresh the main window first when the store has changed since.
    ''' </summary>
    Private Function QueueReqs() As List(Of String)
        Return TestSupport.OnUi(Function() Enumerable.Range(0, Main.grdQueueResults.RowCount).
                                               Select(Function(i) CStr(Main.grdQueueResults.GetCellValue(2, i)).Trim).ToList)
    End Function

    ''' <summary>
    ''' Opens the inspect form on the queue row of the requisition as Inspect does (the row checked,
    ''' then Inspect); returns the form once it shows the requisition and the dialog's end.
    ''' </summary>
    Private Function OpenFromQueue(ByVal prNo As String, ByRef showing As IAsyncResult) As frmRQInspect
        ' Every row's check box (column 0) is set: true on the rows whose number matches, false on
        ' all others, so Inspect acts on this requisition alone even if an earlier step left rows
        ' checked.
        TestSupport.OnUi(Sub()
                             Dim grid = Main.grdQueueResults
                             For i As Integer = 0 To grid.RowCount - 1
                                 grid.SetCellValue(0, i, CStr(grid.GetCellValue(2, i)).Trim = prNo)
                             Next
                             ' EndEdit commits the pending cell edit so Inspect reads the checked
                             ' values and not the grid's edit state.
                             grid.EndEdit()
                         End Sub)
        ' Begun and not waited for: Inspect shows the form as a dialog and returns only when it
        ' closes; the IAsyncResult handed back is what CloseInspect waits on.
        showing = TestSupport.BeginOnUi(Sub() Main.tsbInspect.PerformClick())
        Dim form As frmRQInspect = TestSupport.WaitForForm(Of frmRQInspect)()
        TestSupport.WaitLoaded(form)
        ' The form reads the requisition in background work; it is ready when it shows the number,
        ' the processing flag is off and the form is enabled again.
        TestSupport.WaitUntil(Function() form.txtReqNum.Text.Trim = prNo AndAlso Not modGlobal._IsProcessing AndAlso form.Enabled,
                              "the inspect form shows requisition " & prNo)
        Return form
    End Function

    ''' <summary>
    ''' Disposes a dialog the program showed and closed but left to the finalizer (which under Mono
    ''' fails on an owned form once the test domain unloads).
    ''' </summary>
    Private Shared Sub DisposeClosed(ByVal dialog As Form)
        TestSupport.OnUi(Sub() TestSupport.DisposeWithOwnedForms(dialog))
    End Sub

    ''' <summary>The add form that the main window's Add opens, once it is ready and its budget check is set up.</summary>
    Private Function OpenAddForm(ByRef adding As IAsyncResult) As frmRQInspect
        ' As with Inspect, Add returns only when the add form closes, so it is begun and its end
        ' handed back.
        adding = TestSupport.BeginOnUi(Sub() Main.tsbAdd.PerformClick())
        Dim form As frmRQInspect = TestSupport.WaitForForm(Of frmRQInspect)()
        TestSupport.WaitLoaded(form)
        ' "*New*" in the number box marks an unsaved requisition; the flag of the form's
        ' requisition is read by field name, and the form is taken as ready only once that flag is
        ' set.
        TestSupport.WaitUntil(Function() form.Enabled AndAlso Not modGlobal._IsProcessing AndAlso form.txtReqNum.Text = "*New*" AndAlso
                                  Field(Of Requisition)(form, "CurrentReq").BugetCheckingInitized, "the add form is ready")
        Return form
    End Function

    ''' <summary>
    ''' Closes the inspect form (Close, or the given action that closes it) and waits for the Inspect
    ''' that opened it to end; returns how many questions it asked on the way.
    ''' </summary>
    Private Function CloseInspect(ByVal form As frmRQInspect, ByVal showing As IAsyncResult, Optional ByVal closing As Action = Nothing) As Integer
        ' A form whose fields the test changed unsaved asks first; the question is answered No.
        Dim asked As Integer = 0
        ' If(closing, ...) runs the given action when one is passed (e.g. Save and Return),
        ' otherwise Close.
        TestSupport.BeginOnUi(If(closing, Sub() form.Close()))
        Do
            ' Either the dialog ends or a message box shows; each question is answered No and the
            ' loop waits again, since one answer may bring another question.
            TestSupport.WaitUntil(Function() showing.IsCompleted OrElse Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso f.Visible),
                                  "the inspect form closes or asks")
            If showing.IsCompleted Then Exit Do
            Dim text As String = AnswerMessageBox(DialogResult.No)
            ' Any message other than the unsaved-changes question fails the test here, with its
            ' text.
            Assert.StartsWith("You have unsaved changes", text)
            asked += 1
        Loop
        ' EndOnUi ends the begun Inspect or Add call, so an exception the UI code threw while the
        ' form was up surfaces in the test.
        TestSupport.EndOnUi(showing)
        DisposeClosed(form)
        Return asked
    End Function

    ''' <summary>
    ''' A requisition of the test's own: a copy of a seed requisition's stored records under a new
    ''' number (the server's own store calls), on a route given as "QUEUE:Status,..." (series 01; "" none).
    ''' </summary>
    Private Shared Sub NewRequisition(ByVal prNo As String, ByVal fromPrNo As String, ByVal route As String)
        ' District 01, year 27: the seed's stored segments are read in the "QDBI" form, parsed and
        ' stored under the new key, so the copy has the seed's records unchanged but for its
        ' number.
        Dim key As New ReqHandlers.ReqKey("01", "27", prNo)
        ReqHandlers.StoreSegments(key, ReqHandlers.ParseSegments(ReqHandlers.RequisitionSegments(New ReqHandlers.ReqKey("01", "27", fromPrNo), "QDBI")), "QDBI")
        Dim n As Integer = 0
        ' RemoveEmptyEntries makes "" yield no route rows. Steps are numbered in order:
        ' "PRINC1:A,PURCH:W" gives Seq 01 queue PRINC1 status A, then Seq 02 PURCH W, both series
        ' 01, suffix 00.
        For Each stepText As String In route.Split({","c}, StringSplitOptions.RemoveEmptyEntries)
            n += 1
            Dim r As StoreRow = DataStore.NewRow("route")
            r("District") = "01" : r("Year") = "27" : r("PrNo") = prNo
            r("Series") = "01" : r("Seq") = n.ToString("00") : r("Suffix") = "00"
            ' Each step needs a colon; a step without one has no second part and the index throws.
            r("Queue") = stepText.Split(":"c)(0) : r("Status") = stepText.Split(":"c)(1)
            r("Referred") = "N" : r("ReferredBack") = "N"
            DataStore.Add("route", r)
        Next
        ' Called after the route rows are added, so it works on the requisition with its new route
        ' in the store.
        ReqHandlers.SyncQueueCode(key)
    End Sub

    ''' <summary>Switches the user's profile (Select User Profile), 1 being the one in force at start.</summary>
    Private Sub UseProfile(ByVal profile As Integer)
        TestSupport.OnUi(Sub()
                             ' Profiles other than 1 to 3 click no menu item; the queue is read
                             ' again either way. Tests that switch restore profile 1 in Finally so
                             ' the next test starts on it.
                             Select Case profile
                                 Case 1 : Main.mnuProfile1.PerformClick()
                                 Case 2 : Main.mnuProfile2.PerformClick()
                                 Case 3 : Main.mnuProfile3.PerformClick()
                             End Select
                             Main.tsbQueueMgt.PerformClick()
                             Main.tsbRefresh.PerformClick()
                         End Sub)
    End Sub

    ''' <summary>Opens the inspect form on a requisition found on the Requisitions screen (as a double-click on its row).</summary>
    Private Function OpenFromSearch(ByVal prNo As String, ByRef showing As IAsyncResult) As frmRQInspect
        ' From and to are the same number, so the Requisitions grid holds this requisition alone
        ' and InspectReq opens it.
        TestSupport.FindRequisitions(Main, prNo, prNo)
        showing = TestSupport.BeginOnUi(Sub() Invoke(Main, "InspectReq", " "))
        Dim form As frmRQInspect = TestSupport.WaitForForm(Of frmRQInspect)()
        TestSupport.WaitLoaded(form)
        TestSupport.WaitUntil(Function() form.txtReqNum.Text.Trim = prNo AndAlso Not modGlobal._IsProcessing AndAlso form.Enabled,
                              "the inspect form shows requisition " & prNo)
        Return form
    End Function

    ''' <summary>
    ''' Adds the requisition (a copy of 000101), opens it for change and opens its items. Once the
    ''' item form lists them, edit works on it; then Save Item/Main/Save saves the item, then the
    ''' requisition. A message box in place of the item form closing fails the test with its text.
    ''' </summary>
    Private Sub EditItemsAndSave(ByVal prNo As String, ByVal edit As Action(Of frmRQItem))
        ' An empty route leaves the copy on no route; 000101 has two items, which the item form's
        ' row count below waits for.
        NewRequisition(prNo, "000101", "")
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromSearch(prNo, showing)
        Try
            TestSupport.OnUi(Sub() form.tsbChange.PerformClick())
            ' Begun: Items opens the item form as a dialog, which returns only when the item form
            ' closes.
            Dim items As IAsyncResult = TestSupport.BeginOnUi(Sub() form.tsbItems.PerformClick())
            Dim item As frmRQItem = TestSupport.WaitForForm(Of frmRQItem)()
            Try
                ' Its Load waits for the fixed asset ranges (12/06) before it lists the items.
                TestSupport.WaitUntil(Function() item.grdItems.RowCount = 2 AndAlso item.Enabled AndAlso Not modGlobal._IsProcessing, "the item form lists the items")
                edit(item)
                ' Begun, because a refused save shows a message box and keeps the item form open.
                TestSupport.BeginOnUi(Sub() item.tsbCommitUpdate.PerformClick())
                TestSupport.WaitUntil(Function() items.IsCompleted OrElse Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso f.Visible),
                                      "the item form closes or says why not")
                ' Assert.Fail is given the message box text, so the failure says why the item form
                ' didn't close.
                If Not items.IsCompleted Then Assert.Fail(AnswerMessageBox())
                TestSupport.EndOnUi(items)
            Finally
                ' Left open after a failure, the item form is closed by the class's Dispose.
                If items.IsCompleted Then DisposeClosed(item)
            End Try
            ' Closing the item form starts the requisition's own save; it is waited for before the
            ' inspect form is closed.
            TestSupport.WaitUntil(Function() Not modGlobal._IsProcessing AndAlso form.Enabled, "the save ends")
        Finally
            ' While an item form is still visible (a failure inside it), the inspect form beneath
            ' it is left to Dispose, which closes inside out.
            If TestSupport.OnUi(Function() Not Application.OpenForms.OfType(Of frmRQItem).Any(Function(f) f.Visible)) Then CloseInspect(form, showing)
        End Try
    End Sub

    ''' <summary>
    ''' Copy Requisition of the requisition, then Edit First: returns the add form once it shows the
    ''' copy, unsaved, and the Copy Requisition dialog's end.
    ''' </summary>
    Private Function CopyEditFirst(ByVal prNo As String, ByRef copying As IAsyncResult) As frmRQInspect
        copying = TestSupport.BeginOnUi(Sub() Main.mnuCopyReq.PerformClick())
        Dim copy As frmCopyReq = TestSupport.WaitForForm(Of frmCopyReq)()
        TestSupport.OnUi(Sub()
                             ' Process reads the requisition to copy; Return then opens the copy
                             ' in the add form, and nothing is stored until that form saves.
                             copy.txtReqNum.Text = prNo
                             copy.tsbProcess.PerformClick()
                         End Sub)
        ' Begun, because the add form is shown from this click and keeps it from returning.
        TestSupport.BeginOnUi(Sub() copy.tsbReturn.PerformClick())
        Dim form As frmRQInspect = TestSupport.WaitForForm(Of frmRQInspect)()
        TestSupport.WaitLoaded(form)
        TestSupport.WaitUntil(Function() form.Enabled AndAlso Not modGlobal._IsProcessing AndAlso form.txtReqNum.Text = "*New*", "the add form shows the copy")
        Return form
    End Function
#End Region

#Region "Inspect, change and save"
    <Fact>
    Public Sub InspectShowsTheStoredRequisitionWithItsVendorAccountsBudgetBalanceAndItems()
        Dim showing As IAsyncResult = Nothing
        ' All values checked here come from the seed records of 000101 and its vendor.
        Dim form As frmRQInspect = OpenFromQueue("000101", showing)
        TestSupport.OnUi(Sub()
                             Assert.Equal("Classroom supplies grades 1-3", form.txtDescription.Text.Trim)
                             Assert.Equal("000101", form.txtVendor.Text.Trim)
                             Assert.Contains("1200 Industrial Way", form.txtVenAddress.Text)
                             Assert.Equal("Destination - freight prepaid", form.txtFOB.Text.Trim)
                             ' One account line; column 4 of the account grid shows that account's
                             ' budget balance.
                             Assert.Equal(1, form.grdMain.RowCount)
                             ' 25,000.00 - 4,200.00 - 6,150.25 in account.tsv
                             Assert.Equal("14,649.75", CStr(form.grdMain.GetCellValue(4, 0)).Trim)
                             ' The items aren't on the inspect form itself, so they are read from
                             ' the form's requisition object by field name.
                             Dim req As Requisition = Field(Of Requisition)(form, "CurrentReq")
                             Assert.Equal(2, req.ItemCount)
                             Assert.Equal("Crayons, 24 colors, classroom pack", req.ItemDescription(0).Trim)
                         End Sub)
        CloseInspect(form, showing)
    End Sub

    <Fact>
    Public Sub ChangeAndSaveStoreTheRequisitionWhichReadsBackTheSame()
        ' The stored segments before the change, so the kinds of segment can be compared after the
        ' save.
        Dim before As String = ReqHandlers.RequisitionSegments(New ReqHandlers.ReqKey("01", "27", "000102"), "QDBI")
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromQueue("000102", showing)
        TestSupport.OnUi(Sub()
                             ' Change must come first: the form is in change mode (asserted)
                             ' before the fields are edited and saved.
                             form.tsbChange.PerformClick()
                             Assert.Equal(DATA_FORM_MODE.CHANGE_MODE, form.Mode)
                             form.txtDescription.Text = "Reading books grades 2 and 3"
                             form.txtMisc.Text = "Spring adoption"
                             form.tsbSave.PerformClick()
                         End Sub)
        ' Save runs as background work; the form is disabled and the flag set until it ends.
        TestSupport.WaitUntil(Function() Not modGlobal._IsProcessing AndAlso form.Enabled, "the save ends")
        CloseInspect(form, showing)

        Dim h As StoreRow = Header("000102")
        Assert.Equal("Reading books grades 2 and 3", h("BoardDesc").Trim)
        Assert.Equal("Spring adoption", DataStore.Find("po_req_addtl", "GlplRefYear", "27", "GlplNo", "000102")("GlplMisc").Trim)
        ' Only what was changed differs: the same segments, the same items, accounts and route.
        Dim after As String = ReqHandlers.RequisitionSegments(New ReqHandlers.ReqKey("01", "27", "000102"), "QDBI")
        ' kinds lists the segment keys in order; equal lists before and after mean the save
        ' neither added nor dropped any segment.
        Dim kinds = Function(block As String) String.Join(",", ReqHandlers.ParseSegments(block).Select(Function(s) s.Key))
        Assert.Equal(kinds(before), kinds(after))
        ' The encumbrance amount is the one 000102 had before: a description change moves no
        ' money.
        Assert.Equal("1728.6", DataStore.Find("d_req_enc", "RqeYear", "27", "RqeNo", "000102")("RqeAmount").Trim)
        Assert.Equal("PURCH", h("QueueCode").Trim)
        Assert.Contains("000102", QueueReqs())

        ' The program reads it back the same (05/03).
        Dim again As New Requisition
        ' Read back through the program's own reader, on the UI thread like every other
        ' Requisition call here.
        TestSupport.OnUi(Sub() again.RequisitionRecord("01", "27", "000102"))
        Assert.Equal("Reading books grades 2 and 3", again.BoardDescription.Trim)
        Assert.Equal("Spring adoption", again.MiscText.Trim)
        Assert.Equal(1, again.ItemCount)
    End Sub

    <Fact>
    Public Sub TheAuditLineShowsTheTimeOfTheLastAddOrChange()
        ' "JBUYER-MM/dd/yyyy-HH:mm:ss": the date and time the form shows lie between the start of the
        ' second the save began in and the clock after it.
        Dim showsTimeBetween = Sub(inspect As frmRQInspect, saveBegun As Date, saveEnded As Date)
                                   ' The audit text ends in the 19-character
                                   ' "MM/dd/yyyy-HH:mm:ss", so its last 19 characters are parsed.
                                   Dim text As String = TestSupport.OnUi(Function() inspect.tslAudit.Text.Trim)
                                   Dim shown As Date = Date.ParseExact(text.Substring(text.Length - 19), "MM/dd/yyyy-HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                                   ' The shown time has whole seconds, so the lower bound is cut
                                   ' back to the start of its second: a save begun at 10:00:05.700
                                   ' may show 10:00:05, and Ticks mod TicksPerSecond takes off the
                                   ' .700.
                                   Assert.InRange(shown, saveBegun.AddTicks(-(saveBegun.Ticks Mod TimeSpan.TicksPerSecond)), saveEnded)
                               End Sub
        ' Added: Copy Requisition of 000110, Edit First, then Save on the requisition form.
        Dim copying As IAsyncResult = Nothing
        ' The copy is saved as a new requisition, so its first audit line is that of an add.
        Dim form As frmRQInspect = CopyEditFirst("000110", copying)
        Dim before As Date = Now
        Dim saving As IAsyncResult = TestSupport.BeginOnUi(Sub() form.tsbSave.PerformClick())
        ' "Requisition Number " is 19 characters, so the six-digit number starts at position 20.
        Dim prNo As String = Mid(AnswerMessageBox(), 20, 6)
        TestSupport.EndOnUi(saving)
        Dim after As Date = Now
        ' Closing after the save asks nothing, so the number is read back from search and its
        ' audit line from the stored record.
        CloseInspect(form, copying)
        Dim showing As IAsyncResult = Nothing
        form = OpenFromSearch(prNo, showing)
        showsTimeBetween(form, before, after)

        ' Changed, a second later than the add: Change, a new description, Save.
        Threading.Thread.Sleep(1000)
        TestSupport.OnUi(Sub()
                             form.tsbChange.PerformClick()
                             form.txtDescription.Text = "Science lab consumables, spring"
                         End Sub)
        ' The bounds are taken around the save alone, after Change and the edit.
        before = Now
        TestSupport.OnUi(Sub() form.tsbSave.PerformClick())
        TestSupport.WaitUntil(Function() Not modGlobal._IsProcessing AndAlso form.Enabled, "the save ends")
        after = Now
        CloseInspect(form, showing)
        ' Opened again so the audit line comes from the stored record rather than from the form
        ' that made the change.
        form = OpenFromSearch(prNo, showing)
        showsTimeBetween(form, before, after)
        CloseInspect(form, showing)
    End Sub

    <Fact>
    Public Sub SaveDraftKeepsTheDraftOffRoutingAndSaveSubmitsItOnceItHasAccounts()
        ' A copy of the draft 000108 (no accounts, no route), changed by the remote administrator.
        NewRequisition("000306", "000108", "")
        ' The remote administrator's profile, under which Save Draft is enabled on a requisition
        ' in change mode.
        UseProfile(3)
        Try
            Dim showing As IAsyncResult = Nothing
            Dim form As frmRQInspect = OpenFromSearch("000306", showing)
            TestSupport.OnUi(Sub()
                                 form.tsbChange.PerformClick()
                                 Assert.True(form.tsbSaveDraft.Enabled)
                                 form.txtDescription.Text = "Watercolor sets, art room"
                                 form.tsbSaveDraft.PerformClick()
                             End Sub)
            TestSupport.WaitUntil(Function() Not modGlobal._IsProcessing AndAlso form.Enabled, "the draft is saved")
            ' Rfu3 starting with "D" is taken as the draft mark, here and after the refused save.
            Assert.StartsWith("D", Header("000306")("Rfu3"))
            Assert.Equal("Watercolor sets, art room", Header("000306")("BoardDesc").Trim)
            ' A draft gets no route rows.
            Assert.Empty(DataStore.FindAll("route", "Year", "27", "PrNo", "000306"))

            ' Saved for good it needs an account line first.
            Dim saving As IAsyncResult = TestSupport.BeginOnUi(Sub() form.tsbSave.PerformClick())
            Assert.Equal("You have no valid account lines.", AnswerMessageBox())
            TestSupport.EndOnUi(saving)
            Assert.StartsWith("D", Header("000306")("Rfu3"))
            TestSupport.OnUi(Sub()
                                 ' Column 2 takes the account, column 3 the amount; the account is
                                 ' typed with dashes and stored as twelve digits without them, as
                                 ' the encumbrance row shows.
                                 form.grdMain.SetCellValue(2, 0, "01-4100-001-100")
                                 form.grdMain.SetCellValue(3, 0, "100.00")
                                 form.tsbSave.PerformClick()
                             End Sub)
            TestSupport.WaitUntil(Function() Not modGlobal._IsProcessing AndAlso form.Enabled, "the requisition is saved")
            CloseInspect(form, showing)
        Finally
            ' Restored even when an assert fails, so later tests run on the first profile.
            UseProfile(1)
        End Try
        ' No longer a draft: on its routing group's route (req_route_group ELEMENTARY1), waiting at the first step.
        Dim h As StoreRow = Header("000306")
        Assert.False(h("Rfu3").StartsWith("D"))
        ' The first step waits (W) and the later ones are pending (P); the header's queue code is
        ' that of the waiting step.
        Assert.Equal("PRINC1:W,BUDGET:P,PURCH:P", RouteStatus("000306"))
        Assert.Equal("PRINC1", h("QueueCode").Trim)
        Dim enc As StoreRow = DataStore.Find("d_req_enc", "RqeYear", "27", "RqeNo", "000306")
        Assert.Equal({"014100001100", "330"}, {enc("RqeAcctclass").Trim, enc("RqeAmount").Trim})
    End Sub

    <Fact>
    Public Sub BrowseMovesThroughTheRequisitionsFound()
        TestSupport.FindRequisitions(Main, "000101", "000104")
        ' Column 1 of the Requisitions grid holds the number.
        Dim found As List(Of String) = TestSupport.OnUi(Function() Enumerable.Range(0, Main.grdReqResults.RowCount).
                                                                      Select(Function(r) CStr(Main.grdReqResults.GetCellValue(1, r)).Trim).ToList) ' column 1: Req# (frmMain.RQGReqNumber)
        ' At least three found, so Last and Previous land on rows other than the first.
        Assert.True(found.Count >= 3, String.Join(",", found))
        Dim showing As IAsyncResult = TestSupport.BeginOnUi(Sub() Invoke(Main, "InspectReq", " "))
        Dim form As frmRQInspect = TestSupport.WaitForForm(Of frmRQInspect)()
        TestSupport.WaitLoaded(form)
        ' Clicks the button when one is given, then waits for the number; Nothing just waits for
        ' the row the form opened on.
        Dim shows = Sub(button As ToolStripButton, prNo As String)
                        If button IsNot Nothing Then TestSupport.OnUi(Sub() button.PerformClick())
                        TestSupport.WaitUntil(Function() form.txtReqNum.Text.Trim = prNo AndAlso Not modGlobal._IsProcessing AndAlso form.Enabled,
                                              "the inspect form shows requisition " & prNo)
                    End Sub
        ' InspectReq opens on the first requisition found.
        shows(Nothing, found(0))
        shows(form.tsbNext, found(1))
        shows(form.tsbLast, found(found.Count - 1))
        shows(form.tsbPrevious, found(found.Count - 2))
        shows(form.tsbFirst, found(0))
        CloseInspect(form, showing)
    End Sub

    <Fact>
    Public Sub TheWaitForTheVendorLookupEndsWhenTheFormCloses()
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromSearch("000102", showing)
        TestSupport.OnUi(Sub()
                             form.tsbChange.PerformClick()
                             ' The lookup is opened while the requisition is in change mode; the
                             ' form waits for its answer in its background worker.
                             form.btnVendorLookup.PerformClick()
                         End Sub)
        Dim lookup As Form = Nothing
        ' Found by type name among the open forms, polled until it shows.
        TestSupport.WaitUntil(Function()
                                  lookup = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) x.GetType.Name = "VendorLookupForm" AndAlso x.Visible)
                                  Return lookup IsNot Nothing
                              End Function, "the vendor lookup opens")
        ' The lookup is closed with no vendor chosen, then the requisition (which the program doesn't dispose).
        TestSupport.OnUi(Sub() lookup.Close())
        TestSupport.OnUi(Sub() form.Close())
        TestSupport.EndOnUi(showing)
        ' The background wait must end once both forms are closed; otherwise the worker stays busy
        ' after the test.
        TestSupport.WaitUntil(Function() Not form.BackgroundWorker1.IsBusy, "the wait for a vendor ends")
        DisposeClosed(form)
    End Sub

    <Fact>
    Public Sub OverridePasswordIsTakenOnlyWhenItIsTheDistricts()
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromSearch("000102", showing)
        TestSupport.OnUi(Sub() form.tsbChange.PerformClick())
        Dim prompt As frmOverridePassword = Nothing
        ' Opens the prompt, types the password and clicks OK; the menu click is begun because the
        ' prompt keeps it from returning, and its end is handed back.
        Dim enter = Function(password As String) As IAsyncResult
                        Dim asking As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuOverridePassword.PerformClick())
                        TestSupport.WaitUntil(Function()
                                                  prompt = Application.OpenForms.OfType(Of frmOverridePassword).FirstOrDefault(Function(f) f.Visible)
                                                  Return prompt IsNot Nothing
                                              End Function, "the override password prompt opens")
                        TestSupport.BeginOnUi(Sub()
                                                  prompt.txtPassword.Text = password
                                                  prompt.btnOK.PerformClick()
                                              End Sub)
                        Return asking
                    End Function
        ' A wrong password gives the message and leaves the menu item enabled to try again.
        Dim entering As IAsyncResult = enter("OVRD")
        Assert.Equal("Incorrect override password", AnswerMessageBox())
        TestSupport.EndOnUi(entering)
        Assert.True(TestSupport.OnUi(Function() form.mnuOverridePassword.Enabled))
        ' District 01's password for 2027 (district_years.tsv).
        TestSupport.EndOnUi(enter("OVRD2027"))
        ' Once the right password is taken, the menu item is disabled.
        Assert.False(TestSupport.OnUi(Function() form.mnuOverridePassword.Enabled))
        DisposeClosed(prompt)
        CloseInspect(form, showing)
    End Sub

    <Fact>
    Public Sub TheTaxableDefaultChosenIsKeptForTheNextNewRequisition()
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromSearch("000102", showing)
        ' All Tax chosen on any requisition becomes the user's default, stored in the settings as
        ' "Y".
        TestSupport.OnUi(Sub() form.mnuAllTax.PerformClick())
        CloseInspect(form, showing)
        Try
            Assert.Equal("Y", DataStore.Find("settings", "UserName", "JBUYER", "Key", "TaxDefault")("Value").Trim)
            Dim adding As IAsyncResult = Nothing
            form = OpenAddForm(adding)
            ' The next new requisition starts on that default, in its combo and in the menu
            ' checks.
            Assert.Equal("Y", TestSupport.OnUi(Function() CStr(form.cboTaxSetting.SelectedValue)))
            Assert.True(TestSupport.OnUi(Function() form.mnuAllTax.Checked AndAlso Not form.mnuMixedTax.Checked))
            ' Mixed again, as at the start.
            TestSupport.OnUi(Sub() form.mnuMixedTax.PerformClick())
            CloseInspect(form, adding)
        Finally
            ' "B" is put back even when an assert fails, so later add forms start on the default
            ' they expect.
            DataStore.Update("settings", Function(r) r("Key") = "TaxDefault", Sub(r) r("Value") = "B")
        End Try
    End Sub

    <Fact>
    Public Sub FOBAndTermsShorthandTakesTheDistrictsSubstituteText()
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromSearch("000102", showing)
        TestSupport.OnUi(Sub()
                             form.tsbChange.PerformClick()
                             ' Setting Text alone is enough: the shorthand is replaced while the
                             ' text changes, with no validation invoked.
                             form.txtFOB.Text = "/B"
                         End Sub)
        ' program_options.tsv PXFOBB
        Assert.Equal("Shipping point - freight collect", TestSupport.OnUi(Function() form.txtFOB.Text.Trim))
        ' No PXTRMZ: told so, the shorthand stays.
        TestSupport.BeginOnUi(Sub() form.txtTerms.Text = "/Z")
        Assert.Equal("The substitute text specified does not exist.", AnswerMessageBox())
        TestSupport.WaitUntil(Function() form.Enabled, "the form is enabled again")
        ' The shorthand is left as typed when no substitute exists.
        Assert.Equal("/Z", TestSupport.OnUi(Function() form.txtTerms.Text.Trim))
        CloseInspect(form, showing)
    End Sub
#End Region

#Region "Add"
    <Fact>
    Public Sub AddStoresANewRequisitionWithItsItemAndItsPOUnderTheNextNumbers()
        Dim adding As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenAddForm(adding)

        ' An unknown vendor is refused, a known one brings its addresses.
        TestSupport.BeginOnUi(Sub()
                                  ' Setting Text raises no Validated event, so the handler is
                                  ' invoked by name, as leaving the field would; begun because the
                                  ' refusal is a message box.
                                  form.txtVendor.Text = "999999"
                                  Invoke(form, "txtVendor_Validated", form.txtVendor, EventArgs.Empty)
                              End Sub)
        Assert.Equal("Vendor 999999 is not on file.", AnswerMessageBox())
        TestSupport.WaitUntil(Function() Not modGlobal._IsProcessing AndAlso form.Enabled, "the vendor check ends")
        TestSupport.OnUi(Sub()
                             form.txtVendor.Text = "000115"
                             ' A known vendor, validated the same way, fills the address list and
                             ' the vendor's address box.
                             Invoke(form, "txtVendor_Validated", form.txtVendor, EventArgs.Empty)
                             form.cboAddressNum.SelectedIndex = 1 ' its address 01, 770 Lakeshore Drive
                             form.txtDescription.Text = "Lab glassware for chemistry"
                             form.cboPOType.SelectedValue = "01"
                             form.cboCommodity.SelectedValue = "SCIENCE"
                             modGlobal.SetDateControl(form.dtpDelDate, #1/15/2027#)
                             ' Here the account is typed as twelve digits without dashes.
                             form.grdMain.SetCellValue(2, 0, "014100002100")
                             form.grdMain.SetCellValue(3, 0, "100")
                         End Sub)
        Assert.Contains("4 Research Park Drive", TestSupport.OnUi(Function() form.txtVenAddress.Text))

        ' The item, committed and saved with the requisition (Save Item/Main/Save).
        Dim items As IAsyncResult = TestSupport.BeginOnUi(Sub() form.tsbItems.PerformClick())
        Dim item As frmRQItem = TestSupport.WaitForForm(Of frmRQItem)()
        TestSupport.WaitUntil(Function() item.Enabled AndAlso Not modGlobal._IsProcessing, "the item form is ready")
        ' Commit saves the item, then the requisition, and the add ends with a message box, so it
        ' is begun and answered after.
        TestSupport.BeginOnUi(Sub()
                                  item.txtQuantity.Text = "12"
                                  item.txtUnit.Text = "EA"
                                  item.txtUnitCost.Text = "24.50"
                                  item.txtDesc.Text = "Borosilicate beakers, 250 ml"
                                  item.tsbCommitUpdate.PerformClick()
                              End Sub)
        Dim added As String = AnswerMessageBox()
        TestSupport.EndOnUi(items)
        DisposeClosed(item)
        CloseInspect(form, adding)

        ' "Requisition Number nnnnnn and PO Number nnnnnn have been added."
        Assert.Matches("^Requisition Number \d{6} and PO Number \d{6} have been added\.$", added)
        ' Position 20 for the requisition number; " and PO Number " follows its six digits, so the
        ' PO number starts at 41.
        Dim prNo As String = Mid(added, 20, 6)
        Dim poNo As String = Mid(added, 41, 6)
        ' The counters hold the last number given, so after the add the REQ and PO counters equal
        ' the two numbers in the message.
        Assert.Equal(CInt(prNo), DataStore.Find("counters", "District", "01", "Counter", "REQ").Int("Value"))
        Assert.Equal(CInt(poNo), DataStore.Find("counters", "District", "01", "Counter", "PO").Int("Value"))
        Dim h As StoreRow = Header(prNo)
        Assert.Equal("Lab glassware for chemistry", h("BoardDesc").Trim)
        Assert.Equal(poNo, h("PoNo").Trim)
        Assert.Equal("JBUYER", h("AuditId").Trim)
        ' The price is stored as 24.5, without a trailing zero.
        Dim i As StoreRow = DataStore.Find("po_req_item", "RefYear", "27", "PrNo", prNo)
        Assert.Equal({"12", "EA", "24.5"}, {i("Quantity"), i("UnitIssue").Trim, i("Price")})
        Assert.Equal("Borosilicate beakers, 250 ml", DataStore.Find("po_req_desc", "RefYear", "27", "PrNo", prNo)("Desc").Trim)
        ' The purchasing user's accounts are the PO's lines: 12 x 24.50 and 6.25% tax.
        Dim line As StoreRow = DataStore.Find("po_detail", "PohxYear", "27", "PohxNo", poNo)
        Assert.Equal("014100002100", line("PodxAtAcctclass").Trim)
        ' 12 x 24.50 = 294.00, plus 6.25% tax 18.375, is 312.375, stored as 312.38.
        Assert.Equal(312.38D, line.Dec("PodxAtAmt"))
        Assert.Equal(prNo, DataStore.Find("po_header", "PohxYear", "27", "PohxNo", poNo)("PohxReqNo").Trim)

        ' The search shows the vendor, which the PO header holds; the quick view the PO's description and address.
        TestSupport.FindRequisitions(Main, prNo, prNo)
        TestSupport.OnUi(Sub() Main.mnuPOQuickView.PerformClick())
        ' Columns 4 and 5 of the search grid hold the vendor number and name.
        Assert.Equal({"000115", "Cardinal Science Labs"}, TestSupport.OnUi(Function() {CStr(Main.grdReqResults.GetCellValue(4, 0)).Trim, CStr(Main.grdReqResults.GetCellValue(5, 0)).Trim}))
        Dim text As String = QuickViewText()
        Assert.Contains("Description: Lab glassware for chemistry", text)
        Assert.Contains("770 Lakeshore Drive", text)
    End Sub

#End Region

#Region "Copy Requisition"
    <Fact>
    Public Sub CopyRequisitionAddsACopyUnderTheNextNumberAndSaysWhenNoneIsFound()
        Dim copying As IAsyncResult = TestSupport.BeginOnUi(Sub() Main.mnuCopyReq.PerformClick())
        Dim copy As frmCopyReq = TestSupport.WaitForForm(Of frmCopyReq)()
        ' Process without a number finds nothing.
        TestSupport.BeginOnUi(Sub() copy.tsbProcess.PerformClick())
        Assert.Equal("No records were found for the entered Req/PO Number.", AnswerMessageBox())
        TestSupport.WaitUntil(Function() copy.Enabled, "the copy form is enabled again")

        ' A number typed, Process reads the requisition to copy.
        TestSupport.OnUi(Sub()
                             copy.txtReqNum.Text = "000105"
                             copy.tsbProcess.PerformClick()
                         End Sub)
        ' Save stores the copy and ends with a message box, after which the Copy Requisition
        ' dialog returns.
        TestSupport.BeginOnUi(Sub() copy.tsbSave.PerformClick())
        Dim added As String = AnswerMessageBox()
        TestSupport.EndOnUi(copying)
        DisposeClosed(copy)

        ' "Requisition Number nnnnnn and PO Number nnnnnn have been added."
        Dim prNo As String = Mid(added, 20, 6)
        Assert.StartsWith("Requisition Number ", added)
        ' The number is the district's counter REQ's, taken as the add stored it.
        Assert.Equal(CInt(prNo), DataStore.Find("counters", "District", "01", "Counter", "REQ").Int("Value"))
        Dim h As StoreRow = Header(prNo)
        Assert.Equal("000105", h("CreatedFromReqNo").Trim)
        Assert.Equal("Football helmets and pads", h("BoardDesc").Trim)
        ' Both items of 000105 are copied.
        Assert.Equal(2, DataStore.FindAll("po_req_item", "RefYear", "27", "PrNo", prNo).Count)
        ' A purchasing user's copy carries its accounts on its PO: one line of the copied amount.
        Dim poNo As String = h("PoNo").Trim
        Dim lines = DataStore.FindAll("po_detail", "PohxYear", "27", "PohxNo", poNo)
        Assert.Equal(1, lines.Count)
        Assert.Equal("024300007400", lines(0)("PodxAtAcctclass").Trim)
        ' The copied amount goes to the PO as a single line on the copied account.
        Assert.Equal(6324D, lines(0).Dec("PodxAtAmt"))
    End Sub
#End Region

#Region "Options actions"
    <Fact>
    Public Sub AssignPOAsksAgainForAPONumberInUseThenAssignsTheNextAndMovesTheRequisitionOn()
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromQueue("000110", showing)
        Dim assigning As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuAssignPOToReq.PerformClick())
        Dim dialog As frmAssignPONum = TestSupport.WaitForForm(Of frmAssignPONum)()
        TestSupport.OnUi(Sub()
                             ' "N" lets the user give the number; 000501 is already a PO's.
                             dialog.cboAutoNum.SelectedValue = "N"
                             dialog.txtPONumber.Text = "000501"
                         End Sub)
        TestSupport.BeginOnUi(Sub() dialog.btnOK.PerformClick())
        Assert.StartsWith("Error: Manually selected PO Number is already in use", AnswerMessageBox())
        ' The number dialog comes again; this time the district numbers the PO.
        TestSupport.WaitUntil(Function() Application.OpenForms.OfType(Of frmAssignPONum).Any(Function(f) f.Visible AndAlso f IsNot dialog), "the PO number dialog shows again")
        DisposeClosed(dialog)
        dialog = Application.OpenForms.OfType(Of frmAssignPONum).First(Function(f) f.Visible)
        TestSupport.BeginOnUi(Sub()
                                  ' "Y" has the district number the PO.
                                  dialog.cboAutoNum.SelectedValue = "Y"
                                  dialog.btnOK.PerformClick()
                              End Sub)
        Dim assigned As String = AnswerMessageBox()
        TestSupport.EndOnUi(assigning)
        DisposeClosed(dialog)
        CloseInspect(form, showing)

        ' "PO Number " is 10 characters, so the number starts at 11.
        Dim poNo As String = Mid(assigned, 11, 6)
        Assert.Equal("PO Number " & poNo & " was assigned.", assigned)
        Dim h As StoreRow = Header("000110")
        Assert.Equal(poNo, h("PoNo").Trim)
        ' With its PO assigned the requisition is off every queue: status R, no queue code, each
        ' route step A.
        Assert.Equal("R", h("RemoteReqStatus").Trim)
        Assert.Equal("", h("QueueCode").Trim)
        Assert.Equal("PRINC2:A,PURCH:A,PRINC2:A", RouteStatus("000110"))
        Assert.Equal("000110", DataStore.Find("po_header", "PohxYear", "27", "PohxNo", poNo)("PohxReqNo").Trim)
    End Sub

    <Fact>
    Public Sub CancelMarksTheRequisitionCancelledAndTakesItOffItsRoute()
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromQueue("000104", showing)
        ' Begun: a confirmation (Yes) and then the success message come as message boxes.
        Dim cancelling As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuCancelReq.PerformClick())
        Assert.Equal("Do you want to cancel the requistion?", AnswerMessageBox(DialogResult.Yes))
        Assert.Equal("Cancel Requisition Successful.", AnswerMessageBox())
        TestSupport.EndOnUi(cancelling)
        ' Cancel closes the inspect form itself, so its dialog end is awaited directly instead of
        ' through CloseInspect.
        TestSupport.EndOnUi(showing)
        DisposeClosed(form)

        Assert.Equal("X", Header("000104")("RemoteReqStatus").Trim)
        Assert.Equal("", Header("000104")("QueueCode").Trim)
        ' Each step of its route is marked X.
        Assert.Equal("BUYREV:X,PURCH:X", RouteStatus("000104"))
        ' The queue is read again so it no longer shows the cancelled requisition.
        TestSupport.OnUi(Sub() Main.tsbRefresh.PerformClick())
        Assert.DoesNotContain("000104", QueueReqs())
    End Sub

    <Fact>
    Public Sub TransferBackToRemoteStartsTheRouteOver()
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromQueue("000101", showing)
        ' Begun for the confirmation, answered Yes.
        Dim transferring As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuTransferBack.PerformClick())
        Assert.Equal("Do you want to transfer the requistion back to remote?", AnswerMessageBox(DialogResult.Yes))
        TestSupport.EndOnUi(transferring)
        CloseInspect(form, showing)

        ' The route starts again at its first step, waiting, with the later steps pending, and the
        ' header's queue code follows.
        Assert.Equal("PRINC1:W,BUDGET:P,PURCH:P", RouteStatus("000101"))
        Assert.Equal("PRINC1", Header("000101")("QueueCode").Trim)
    End Sub

    <Fact>
    Public Sub InspectFlagsShowsTheRecordedBudgetActionAndSaysWhenNoneIs()
        ' Works on the Requisition object alone, without a form: the budget flags come from
        ' 000103's stored actions.
        Dim req As New Requisition
        TestSupport.OnUi(Sub()
                             req.RequisitionRecord("01", "27", "000103")
                             req.InspectBoardBudgetPurchasing()
                         End Sub)
        Assert.False(req.BudgetHasMessage)
        Assert.Equal("A", req.BudgetActionFlag)
        Assert.Equal("Technology bond funds", req.BudgetActionReason.Trim)
        Assert.Equal(#9/3/2026#, req.BudgetActionDate)
        ' With no purchasing action stored the object carries a message instead of a flag.
        Assert.True(req.PurchasingHasMessage)
        Assert.Equal("No purchasing action has been recorded.", req.PurchasingMessage.Trim)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheChosenItemOrTheWholeRequisition()
        ' 000105 comes to the user's queue.
        DataStore.Update("route", Function(r) r("PrNo").Trim = "000105" AndAlso r("Status").Trim = "W", Sub(r) r("Queue") = "BUYREV")
        TestSupport.OnUi(Sub() Main.tsbRefresh.PerformClick())
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromQueue("000105", showing)
        Dim deleting As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuDeleteReq.PerformClick())
        Dim dialog As frmRQDelete = TestSupport.WaitForForm(Of frmRQDelete)()
        ' An item past the last is refused; the second item goes.
        TestSupport.OnUi(Sub() Assert.Equal(3, dialog.cboItem.Items.Count))
        TestSupport.BeginOnUi(Sub()
                                  dialog.cboItem.SelectedValue = "2"
                                  dialog.btnOK.PerformClick()
                              End Sub)
        Assert.Equal("Delete Requisition Successful.", AnswerMessageBox())
        TestSupport.EndOnUi(deleting)
        DisposeClosed(dialog)
        ' Only item 0001 is left, and the description lines of item 2 are gone with it.
        Assert.Equal({"0001"}, DataStore.FindAll("po_req_item", "RefYear", "27", "PrNo", "000105").Select(Function(r) r("LineNo").Trim).ToArray)
        Assert.Empty(DataStore.FindAll("po_req_desc", "RefYear", "27", "PrNo", "000105").Where(Function(r) r.Int("LineNo") = 2))

        ' Its last item can't go alone; the whole requisition can.
        deleting = TestSupport.BeginOnUi(Sub() form.mnuDeleteReq.PerformClick())
        dialog = TestSupport.WaitForForm(Of frmRQDelete)()
        TestSupport.BeginOnUi(Sub()
                                  dialog.cboItem.SelectedValue = "1"
                                  dialog.btnOK.PerformClick()
                              End Sub)
        ' A requisition's only item can't be deleted alone; the dialog stays open for another
        ' choice.
        Assert.Equal("Item 01 is the only item of requisition 000105; delete the requisition.", AnswerMessageBox())
        TestSupport.WaitUntil(Function() dialog.Enabled, "the delete dialog is enabled again")
        TestSupport.BeginOnUi(Sub()
                                  ' "All" deletes the whole requisition: header, items and route
                                  ' rows.
                                  dialog.cboItem.SelectedValue = "All"
                                  dialog.btnOK.PerformClick()
                              End Sub)
        Assert.Equal("Delete Requisition Successful.", AnswerMessageBox())
        TestSupport.EndOnUi(deleting)
        DisposeClosed(dialog)
        CloseInspect(form, showing)

        Assert.Null(Header("000105"))
        Assert.Empty(DataStore.FindAll("po_req_item", "RefYear", "27", "PrNo", "000105"))
        Assert.Empty(DataStore.FindAll("route", "Year", "27", "PrNo", "000105"))
    End Sub
    <Fact>
    Public Sub LinkToStoresGivesTheRequisitionTheStoresOrderOfTheChosenWarehouse()
        ' The user has stores processing and the stores link (PXENCM/PXENCD column 19); the item of
        ' 000113 (year 26, PO 000505) has a stock number.
        Dim showing As IAsyncResult = Nothing
        ' A year-26 requisition, found by search.
        Dim form As frmRQInspect = OpenFromSearch("000113", showing)
        Assert.True(TestSupport.OnUi(Function() form.mnuLinkStores.Enabled))
        Dim linking As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuLinkStores.PerformClick())
        Dim warehouse As frmWarehouse = TestSupport.WaitForForm(Of frmWarehouse)()
        ' Warehouse 05 does not number its orders: the user gives one.
        TestSupport.BeginOnUi(Sub()
                                  ' Begun: OK opens the stores number dialog, which keeps the
                                  ' click from returning.
                                  warehouse.cboWarehouse.SelectedValue = "05"
                                  warehouse.btnOK.PerformClick()
                              End Sub)
        Dim number As frmStoresNumber = TestSupport.WaitForForm(Of frmStoresNumber)()
        TestSupport.BeginOnUi(Sub()
                                  ' "4417" is stored and shown padded to six digits, "004417".
                                  number.txtStores.Text = "4417"
                                  number.btnOK.PerformClick()
                              End Sub)
        Assert.Equal("Stores Order Number: 004417 was added.", AnswerMessageBox())
        TestSupport.EndOnUi(linking)
        ' After the link the requisition is read again; the link item is then disabled because the
        ' requisition has its stores order.
        TestSupport.WaitUntil(Function() Not modGlobal._IsProcessing AndAlso form.Enabled, "the requisition is read again")
        Assert.Equal("004417", TestSupport.OnUi(Function() form.txtStores.Text.Trim))
        Assert.False(TestSupport.OnUi(Function() form.mnuLinkStores.Enabled))
        DisposeClosed(warehouse)
        DisposeClosed(number)
        CloseInspect(form, showing)
        ' The header of year 26 holds the warehouse and the stores order number.
        Assert.Equal({"05", "004417"}, {Header("000113", "26")("WarehouseNo").Trim, Header("000113", "26")("SoNo").Trim})
    End Sub
    <Fact>
    Public Sub BudgetActionShowsTheStoredActionAndStoresTheNewOneOnceItHasAReason()
        ' A copy of 000103 with its budget action (approved, po_req_action.tsv).
        NewRequisition("000307", "000103", "")
        ' The BU action row of 000103 is copied column by column into a new row, with the copy's
        ' number set after.
        Dim seeded As StoreRow = DataStore.NewRow("po_req_action")
        For Each column As String In {"RefDist", "RefYear", "Kind", "Flag", "ActionDate", "Text", "UserName"}
            seeded(column) = DataStore.Find("po_req_action", "RefYear", "27", "PrNo", "000103", "Kind", "BU")(column)
        Next
        seeded("PrNo") = "000307"
        DataStore.Add("po_req_action", seeded)
        ' The second profile, under which Budget Action is offered.
        UseProfile(2)
        Try
            Dim showing As IAsyncResult = Nothing
            Dim form As frmRQInspect = OpenFromSearch("000307", showing)
            Dim updating As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuBudgetAction.PerformClick())
            Dim dialog As frmRQBudgetUpdate = TestSupport.WaitForForm(Of frmRQBudgetUpdate)()
            TestSupport.WaitUntil(Function() dialog.Enabled AndAlso Not modGlobal._IsProcessing, "the budget action dialog has read the stored action")
            ' The budget action stored for 000103 (po_req_action.tsv).
            Assert.Equal({"A", "Technology bond funds", "BOFFICE"}, TestSupport.OnUi(Function() {CStr(dialog.cboBudgetAction.SelectedValue), dialog.txtActionReason.Text.Trim, dialog.txtApprovalPerson.Text.Trim}))
            TestSupport.BeginOnUi(Sub()
                                      dialog.cboBudgetAction.SelectedValue = "U"
                                      ' An empty reason is refused with a message, and the dialog
                                      ' stays open for a new try.
                                      dialog.txtActionReason.Text = ""
                                      dialog.btnOK.PerformClick()
                                  End Sub)
            Assert.Equal("The Budget Action Reason must have an entry.", AnswerMessageBox())
            TestSupport.BeginOnUi(Sub()
                                      dialog.txtActionReason.Text = "Bond funds spent"
                                      dialog.btnOK.PerformClick()
                                  End Sub)
            Assert.Equal("Budget Action Update Successful.", AnswerMessageBox())
            TestSupport.EndOnUi(updating)
            CloseInspect(form, showing)
        Finally
            UseProfile(1)
        End Try
        Dim a As StoreRow = DataStore.Find("po_req_action", "RefYear", "27", "PrNo", "000307", "Kind", "BU")
        ' Flag, reason and person are the new ones; the action date stays the one copied from
        ' 000103.
        Assert.Equal({"U", "20260903", "Bond funds spent", "BOFFICE"}, {a("Flag"), a("ActionDate"), a("Text"), a("UserName")})
        ' The header's budget hold flag takes the new flag.
        Assert.Equal("U", Header("000307")("HoldBudFlag").Trim)
    End Sub

    <Fact>
    Public Sub CopyOnTheInspectFormAddsTheCopyUnderTheNextNumber()
        ' Copy needs a routing group of the user's: the remote administrator's profile (3) routes.
        UseProfile(3)
        Dim added As String
        Try
            Dim showing As IAsyncResult = Nothing
            Dim form As frmRQInspect = OpenFromSearch("000102", showing)
            Assert.True(TestSupport.OnUi(Function() form.mnuCopy.Enabled))
            ' Copy turns the open form into an add of the copy (*New*, add mode) without storing
            ' anything yet.
            TestSupport.OnUi(Sub() form.mnuCopy.PerformClick())
            TestSupport.WaitUntil(Function() form.Enabled AndAlso Not modGlobal._IsProcessing, "the copy is made")
            Assert.Equal("*New*", TestSupport.OnUi(Function() form.txtReqNum.Text))
            Assert.Equal(DATA_FORM_MODE.ADD_MODE, TestSupport.OnUi(Function() form.Mode))
            Dim saving As IAsyncResult = TestSupport.BeginOnUi(Sub() form.tsbSave.PerformClick())
            ' Begun: Save ends with the added message.
            added = AnswerMessageBox()
            TestSupport.EndOnUi(saving)
            CloseInspect(form, showing)
        Finally
            UseProfile(1)
        End Try

        ' "Requisition Number nnnnnn has been added." (a remote entry user's, without PO)
        Assert.Matches("^Requisition Number \d{6} has been added\.$", added)
        Dim prNo As String = Mid(added, 20, 6)
        Assert.Equal(CInt(prNo), DataStore.Find("counters", "District", "01", "Counter", "REQ").Int("Value"))
        Dim h As StoreRow = Header(prNo)
        ' The copy records its source and takes the source's description.
        Assert.Equal({"000102", Header("000102")("BoardDesc").Trim}, {h("CreatedFromReqNo").Trim, h("BoardDesc").Trim})
        ' The copy has as many items as the source.
        Assert.Equal(DataStore.FindAll("po_req_item", "RefYear", "27", "PrNo", "000102").Count, DataStore.FindAll("po_req_item", "RefYear", "27", "PrNo", prNo).Count)
    End Sub

    <Fact>
    Public Sub CopyRequisitionEditFirstOpensTheCopyInTheAddFormUnsavedAndSaveStoresTheAccountsTyped()
        ' A copy of 000104 (no accounts, waiting at BUYREV, which approves without them).
        NewRequisition("000310", "000104", "BUYREV:W,PURCH:P")
        ' The counter before the copy, to show Edit First stores nothing.
        Dim counter As Integer = DataStore.Find("counters", "District", "01", "Counter", "REQ").Int("Value")
        Dim copying As IAsyncResult = Nothing
        Dim form As frmRQInspect = CopyEditFirst("000310", copying)
        Assert.Equal("Custodial supplies restock", TestSupport.OnUi(Function() form.txtDescription.Text.Trim))
        Assert.Equal(DATA_FORM_MODE.ADD_MODE, TestSupport.OnUi(Function() form.Mode))
        ' Nothing is stored until the copy is saved.
        Assert.Equal(counter, DataStore.Find("counters", "District", "01", "Counter", "REQ").Int("Value"))

        ' Two account lines typed (60 % and 40 %) and a site chosen; the save stores the account lines.
        TestSupport.OnUi(Sub()
                             form.grdMain.SetCellValue(2, 0, "01-4300-009-300")
                             form.grdMain.SetCellValue(3, 0, "60.00")
                             ' Add Row gives the second grid row for the second account line.
                             form.tsbAddRow.PerformClick()
                             form.grdMain.SetCellValue(2, 1, "01-5600-009-300")
                             form.grdMain.SetCellValue(3, 1, "40.00")
                             form.cboSite.SelectedValue = "0001"
                         End Sub)
        ' Begun: the save ends with the added message.
        Dim saving As IAsyncResult = TestSupport.BeginOnUi(Sub() form.tsbSave.PerformClick())
        Dim added As String = AnswerMessageBox()
        TestSupport.EndOnUi(saving)
        CloseInspect(form, copying)
        Dim prNo As String = Mid(added, 20, 6)
        Assert.Equal("000310", Header(prNo)("CreatedFromReqNo").Trim)
        ' The requisition's split of its accounts (LineNo 0000), beside the items' shares of them.
        Assert.Equal({"0001:60", "0002:40"}, DataStore.FindAll("po_req_acct", "RefYear", "27", "PrNo", prNo).
                                                 Where(Function(r) r.Int("LineNo") = 0).Select(Function(r) r("AcctLine").Trim & ":" & r.Dec("Percent").ToString("0")))
    End Sub

    <Fact>
    Public Sub ItemPreviewListsTheItemsAndFiltersThemByDescription()
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromSearch("000101", showing)
        TestSupport.OnUi(Sub() form.mnuItemPreview.PerformClick())
        Dim preview As frmRQItemPreview = TestSupport.WaitForForm(Of frmRQItemPreview)()
        Assert.Equal(2, TestSupport.OnUi(Function() preview.grdMain.RowCount))
        ' Filtering on "crayons" keeps one of the two items, though the stored description starts
        ' with a capital.
        TestSupport.OnUi(Sub() preview.txtDesc.Text = "crayons")
        Assert.Equal(1, TestSupport.OnUi(Function() preview.grdMain.RowCount))
        ' Clear shows both items again.
        TestSupport.OnUi(Sub() preview.btnClear.PerformClick())
        Assert.Equal(2, TestSupport.OnUi(Function() preview.grdMain.RowCount))
        TestSupport.OnUi(Sub() preview.tsbClose.PerformClick())
        DisposeClosed(preview)
        CloseInspect(form, showing)
    End Sub

    <Fact>
    Public Sub ARemoteUserMayEnterOnlyTheSitesOfItsSiteTable()
        ' The remote administrator's profile (3); JBUYER's site table (usersec PXSITE): 0001, 0002, 0003.
        UseProfile(3)
        Try
            Dim showing As IAsyncResult = Nothing
            Dim form As frmRQInspect = OpenFromSearch("000102", showing)
            TestSupport.OnUi(Sub() form.tsbChange.PerformClick())
            ' CancelEventArgs is passed to the Validating handler invoked by name; a refused site
            ' sets Cancel, which on a real form keeps the focus in the box.
            Dim refused As New System.ComponentModel.CancelEventArgs
            TestSupport.BeginOnUi(Sub()
                                      ' Site 7 is not in the user's site table; begun because of
                                      ' the message box.
                                      form.txtSite.Text = "7"
                                      Invoke(form, "txtSite_Validating", form.txtSite, refused)
                                  End Sub)
            Assert.Equal("This site is invalid for you.", AnswerMessageBox())
            TestSupport.WaitUntil(Function() form.Enabled, "the site check ends")
            Assert.True(refused.Cancel)
            Dim taken As New System.ComponentModel.CancelEventArgs
            TestSupport.OnUi(Sub()
                                 ' "2" is taken, padded to "0002", and the site combo follows.
                                 form.txtSite.Text = "2"
                                 Invoke(form, "txtSite_Validating", form.txtSite, taken)
                             End Sub)
            Assert.False(taken.Cancel)
            Assert.Equal({"0002", "0002"}, TestSupport.OnUi(Function() {form.txtSite.Text, CStr(form.cboSite.SelectedValue)}))
            CloseInspect(form, showing)
        Finally
            UseProfile(1)
        End Try
    End Sub

    <Fact>
    Public Sub APONumberGivenByHandOnANewRequisitionMustBeFree()
        Dim adding As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenAddForm(adding)
        ' The district numbers its POs; the override lets the user give one (PO 000501 is taken).
        Dim e As New System.ComponentModel.CancelEventArgs
        TestSupport.BeginOnUi(Sub()
                                  ' The override lets a number be typed; "501" is padded to
                                  ' 000501, which is in use, so it is refused and Cancel set.
                                  form.chkPOOverride.Checked = True
                                  form.txtPONumber.Text = "501"
                                  Invoke(form, "txtPONumber_Validating", form.txtPONumber, e)
                              End Sub)
        Assert.Equal("The entered PO Number is not valid.", AnswerMessageBox())
        TestSupport.WaitUntil(Function() Not modGlobal._IsProcessing, "the PO check ends")
        Assert.True(e.Cancel)
        Dim free As New System.ComponentModel.CancelEventArgs
        TestSupport.OnUi(Sub()
                             ' A free number is taken and padded: "999" becomes "000999".
                             form.txtPONumber.Text = "999"
                             Invoke(form, "txtPONumber_Validating", form.txtPONumber, free)
                         End Sub)
        Assert.False(free.Cancel)
        Assert.Equal("000999", TestSupport.OnUi(Function() form.txtPONumber.Text))
        CloseInspect(form, adding)
    End Sub

    <Fact>
    Public Sub RQNotesOpenOnTheRequisitionsStoredNotes()
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromSearch("000102", showing)
        ' Begun: the notes form is a dialog of the menu click.
        Dim noting As IAsyncResult = TestSupport.BeginOnUi(Sub() form.MnuRQNote.PerformClick())
        Dim notes As frmNotes = TestSupport.WaitForForm(Of frmNotes)()
        ' One note of PSMITH's on 000102 (d_notepad.tsv).
        TestSupport.WaitUntil(Function() notes.grdNotes.RowCount = 1 AndAlso Not modGlobal._IsProcessing, "the notes of 000102 are listed")
        ' Closing it ends the menu click.
        TestSupport.OnUi(Sub() notes.tsbClose.PerformClick())
        TestSupport.EndOnUi(noting)
        DisposeClosed(notes)
        CloseInspect(form, showing)
    End Sub

    <Fact>
    Public Sub AnItemAddedThenCancelledOnTheItemFormIsDroppedAgain()
        NewRequisition("000308", "000101", "")
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromSearch("000308", showing)
        ' Taken before Change; the counts below show the item form works on this same object.
        Dim req As Requisition = TestSupport.OnUi(Function() Field(Of Requisition)(form, "CurrentReq"))
        TestSupport.OnUi(Sub() form.tsbChange.PerformClick())
        Dim items As IAsyncResult = TestSupport.BeginOnUi(Sub() form.tsbItems.PerformClick())
        Dim item As frmRQItem = TestSupport.WaitForForm(Of frmRQItem)()
        TestSupport.WaitUntil(Function() item.Enabled AndAlso Not modGlobal._IsProcessing, "the item form is ready")
        Assert.Equal(2, req.ItemCount)
        ' Add item counts a third item at once; Cancel drops it again.
        TestSupport.OnUi(Sub() item.tsbAdd.PerformClick())
        Assert.Equal(3, TestSupport.OnUi(Function() req.ItemCount))
        TestSupport.OnUi(Sub() item.tsbCancel.PerformClick())
        Assert.Equal(2, TestSupport.OnUi(Function() req.ItemCount))
        ' Closed without saving (a question to save is answered No).
        TestSupport.BeginOnUi(Sub() item.tsbMain.PerformClick())
        Do
            TestSupport.WaitUntil(Function() items.IsCompleted OrElse Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType.Name = "MessageBoxForm" AndAlso f.Visible),
                                  "the item form closes or asks")
            If items.IsCompleted Then Exit Do
            AnswerMessageBox(DialogResult.No)
        Loop
        TestSupport.EndOnUi(items)
        DisposeClosed(item)
        CloseInspect(form, showing)
        ' Only the two copied items are stored; the cancelled one never reaches the store.
        Assert.Equal({"0001", "0002"}, DataStore.FindAll("po_req_item", "RefYear", "27", "PrNo", "000308").Select(Function(r) r("LineNo").Trim).OrderBy(Function(x) x).ToArray)
    End Sub

    <Fact>
    Public Sub ItemFormMovesToTheNextItemAndSavesItsDiscountAndDescription()
        EditItemsAndSave("000309", Sub(item)
                                       ' Next: the second item, 25 BX at 18.75, with its two description lines as stored, no blank line between.
                                       TestSupport.OnUi(Sub() item.tsbNext.PerformClick())
                                       Assert.Equal("Construction paper, 9 x 12, assorted colors" & vbCrLf & "500 sheets a box", TestSupport.OnUi(Function() item.txtDesc.Text))
                                       ' Toggle Discount, 20 percent (the amount follows when the field is left), and a new second line.
                                       TestSupport.OnUi(Sub()
                                                            item.mnuEditDiscount.PerformClick()
                                                            item.cboDiscountFlag.SelectedValue = "P"
                                                            ' ClipText is set on the masked box and Validated
                                                            ' invoked by name, as leaving the field would.
                                                            item.txtDiscountPercent.ClipText = "20"
                                                            Invoke(item, "txtDiscountPercent_Validated", item.txtDiscountPercent, EventArgs.Empty)
                                                            item.txtDesc.Text = "Construction paper, 9 x 12, assorted colors" & vbCrLf & "250 sheets a box"
                                                        End Sub)
                                       ' 25 x 18.75 = 468.75; 20 percent of it, 93.75, is the
                                       ' discount, giving 375.00.
                                       Assert.Equal("375.00", TestSupport.OnUi(Function() item.txtTotalCost.Text.Trim))
                                   End Sub)

        Dim stored As StoreRow = DataStore.Find("po_req_item", "RefYear", "27", "PrNo", "000309", "LineNo", "0002")
        Assert.Equal({"P", "20", "93.75"}, {stored("DiscountFlag").Trim, stored.Dec("DiscountPct").ToString("0.##"), stored.Dec("DiscountAmt").ToString("0.00")})
        ' The first item keeps no discount.
        Assert.Equal("N", DataStore.Find("po_req_item", "RefYear", "27", "PrNo", "000309", "LineNo", "0001")("DiscountFlag").Trim)
        Assert.Equal({"Construction paper, 9 x 12, assorted colors", "250 sheets a box"},
                     DataStore.FindAll("po_req_desc", "RefYear", "27", "PrNo", "000309").Where(Function(r) r.Int("LineNo") = 2).
                         OrderBy(Function(r) r("Seq")).Select(Function(r) r("Desc").Trim).ToArray)
    End Sub

    <Fact>
    Public Sub ADescriptionLineWhose61stCharacterIsASpaceShowsAgainAndSavesAsTwoLines()
        ' The user's description length is 60: the 61st character typed is the space before a full second line.
        Dim first As String = "CONSTRUCTION PAPER, 9 X 12, ASSORTED COLORS, 500 SHEETS, RED"
        Dim second As String = "ACID-FREE HEAVY STOCK THAT KEEPS ITS COLORS BRIGHT FOR YEARS"
        EditItemsAndSave("000311", Sub(item)
                                       TestSupport.OnUi(Sub()
                                                            item.tsbNext.PerformClick()
                                                            item.txtDesc.Text = ""
                                                            ' TypeKeys enters the text key by key so the form's
                                                            ' line handling runs as when a user types: 60
                                                            ' characters, the space as the 61st, then 60 more.
                                                            TestSupport.TypeKeys(item.txtDesc, first & " " & second)
                                                        End Sub)
                                       ' Previous saves the item (asked, Yes), Next shows it again: two lines, and a new quantity.
                                       Dim moving As IAsyncResult = TestSupport.BeginOnUi(Sub() item.tsbPrevious.PerformClick())
                                       Assert.StartsWith("You have unsaved changes on this item", AnswerMessageBox(DialogResult.Yes))
                                       TestSupport.EndOnUi(moving)
                                       TestSupport.OnUi(Sub() item.tsbNext.PerformClick())
                                       ' The text shows again as two lines, the space at the break
                                       ' dropped.
                                       Assert.Equal({first & vbCrLf & second, "58 lines remaining."}, TestSupport.OnUi(Function() {item.txtDesc.Text, item.lblLinesRemaining.Text}))
                                       ' A new quantity leaves the item changed, so the closing
                                       ' save stores it again.
                                       TestSupport.OnUi(Sub() item.txtQuantity.ClipText = "30")
                                   End Sub)

        ' Stored as exactly the two lines.
        Assert.Equal({first, second},
                     DataStore.FindAll("po_req_desc", "RefYear", "27", "PrNo", "000311").Where(Function(r) r.Int("LineNo") = 2).
                         OrderBy(Function(r) r("Seq")).Select(Function(r) r("Desc").Trim).ToArray)
    End Sub

    <Fact>
    Public Sub POQuickViewOnTheInspectFormShowsTheRequisitionWithItsPO()
        ' 000106 is on PO 000501.
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromSearch("000106", showing)
        Try
            ' The quick view shows the requisition with its PO and description.
            TestSupport.OnUi(Sub() form.tsbPOQuickView.PerformClick())
            Dim text As String = QuickViewText()
            Assert.Contains("PO: 000501", text)
            Assert.Contains("Req: 000106", text)
            Assert.Contains("Student handbook 2026-27", text)
        Finally
            CloseInspect(form, showing)
        End Try
    End Sub

    <Fact>
    Public Sub PDFMenuListsThePOsFormsAndOpensTheChosenOne()
        ' 000106 is on PO 000501, which has its PO form and a change order form (po_forms.tsv).
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromSearch("000106", showing)
        ' One menu entry per form of the PO: its PO form and its change order form.
        Assert.Equal({"tsbPDFMenu_P0", "tsbPDFMenu_C0"}, TestSupport.OnUi(Function() form.tsbPDFMenu.DropDownItems.Cast(Of ToolStripItem).Select(Function(i) i.Name).ToArray))
        TestSupport.BeginOnUi(Sub() form.tsbPDFMenu.DropDownItems(0).PerformClick())
        TestSupport.WaitUntil(Function() Application.OpenForms.Cast(Of Form).Any(Function(x) x.GetType.Name = "PDFViewerForm" AndAlso x.Visible), "the PO form opens in the viewer")
        ' Opening the PO form counts one view on its stored record.
        Assert.Equal("1", DataStore.Find("po_forms", "DocID", "000000201")("TimesViewed"))
        TestSupport.OnUi(Sub()
                             ' The viewers are closed; ToList copies the set since closing changes
                             ' OpenForms.
                             For Each v As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType.Name = "PDFViewerForm").ToList
                                 v.Close()
                             Next
                         End Sub)
        CloseInspect(form, showing)
    End Sub

    <Fact>
    Public Sub StatusShowsTheRouteOfTheRequisitionOnTheInspectForm()
        ' Status needs routing: the remote administrator's profile (3).
        UseProfile(3)
        Try
            Dim showing As IAsyncResult = Nothing
            Dim form As frmRQInspect = OpenFromSearch("000102", showing)
            ' Begun: the route list is a dialog of the menu click.
            Dim status As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuStatus.PerformClick())
            Dim show As frmShow = TestSupport.WaitForForm(Of frmShow)()
            TestSupport.WaitUntil(Function() show.lstData.Items.Count > 0 AndAlso Not modGlobal._IsProcessing, "the route of 000102 is listed")
            ' The listed route includes its PURCH step.
            Assert.Contains(TestSupport.OnUi(Function() show.lstData.Items.Cast(Of Object).Select(Function(x) show.lstData.GetItemText(x)).ToList), Function(line) line.Contains("PURCH"))
            TestSupport.OnUi(Sub() show.Close())
            TestSupport.EndOnUi(status)
            DisposeClosed(show)
            CloseInspect(form, showing)
        Finally
            UseProfile(1)
        End Try
    End Sub

#End Region

#Region "Options actions of the other profiles"
    <Fact>
    Public Sub HoldForReviewHoldsTheRequisitionOnceAndSaysWhenItIsHeldAlready()
        ' The first step approved, PURCH waiting; under profile 3 it is on the user's queue.
        NewRequisition("000301", "000101", "PRINC1:A,PURCH:W")
        UseProfile(3)
        Try
            Dim showing As IAsyncResult = Nothing
            Dim form As frmRQInspect = OpenFromQueue("000301", showing)
            Dim holding As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuHoldReq.PerformClick())
            Assert.Equal("Do you want to hold the requisition for review?", AnswerMessageBox(DialogResult.Yes))
            TestSupport.EndOnUi(holding)
            ' Held: the header's flag is H and a PU action row records who held it.
            Assert.Equal("H", Header("000301")("FinApprovedFlag").Trim)
            Assert.Equal("JBUYER", DataStore.Find("po_req_action", "RefYear", "27", "PrNo", "000301", "Kind", "PU")("UserName").Trim)

            ' A second hold is refused with a message.
            holding = TestSupport.BeginOnUi(Sub() form.mnuHoldReq.PerformClick())
            Assert.Equal("Requisition 000301 is already held for review.", AnswerMessageBox())
            TestSupport.EndOnUi(holding)
            CloseInspect(form, showing)
        Finally
            UseProfile(1)
        End Try
    End Sub

    <Fact>
    Public Sub ReturnToOriginatorMakesTheRequisitionADraftOffItsRoute()
        ' Same route as the hold test; returning it takes it off the route.
        NewRequisition("000302", "000101", "PRINC1:A,PURCH:W")
        UseProfile(3)
        Try
            Dim showing As IAsyncResult = Nothing
            Dim form As frmRQInspect = OpenFromQueue("000302", showing)
            Dim returning As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuReturnToOrigin.PerformClick())
            Assert.Equal("Do you want to return the requisition to the originator?", AnswerMessageBox(DialogResult.Yes))
            TestSupport.EndOnUi(returning)
            CloseInspect(form, showing)
        Finally
            UseProfile(1)
        End Try
        Dim h As StoreRow = Header("000302")
        ' It becomes a draft again; the approved step stays A and the waiting one becomes X.
        Assert.StartsWith("D", h("Rfu3"))
        Assert.Equal("D", h("CompleteStatus").Trim)
        Assert.Equal("PRINC1:A,PURCH:X", RouteStatus("000302"))
        ' The queue list is from the last refresh under profile 3.
        Assert.DoesNotContain("000302", QueueReqs())
    End Sub

    <Fact>
    Public Sub SignOffToPurchasingApprovesTheStepsBeforePurchasing()
        ' BUYREV waits, PRINC1 and PURCH are pending.
        NewRequisition("000303", "000102", "BUYREV:W,PRINC1:P,PURCH:P")
        UseProfile(3)
        Try
            Dim showing As IAsyncResult = Nothing
            Dim form As frmRQInspect = OpenFromQueue("000303", showing)
            Dim signing As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuSignOffToPurch.PerformClick())
            Assert.Equal("Do you want to sign-off the requisition to purchasing?", AnswerMessageBox(DialogResult.Yes))
            TestSupport.EndOnUi(signing)
            ' Once in purchasing it can't be signed off again.
            signing = TestSupport.BeginOnUi(Sub() form.mnuSignOffToPurch.PerformClick())
            ' Once in purchasing the sign-off is refused.
            Assert.Equal("Requisition 000303 is already in purchasing.", AnswerMessageBox())
            TestSupport.EndOnUi(signing)
            CloseInspect(form, showing)
        Finally
            UseProfile(1)
        End Try
        ' Every step before PURCH is approved and PURCH now waits, which the queue code follows.
        Assert.Equal("BUYREV:A,PRINC1:A,PURCH:W", RouteStatus("000303"))
        Assert.Equal("PURCH", Header("000303")("QueueCode").Trim)
    End Sub

    <Fact>
    Public Sub ResetPrintDateLetsThePrintedRequisitionPrintAgain()
        ' The second profile, under which Reset Print Date is offered.
        UseProfile(2)
        Try
            Dim showing As IAsyncResult = Nothing
            Dim form As frmRQInspect = OpenFromSearch("000106", showing)
            Dim resetting As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuResetPrintDate.PerformClick())
            ' Its vendor (000499) is no longer used: the form says so on the way.
            Dim text As String = AnswerMessageBox(DialogResult.Yes)
            ' The vendor message may come first; both are answered Yes.
            If text = "The Vendor is not valid, it is deleted." Then text = AnswerMessageBox(DialogResult.Yes)
            Assert.Equal("Do you want to reset the requisitions print date?", text)
            TestSupport.EndOnUi(resetting)
            ' Not printed any more: the option is off.
            Assert.False(TestSupport.OnUi(Function() form.mnuResetPrintDate.Enabled))
            CloseInspect(form, showing)
        Finally
            UseProfile(1)
        End Try
        ' The print date is emptied; the original print date is kept.
        Assert.Equal("", Header("000106")("DatePrinted").Trim)
        Assert.Equal("20260825", Header("000106")("OrigPrintDate").Trim)
    End Sub

    <Fact>
    Public Sub BoardActionShowsTheStoredActionAndStoresTheNewOneWithItsDate()
        UseProfile(2)
        Try
            Dim showing As IAsyncResult = Nothing
            Dim form As frmRQInspect = OpenFromSearch("000103", showing)
            Dim updating As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuBoardActionUpdate.PerformClick())
            ' Begun: the board action dialog is modal from the menu click.
            Dim dialog As frmRQBAUpdate = TestSupport.WaitForForm(Of frmRQBAUpdate)()
            TestSupport.WaitUntil(Function() dialog.Enabled AndAlso Not modGlobal._IsProcessing, "the board action dialog has read the stored action")
            ' The board action stored for 000103: waiting for approval.
            Assert.Equal("Y", TestSupport.OnUi(Function() CStr(dialog.cboBoardAction.SelectedValue)))
            TestSupport.BeginOnUi(Sub()
                                      ' Approval without a date is refused; the dialog stays open.
                                      dialog.cboBoardAction.SelectedValue = "A"
                                      dialog.btnOK.PerformClick()
                                  End Sub)
            Assert.Equal("A valid Date must be entered.", AnswerMessageBox())
            TestSupport.WaitUntil(Function() dialog.Enabled, "the board action dialog is enabled again")
            TestSupport.BeginOnUi(Sub()
                                      modGlobal.SetDateControl(dialog.dtpBADate, #11/12/2026#)
                                      TestSupport.TypeKeys(dialog.txtAgendaItem, "B-114")
                                      TestSupport.TypeKeys(dialog.txtApprovalPerson, "BOARD")
                                      dialog.btnOK.PerformClick()
                                  End Sub)
            Assert.Equal("Board Action Update Successful.", AnswerMessageBox())
            TestSupport.EndOnUi(updating)
            DisposeClosed(dialog)
            CloseInspect(form, showing)
        Finally
            UseProfile(1)
        End Try
        Dim a As StoreRow = DataStore.Find("po_req_action", "RefYear", "27", "PrNo", "000103", "Kind", "BO")
        ' The flag, the date set as yyyyMMdd digits, the agenda item in Text and the person in
        ' UserName.
        Assert.Equal({"A", "20261112", "B-114", "BOARD"}, {a("Flag"), a("ActionDate"), a("Text"), a("UserName")})
        ' The header's board hold flag takes the new flag.
        Assert.Equal("A", Header("000103")("HoldBoardFlag").Trim)
    End Sub

    <Fact>
    Public Sub HoldUnapproveStoresThePurchasingActionOfAReleasedRequisition()
        ' 000106 was entered by purchasing (not remote) and released.
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromSearch("000106", showing)
        ' Released "Y".
        Assert.Equal("Y", TestSupport.OnUi(Function() CStr(form.cboReleased.SelectedValue)))
        Dim holding As IAsyncResult = TestSupport.BeginOnUi(Sub() form.mnuHoldUnapprove.PerformClick())
        Dim dialog As frmRQHoldUnapprove = TestSupport.WaitForForm(Of frmRQHoldUnapprove)()
        TestSupport.WaitUntil(Function() dialog.Enabled AndAlso Not modGlobal._IsProcessing, "the hold/unapprove dialog has read the stored action")
        TestSupport.BeginOnUi(Sub()
                                  ' Unapprove with a date, reason and person, then OK; begun
                                  ' because of the message box.
                                  dialog.cboAction.SelectedValue = "U"
                                  modGlobal.SetDateControl(dialog.dtpDate, #12/1/2026#)
                                  TestSupport.TypeKeys(dialog.txtReason, "Vendor quote expired")
                                  TestSupport.TypeKeys(dialog.txtPerson, "JBUYER")
                                  dialog.btnOK.PerformClick()
                              End Sub)
        Assert.Equal("Hold/Unapprove Successful.", AnswerMessageBox())
        TestSupport.EndOnUi(holding)
        DisposeClosed(dialog)
        CloseInspect(form, showing)

        ' The header's approval flag becomes U, and the reason is stored in a PU action row.
        Assert.Equal("U", Header("000106")("FinApprovedFlag").Trim)
        Assert.Equal("Vendor quote expired", DataStore.Find("po_req_action", "RefYear", "27", "PrNo", "000106", "Kind", "PU")("Text").Trim)
    End Sub
#End Region

#Region "Rules"
    <Fact>
    Public Sub TheRequisitionNumberIsFreeOnlyWhenNoRequisitionHasIt()
        Dim req As New Requisition
        ' True for a stored requisition's number, false for an unused one.
        Assert.True(TestSupport.OnUi(Function() req.RQNumberExist("01", "27", "000101", "000000")))
        Assert.False(TestSupport.OnUi(Function() req.RQNumberExist("01", "27", "000999", "000000")))
    End Sub

    <Fact>
    Public Sub TheBudgetBalanceOfAnAccountIsItsBudgetLessWhatIsEncumberedAndSpent()
        Dim req As New Requisition
        Dim balances As Requisition.BudgetBalLayout() = TestSupport.OnUi(
            Function()
                req.RequisitionRecord("01", "27", "000103")
                ' Two accounts: one with a budget, one not in the accounts, for which BudgetFound
                ' is false.
                Return req.GetBudgetBalance({"024300007400", "099999999999"})
            End Function)
        Assert.True(balances(0).BudgetFound)
        ' The amount comes formatted with a thousands separator and two decimals.
        Assert.Equal("7,700.00", balances(0).BudgetAmt)
        Assert.False(balances(1).BudgetFound)
    End Sub

    <Fact>
    Public Sub TheBudgetCheckCountsWhatASaveAddsAllOfACopyNothingOfAnUnchangedRequisition()
        ' 000106: 2,820.00 on 01-5800-001-100 (its PO's line), whose balance is 100.00.
        Dim loaded As New Requisition
        ' An unchanged requisition adds nothing to its accounts, so the check passes with no
        ' message.
        Assert.True(TestSupport.OnUi(Function()
                                         loaded.RequisitionRecord("01", "27", "000106")
                                         Return loaded.CheckAccountBalancesOK(False)
                                     End Function))
        Dim copy As New Requisition
        ' Begun: the copy counts its whole amount, which raises a warning message box before the
        ' check returns.
        Dim checking As IAsyncResult = TestSupport.BeginOnUi(Sub()
                                                                 copy.RequisitionRecord("01", "27", "000106")
                                                                 copy.CopyRequisition(False)
                                                                 ' Soft posting (ActbalFlag PS): a warning, then it passes.
                                                                 Assert.True(copy.CheckAccountBalancesOK(False))
                                                             End Sub)
        ' Each short account is listed with dashes, what it needs and its balance.
        Assert.Equal("Warning: these accounts do not have a sufficient budget balance:" & vbNewLine & "01-5800-001-100  needs 2,820.00, balance 100.00", AnswerMessageBox())
        TestSupport.EndOnUi(checking)
    End Sub

    <Fact>
    Public Sub FundsVerificationTellsWhetherTheAccountOrItsSummaryCoverTheAmount()
        Dim req As New Requisition
        ' Each call reads the requisition again and returns the status code for the amount on the
        ' account.
        Dim status = Function(amount As String, account As String) TestSupport.OnUi(
            Function()
                req.RequisitionRecord("01", "27", "000103")
                Return req.FundsVerification(amount, account)
            End Function)
        ' 024300007400 has 7,700.00 left; its fund and object (02-4300) no more.
        Assert.Equal("OK", status("7700.00", "024300007400"))
        ' 014100001100 has 14,649.75 left, the 01-4100 summary 31,829.65 (with 014100002100).
        Assert.Equal("SE", status("20000.00", "014100001100"))
        ' 20,000.00 exceeds the account's 14,649.75 but not the summary's 31,829.65, giving SE;
        ' 40,000.00 exceeds both, giving BW.
        Assert.Equal("BW", status("40000.00", "014100001100"))
        ' An inactive account is locked.
        Assert.Equal("LE", status("10.00", "014210002100"))
    End Sub

    <Fact>
    Public Sub ARequisitionOnAPrintedPOCannotBeChanged()
        Dim req As New Requisition
        Dim updatable As Boolean = TestSupport.OnUi(Function()
                                                        ' A year-26 requisition on a printed PO: not
                                                        ' updatable, with the reason in CheckUpdateError.
                                                        req.RequisitionRecord("01", "26", "000112")
                                                        Return req.IsUpdatable(False)
                                                    End Function)
        Assert.False(updatable)
        Assert.Equal("Requisition 000112 is on printed PO 000502; change it with a change order.", req.CheckUpdateError)
    End Sub

    <Fact>
    Public Sub RequisitionsCannotBeAddedInAYearClosedToAdds()
        Dim req As New Requisition
        ' Adds are allowed while the year row is open.
        Assert.True(TestSupport.OnUi(Function() req.CanAddRequisition(False)))
        ' The district closes its year to adds (diyrpoxd.AddEnabled).
        DataStore.Update("diyrpoxd", Function(r) r("District").Trim = "01" AndAlso r("Year").Trim = "27", Sub(r) r("AddEnabled") = "N")
        Try
            Assert.False(TestSupport.OnUi(Function() req.CanAddRequisition(False)))
            Assert.Equal("Requisitions may not be added in fiscal year 27.", req.CheckAddError)
        Finally
            ' Opened again even when an assert fails, so later tests can add.
            DataStore.Update("diyrpoxd", Function(r) r("District").Trim = "01" AndAlso r("Year").Trim = "27", Sub(r) r("AddEnabled") = "Y")
        End Try
    End Sub
#End Region

#Region "Closing after a save"
    <Fact>
    Public Sub SaveOnTheAddFormAddsOneRequisitionAndTheNextBlankOneClosesUnasked()
        Dim adding As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenAddForm(adding)
        ' No PO type is chosen from its list: the requisition is saved without one.
        Assert.True(TestSupport.OnUi(Function() form.cboPOType.Visible))
        ' No PO type is chosen; everything else an add needs is set.
        TestSupport.OnUi(Sub()
                             form.txtVendor.Text = "000115"
                             Invoke(form, "txtVendor_Validated", form.txtVendor, EventArgs.Empty)
                             form.txtDescription.Text = "Microscope slides"
                             form.cboCommodity.SelectedValue = "SCIENCE"
                             modGlobal.SetDateControl(form.dtpDelDate, #1/15/2027#)
                             form.grdMain.SetCellValue(2, 0, "014100002100")
                             form.grdMain.SetCellValue(3, 0, "100")
                         End Sub)
        ' Begun: the save ends with the added message.
        TestSupport.BeginOnUi(Sub() form.tsbSave.PerformClick())
        Dim added As String = AnswerMessageBox()
        ' The form is blank again for the next requisition, which nobody has changed: Close asks nothing.
        TestSupport.WaitUntil(Function() form.Enabled AndAlso Not modGlobal._IsProcessing AndAlso form.txtReqNum.Text = "*New*" AndAlso form.txtDescription.Text = "", "the add form is blank again")
        ' Zero questions: the blank form for the next requisition holds no changes.
        Assert.Equal(0, CloseInspect(form, adding))
        Assert.Matches("^Requisition Number \d{6} and PO Number \d{6} have been added\.$", added)
        Assert.Equal(CInt(Mid(added, 20, 6)), DataStore.Find("counters", "District", "01", "Counter", "REQ").Int("Value"))
        ' The requisition is stored with an empty PO type.
        Assert.Equal("", Header(Mid(added, 20, 6))("PoType").Trim)
    End Sub

    <Fact>
    Public Sub SaveAndReturnStoresTheChangeAndClosesUnasked()
        ' The copy waits at PURCH.
        NewRequisition("000320", "000102", "PURCH:W")
        Dim showing As IAsyncResult = Nothing
        Dim form As frmRQInspect = OpenFromSearch("000320", showing)
        TestSupport.OnUi(Sub()
                             form.tsbChange.PerformClick()
                             form.txtDescription.Text = "Reading books, spring order"
                         End Sub)
        ' Save and Return is the closing action: it stores the change and closes without a
        ' question.
        Assert.Equal(0, CloseInspect(form, showing, Sub() form.tsbSaveAndReturn.PerformClick()))
        Assert.Equal("Reading books, spring order", Header("000320")("BoardDesc").Trim)
    End Sub
#End Region

End Class
